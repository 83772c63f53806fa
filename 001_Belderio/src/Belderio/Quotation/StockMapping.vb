Imports System.Collections.ObjectModel
Imports Belderio.Library
Imports Belderio.Units

Namespace Belderio.Quotation

    ''' <summary>
    ''' Which parts (circuit lengths) are cut from which pieces of stock (coils), the parts no
    ''' stock could take, and the errors met while mapping.
    ''' </summary>
    <Serializable()>
    Public Class StockMapping
        Implements IObjectState

#Region "Fields"
        Private m_StockItems As New StockItem.StockItemCollection
        Private m_UnassignedParts As New PartItem.PartItemCollection
        Private m_MappingErrors As New MaterialsErrorCollection
        Private m_IsUserEdit As Boolean
        ' Not written to the project file: a Storage's dictionary does not open again there (under Mono);
        ' the project keeps its coil mapping settings in its radiant design defaults.
        <NonSerialized()> Private m_CoilMappingPreferences As Storage
#End Region

#Region "Properties"
        ''' <summary>The pieces of stock with their parts.</summary>
        Public ReadOnly Property StockItems As StockItem.StockItemCollection
            Get
                Return m_StockItems
            End Get
        End Property

        ''' <summary>The parts no stock took.</summary>
        Public ReadOnly Property UnassignedParts As PartItem.PartItemCollection
            Get
                Return m_UnassignedParts
            End Get
        End Property

        ''' <summary>The errors met while mapping.</summary>
        Public ReadOnly Property MappingErrors As MaterialsErrorCollection
            Get
                Return m_MappingErrors
            End Get
        End Property

        ''' <summary>True when the user edited the mapping by hand.</summary>
        Public Property IsUserEdit As Boolean
            Get
                Return m_IsUserEdit
            End Get
            Set(ByVal value As Boolean)
                m_IsUserEdit = value
            End Set
        End Property

        ''' <summary>The mapping options the mapping was made with.</summary>
        Public Property CoilMappingPreferences As Storage
            Get
                Return m_CoilMappingPreferences
            End Get
            Set(ByVal value As Storage)
                m_CoilMappingPreferences = value
            End Set
        End Property

        ''' <summary>True when a piece of stock holds more than its length.</summary>
        Public ReadOnly Property HasOverspecifiedStock As Boolean
            Get
                Return m_StockItems.Any(Function(s) s.IsOverspecified)
            End Get
        End Property

        ''' <summary>The parts on stock and unassigned.</summary>
        Public ReadOnly Property TotalPartCount As Integer
            Get
                Return m_StockItems.Sum(Function(s) s.Parts.Count) + m_UnassignedParts.Count
            End Get
        End Property

        ''' <summary>The lengths of all pieces of stock added up.</summary>
        Public ReadOnly Property TotalStockLength As Measure(Of UnitLength)
            Get
                Dim total = Measure(Of UnitLength).Zero
                For Each s In m_StockItems
                    total = total + s.Length
                Next
                Return total
            End Get
        End Property

        ''' <summary>The lengths of the parts cut from stock added up.</summary>
        Public ReadOnly Property TotalCircuitLength As Measure(Of UnitLength)
            Get
                Dim total = Measure(Of UnitLength).Zero
                For Each s In m_StockItems
                    total = total + s.Parts.Length
                Next
                Return total
            End Get
        End Property

        ''' <summary>Stock length left over after the parts are cut.</summary>
        Public ReadOnly Property TotalWaste As Measure(Of UnitLength)
            Get
                Return TotalStockLength - TotalCircuitLength
            End Get
        End Property

        ''' <summary>The waste as a percentage of the stock length (0 with no stock).</summary>
        Public ReadOnly Property PercentWaste As Double
            Get
                Dim stock = TotalStockLength.RawValue
                If stock <= 0 Then Return 0
                Return 100.0 * TotalWaste.RawValue / stock
            End Get
        End Property

        ''' <summary>Each material of the mapped and unassigned parts once, its ID to its name.</summary>
        Public ReadOnly Property AllPartsMaterials As Dictionary(Of String, DataItem)
            Get
                Return GetPartsAll().Materials()
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' Empties the mapping: stock, unassigned parts, errors and the user-edit mark.
        ''' </summary>
        Public Sub ClearAll()
            m_StockItems.Clear()
            m_UnassignedParts.Clear()
            m_MappingErrors.Clear()
            m_IsUserEdit = False
        End Sub

        ''' <summary>
        ''' Every part, on stock first, then unassigned.
        ''' </summary>
        Public Function GetPartsAll() As PartItem.PartItemCollection
            Dim result As New PartItem.PartItemCollection
            For Each s In m_StockItems
                For Each p In s.Parts
                    result.Add(p)
                Next
            Next
            For Each p In m_UnassignedParts
                result.Add(p)
            Next
            Return result
        End Function

        ''' <summary>
        ''' The piece of stock the part of the source is cut from, or Nothing.
        ''' </summary>
        Public Function GetStockForPart(ByVal sourceID As String) As StockItem
            Return m_StockItems.FirstOrDefault(Function(s) s.Parts.ContainsSourceID(sourceID))
        End Function

        ''' <summary>
        ''' The group titles of the pieces of stock, each once, in order.
        ''' </summary>
        Public Function Groups() As Specialized.StringCollection
            Dim result As New Specialized.StringCollection
            For Each s In m_StockItems
                If Not result.Contains(s.GroupTitle) Then result.Add(s.GroupTitle)
            Next
            Return result
        End Function

        ''' <summary>
        ''' The parts on the pieces of stock of the group.
        ''' </summary>
        Public Function GetPartsMappedFilteredByGroup(ByVal groupTitle As String) As PartItem.PartItemCollection
            Dim result As New PartItem.PartItemCollection
            For Each s In m_StockItems
                If s.GroupTitle = groupTitle Then
                    For Each p In s.Parts
                        result.Add(p)
                    Next
                End If
            Next
            Return result
        End Function

        ''' <summary>
        ''' One piece of stock for each stock component used.
        ''' </summary>
        Public Function GetUniqueStockItems() As StockItem.StockItemCollection
            Dim result As New StockItem.StockItemCollection
            For Each s In m_StockItems
                If Not result.Any(Function(r) r.StockID = s.StockID) Then result.Add(s)
            Next
            Return result
        End Function

        ''' <summary>
        ''' A deep copy made through the saved state.
        ''' </summary>
        Public Function Clone() As StockMapping
            Dim copy As New StockMapping
            copy.RestoreState(SaveState())
            Return copy
        End Function
#End Region

#Region "State"
        ''' <summary>
        ''' The mapping's state.
        ''' </summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim s As New Storage
            s.WriteValue("IsUserEdit", m_IsUserEdit)
            s.WriteValue("StockCount", m_StockItems.Count)
            For i = 0 To m_StockItems.Count - 1
                s.WriteValue("Stock" & i.ToString(), m_StockItems(i).SaveState())
            Next
            s.WriteValue("UnassignedCount", m_UnassignedParts.Count)
            For i = 0 To m_UnassignedParts.Count - 1
                s.WriteValue("Unassigned" & i.ToString(), m_UnassignedParts(i).SaveState())
            Next
            s.WriteValue("ErrorCount", m_MappingErrors.Count)
            For i = 0 To m_MappingErrors.Count - 1
                s.WriteValue("Error" & i.ToString(), m_MappingErrors(i).Description)
                s.WriteValue("ErrorSeverity" & i.ToString(), CInt(m_MappingErrors(i).Severity))
            Next
            If m_CoilMappingPreferences IsNot Nothing Then s.WriteValue("CoilMappingPreferences", m_CoilMappingPreferences)
            Return s
        End Function

        ''' <summary>
        ''' Sets the mapping from a saved state.
        ''' </summary>
        Public Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
            ClearAll()
            m_IsUserEdit = storage.ReadBoolean("IsUserEdit")
            For i = 0 To storage.ReadInteger("StockCount", 0) - 1
                Dim item As New StockItem
                item.RestoreState(CType(storage.ReadValue("Stock" & i.ToString()), Storage))
                m_StockItems.Add(item)
            Next
            For i = 0 To storage.ReadInteger("UnassignedCount", 0) - 1
                Dim p As New PartItem
                p.RestoreState(CType(storage.ReadValue("Unassigned" & i.ToString()), Storage))
                m_UnassignedParts.Add(p)
            Next
            For i = 0 To storage.ReadInteger("ErrorCount", 0) - 1
                m_MappingErrors.Add(New MaterialsError(storage.ReadString("Error" & i.ToString()), CType(storage.ReadInteger("ErrorSeverity" & i.ToString()), ErrorSeverity)))
            Next
            m_CoilMappingPreferences = TryCast(storage.ReadValue("CoilMappingPreferences"), Storage)
        End Sub
#End Region

    End Class

End Namespace
