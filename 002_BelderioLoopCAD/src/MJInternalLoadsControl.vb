' Edits one room's internal heat-load settings on a form. ReadProperties must run first: it clones
' the given settings, fills the occupant and plant inputs, and binds the grid to a view collection
' built from the clone's load list. Adding a load through the selection dialog, or removing one
' with the grid's remove column, changes that clone's list and then rebuilds the grid binding.
' ApplyProperties copies the input values and the edited list onto a target settings object.
Imports System.Collections.ObjectModel
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Units
Public Class MJInternalLoadsControl
    Dim NumberOfOccupants As Integer = 0
    Dim RoomLoads As JInternalLoadsRoomSettings
    Dim CollectionView As InternalloadItemViewCollection

    Public Sub ReadProperties(Loads As JInternalLoadsRoomSettings)
        ' Later edits go to this clone, not to the passed object.
        Me.RoomLoads = Loads.Clone
        NumOccupantsInput.Value = Loads.NumOccupants
        LargePlantInput.Value = Loads.LargePlants
        MediumPlantInput.Value = Loads.MediumPlants
        SmallPlantInput.Value = Loads.SmallPlants
        MJInternalLoadsFunctions.ClearList(LoadGridView)
        CollectionView = New InternalloadItemViewCollection(Me.RoomLoads.Loads)
        LoadGridView.DataSource = CollectionView
    End Sub

    Private Sub UpdateList()
        CollectionView = New InternalloadItemViewCollection(RoomLoads.Loads)
        LoadGridView.DataSource = CollectionView
    End Sub

    Public Sub ApplyProperties(loads As JInternalLoadsRoomSettings)
        loads.NumOccupants = NumOccupantsInput.Value
        loads.LargePlants = LargePlantInput.Value
        loads.MediumPlants = MediumPlantInput.Value
        loads.SmallPlants = SmallPlantInput.Value
        ' The target's load list is replaced by the list edited in this control.
        loads.Loads = Me.RoomLoads.Loads
    End Sub

    Private Sub LoadGridView_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles LoadGridView.CellClick
        If LoadGridView.Columns(e.ColumnIndex).Name = "RemoveColumn" Then
            ' Row index -1 is the header, and the new-row placeholder has no backing item. Other
            ' rows map one-to-one onto RoomLoads.Loads because the view was built in the same
            ' order.
            If e.RowIndex >= 0 AndAlso Not LoadGridView.Rows(e.RowIndex).IsNewRow Then
                ' Commits any pending cell edit before the data source is replaced.
                LoadGridView.EndEdit()
                RoomLoads.Loads.RemoveAt(e.RowIndex)
                ' A plain Collection raises no change notifications, so the grid only sees the
                ' removal once it is rebound.
                UpdateList()
            End If
        End If
    End Sub

    Dim dialog As CollectionSelectionDialog(Of JInternalLoadItem)
    Private Sub AddLoadButton_Click(sender As Object, e As EventArgs) Handles AddLoadButton.Click

        dialog = New CollectionSelectionDialog(Of JInternalLoadItem)(JInternalLoadsRoomSettings.LoadList, "Text", "Load Selection")
        dialog.Width = 325
        dialog.Height = 500
        dialog.DescriptionDisplayMember = "Description"
        dialog.SetExtraInfo2("TotalLatent", "Latent:", AddressOf ConvertLoadToString)
        dialog.SetExtraInfo1("TotalSensible", "Sensible:", AddressOf ConvertLoadToString)
        Dim rc = dialog.ShowDialog
        If rc = DialogResult.OK Then
            RoomLoads.Loads.Add(dialog.SelectedItem)
            UpdateList()
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        dialog.Dispose()
    End Sub

    Public Function ConvertLoadToString(value As Measure(Of UnitPower)) As String
        Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(value)
    End Function
    Public Class InternalloadItemViewCollection
        Inherits Collection(Of InternalLoadItemView)

        Public Sub New(loads As JInternalLoadItemCollection)
            For Each loadItem As JInternalLoadItem In loads
                Me.Add(New InternalLoadItemView(loadItem))
            Next

        End Sub
    End Class
    ''' <summary>
    ''' Read-only wrapper that gives the grid text columns. Sensible and Latent are formatted with
    ''' the heat-loss display template each time they are read.
    ''' </summary>
    Public Class InternalLoadItemView
        Dim Item As JInternalLoadItem
        Public ReadOnly Property Text As String
            Get
                Return Item.Text
            End Get

        End Property
        Public ReadOnly Property Sensible As String
            Get
                Return Item.TotalSensible.ToString(App.AW.MeasureDisplayTemplates.HeatlossTemplate)
            End Get
        End Property
        Public ReadOnly Property Latent As String
            Get
                Return Item.TotalLatent.ToString(App.AW.MeasureDisplayTemplates.HeatlossTemplate)
            End Get
        End Property
        Public Sub New(Item As JInternalLoadItem)
            Me.Item = Item
        End Sub
    End Class
End Class
