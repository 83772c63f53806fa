Imports Belderio.Library
Imports Belderio.Units

Namespace Belderio.Quotation

    ''' <summary>
    ''' A length cut from stock for one part of the design (a circuit or a supply/return run),
    ''' with the material it is made of.
    ''' </summary>
    <Serializable()>
    Public Class PartItem
        Implements IObjectState

#Region "Collection"
        ''' <summary>
        ''' Parts in the order they were added.
        ''' </summary>
        <Serializable()>
        Public Class PartItemCollection
            Inherits Collections.ObjectModel.Collection(Of PartItem)

            ''' <summary>
            ''' True when a part comes from the source (circuit or manifold) with the ID.
            ''' </summary>
            Public Function ContainsSourceID(ByVal sourceID As String) As Boolean
                Return GetPartWithSourceID(sourceID) IsNot Nothing
            End Function

            ''' <summary>
            ''' The part from the source with the ID, or Nothing.
            ''' </summary>
            Public Function GetPartWithSourceID(ByVal sourceID As String) As PartItem
                Return Me.FirstOrDefault(Function(p) p.SourceID = sourceID)
            End Function

            ''' <summary>
            ''' The parts of the material.
            ''' </summary>
            Public Function QueryByMaterial(ByVal materialID As String) As PartItemCollection
                Dim result As New PartItemCollection
                For Each p In Me
                    If p.MaterialID = materialID Then result.Add(p)
                Next
                Return result
            End Function

            ''' <summary>
            ''' Each material of the parts once, its ID to an item holding its name.
            ''' </summary>
            Public Function Materials() As Dictionary(Of String, DataItem)
                Dim result As New Dictionary(Of String, DataItem)
                For Each p In Me
                    If p.MaterialID IsNot Nothing AndAlso Not result.ContainsKey(p.MaterialID) Then result.Add(p.MaterialID, New DataItem(p.MaterialID, p.MaterialName))
                Next
                Return result
            End Function

            ''' <summary>
            ''' Puts the parts in the order of their names, numbers within names compared by value
            ''' ("C2" before "C10").
            ''' </summary>
            Public Sub Sort()
                Dim sorted = Me.OrderBy(Function(p) p.Name, New AlphanumComparator()).ToList()
                Clear()
                For Each p In sorted
                    Add(p)
                Next
            End Sub

            ''' <summary>
            ''' The parts' lengths added up.
            ''' </summary>
            Public ReadOnly Property Length As Measure(Of UnitLength)
                Get
                    Dim total = Measure(Of UnitLength).Zero
                    For Each p In Me
                        If p.Length IsNot Nothing Then total = total + p.Length
                    Next
                    Return total
                End Get
            End Property
        End Class
#End Region

#Region "Fields"
        Private m_Name As String = String.Empty
        Private m_Description As String = String.Empty
        Private m_Location As String = String.Empty
        Private m_SourceID As String = String.Empty
        Private m_Length As Measure(Of UnitLength) = Measure(Of UnitLength).Zero
        Private m_MaterialID As String = String.Empty
        Private m_MaterialName As String = String.Empty
#End Region

#Region "Properties"
        ''' <summary>The part's short name, e.g. a circuit's number.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(ByVal value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>The part's description.</summary>
        Public Property Description As String
            Get
                Return m_Description
            End Get
            Set(ByVal value As String)
                m_Description = value
            End Set
        End Property

        ''' <summary>Where the part goes, e.g. "Level 1;M1;Kitchen".</summary>
        Public Property Location As String
            Get
                Return m_Location
            End Get
            Set(ByVal value As String)
                m_Location = value
            End Set
        End Property

        ''' <summary>The ID of the circuit or manifold the part is for.</summary>
        Public Property SourceID As String
            Get
                Return m_SourceID
            End Get
            Set(ByVal value As String)
                m_SourceID = value
            End Set
        End Property

        ''' <summary>The part's length.</summary>
        Public Property Length As Measure(Of UnitLength)
            Get
                Return m_Length
            End Get
            Set(ByVal value As Measure(Of UnitLength))
                m_Length = value
            End Set
        End Property

        ''' <summary>The ID of the material (tube type).</summary>
        Public Property MaterialID As String
            Get
                Return m_MaterialID
            End Get
            Set(ByVal value As String)
                m_MaterialID = value
            End Set
        End Property

        ''' <summary>The material's name.</summary>
        Public Property MaterialName As String
            Get
                Return m_MaterialName
            End Get
            Set(ByVal value As String)
                m_MaterialName = value
            End Set
        End Property
#End Region

#Region "State"
        ''' <summary>
        ''' The part's state.
        ''' </summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim s As New Storage
            s.WriteValue("Name", m_Name)
            s.WriteValue("Description", m_Description)
            s.WriteValue("Location", m_Location)
            s.WriteValue("SourceID", m_SourceID)
            s.WriteValue("Length", If(m_Length Is Nothing, 0.0, m_Length.RawValue))
            s.WriteValue("MaterialID", m_MaterialID)
            s.WriteValue("MaterialName", m_MaterialName)
            Return s
        End Function

        ''' <summary>
        ''' Sets the part from a saved state.
        ''' </summary>
        Public Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
            m_Name = storage.ReadString("Name", String.Empty)
            m_Description = storage.ReadString("Description", String.Empty)
            m_Location = storage.ReadString("Location", String.Empty)
            m_SourceID = storage.ReadString("SourceID", String.Empty)
            m_Length = storage.ReadDouble("Length", 0) * UnitLength.Meters
            m_MaterialID = storage.ReadString("MaterialID", String.Empty)
            m_MaterialName = storage.ReadString("MaterialName", String.Empty)
        End Sub
#End Region

    End Class

End Namespace
