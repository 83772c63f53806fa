Imports Belderio.Library
Imports Belderio.Units

Namespace Belderio.Quotation

    ''' <summary>
    ''' One piece of stock (a tubing coil) and the parts cut from it.
    ''' </summary>
    <Serializable()>
    Public Class StockItem
        Implements IObjectState

#Region "Collection"
        ''' <summary>
        ''' Stock pieces in the order they were added.
        ''' </summary>
        <Serializable()>
        Public Class StockItemCollection
            Inherits Collections.ObjectModel.Collection(Of StockItem)

            ''' <summary>
            ''' The pieces of the material.
            ''' </summary>
            Public Function FilterByMaterial(ByVal materialID As String) As StockItemCollection
                Dim result As New StockItemCollection
                For Each s In Me
                    If s.MaterialID = materialID Then result.Add(s)
                Next
                Return result
            End Function

            ''' <summary>
            ''' "prefix n" with n one more than the highest number already named so.
            ''' </summary>
            Public Function GetNewStockName(ByVal prefix As String) As String
                Dim highest As Integer = 0
                For Each s In Me
                    Dim n As Integer
                    If s.DisplayID IsNot Nothing AndAlso s.DisplayID.StartsWith(prefix & " ") AndAlso Integer.TryParse(s.DisplayID.Substring(prefix.Length + 1), n) Then highest = Math.Max(highest, n)
                Next
                Return prefix & " " & (highest + 1).ToString()
            End Function
        End Class
#End Region

#Region "Fields"
        Private m_StockID As String = String.Empty
        Private m_StockPartNumber As String = String.Empty
        Private m_StockDescription As String = String.Empty
        Private m_MaterialID As String = String.Empty
        Private m_MaterialName As String = String.Empty
        Private m_Length As Measure(Of UnitLength) = Measure(Of UnitLength).Zero
        Private m_GroupTitle As String = String.Empty
        Private m_DisplayID As String = String.Empty
        Private m_Parts As New PartItem.PartItemCollection
#End Region

#Region "Properties"
        ''' <summary>The ID of the stock component (coil) in the catalogue.</summary>
        Public Property StockID As String
            Get
                Return m_StockID
            End Get
            Set(ByVal value As String)
                m_StockID = value
            End Set
        End Property

        ''' <summary>The stock component's part number.</summary>
        Public Property StockPartNumber As String
            Get
                Return m_StockPartNumber
            End Get
            Set(ByVal value As String)
                m_StockPartNumber = value
            End Set
        End Property

        ''' <summary>The stock component's description.</summary>
        Public Property StockDescription As String
            Get
                Return m_StockDescription
            End Get
            Set(ByVal value As String)
                m_StockDescription = value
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

        ''' <summary>The stock piece's length.</summary>
        Public Property Length As Measure(Of UnitLength)
            Get
                Return m_Length
            End Get
            Set(ByVal value As Measure(Of UnitLength))
                m_Length = value
            End Set
        End Property

        ''' <summary>The title of the group (e.g. floor plan) the piece is scheduled under.</summary>
        Public Property GroupTitle As String
            Get
                Return m_GroupTitle
            End Get
            Set(ByVal value As String)
                m_GroupTitle = value
            End Set
        End Property

        ''' <summary>The name shown for the piece, e.g. "Coil 3".</summary>
        Public Property DisplayID As String
            Get
                Return m_DisplayID
            End Get
            Set(ByVal value As String)
                m_DisplayID = value
            End Set
        End Property

        ''' <summary>The parts cut from the piece.</summary>
        Public ReadOnly Property Parts As PartItem.PartItemCollection
            Get
                Return m_Parts
            End Get
        End Property

        ''' <summary>The parts' lengths added up.</summary>
        Public ReadOnly Property UsedLength As Measure(Of UnitLength)
            Get
                Return m_Parts.Length
            End Get
        End Property

        ''' <summary>What is left of the piece after its parts are cut (negative when overspecified).</summary>
        Public ReadOnly Property Waste As Measure(Of UnitLength)
            Get
                Return m_Length - m_Parts.Length
            End Get
        End Property

        ''' <summary>The stock's part number and description, e.g. "C-1000 - 1/2 in. PEX, 1000 ft coil".</summary>
        Public ReadOnly Property CombinedDescription As String
            Get
                Return m_StockPartNumber & " - " & m_StockDescription
            End Get
        End Property

        ''' <summary>True when the parts add up to more than the piece holds.</summary>
        Public ReadOnly Property IsOverspecified As Boolean
            Get
                Return m_Parts.Length.RawValue > m_Length.RawValue + 0.000001
            End Get
        End Property
#End Region

#Region "State"
        ''' <summary>
        ''' The piece's state with its parts.
        ''' </summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim s As New Storage
            s.WriteValue("StockID", m_StockID)
            s.WriteValue("StockPartNumber", m_StockPartNumber)
            s.WriteValue("StockDescription", m_StockDescription)
            s.WriteValue("MaterialID", m_MaterialID)
            s.WriteValue("MaterialName", m_MaterialName)
            s.WriteValue("Length", If(m_Length Is Nothing, 0.0, m_Length.RawValue))
            s.WriteValue("GroupTitle", m_GroupTitle)
            s.WriteValue("DisplayID", m_DisplayID)
            s.WriteValue("PartCount", m_Parts.Count)
            For i = 0 To m_Parts.Count - 1
                s.WriteValue("Part" & i.ToString(), m_Parts(i).SaveState())
            Next
            Return s
        End Function

        ''' <summary>
        ''' Sets the piece and its parts from a saved state.
        ''' </summary>
        Public Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
            m_StockID = storage.ReadString("StockID", String.Empty)
            m_StockPartNumber = storage.ReadString("StockPartNumber", String.Empty)
            m_StockDescription = storage.ReadString("StockDescription", String.Empty)
            m_MaterialID = storage.ReadString("MaterialID", String.Empty)
            m_MaterialName = storage.ReadString("MaterialName", String.Empty)
            m_Length = storage.ReadDouble("Length", 0) * UnitLength.Meters
            m_GroupTitle = storage.ReadString("GroupTitle", String.Empty)
            m_DisplayID = storage.ReadString("DisplayID", String.Empty)
            m_Parts.Clear()
            For i = 0 To storage.ReadInteger("PartCount", 0) - 1
                Dim p As New PartItem
                p.RestoreState(CType(storage.ReadValue("Part" & i.ToString()), Storage))
                m_Parts.Add(p)
            Next
        End Sub
#End Region

    End Class

End Namespace
