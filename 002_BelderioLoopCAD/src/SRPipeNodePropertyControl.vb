' Shows the fitting assigned to one selected path network node: its thumbnail, part number and
' description, plus a read-only grid of any extra components stored on the node. Initialize stores
' the selection and calls RefreshDisplay, which rebuilds the fitting and quote item fields from
' the node and switches between the details table and a message label. SetDataGridView binds the
' grid to the rebuilt collection. A click on the picture or link opens the product details viewer
' directly, and a right-click on a grid cell opens it through a one-item popup menu. DoUpdate is
' empty, so the control never writes back to the entity.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Quotation
Imports Belderio.Quotation.Extensions
Imports Belderio.Radiant
Imports Belderio.Radiant.Fittings
Imports Belderio.UI
Imports System.Linq
Imports System.Windows.Forms

Public Class SRPipeNodePropertyControl : Implements IEntityPropertyControl

    ''' <summary>
    ''' Selection last passed to Initialize. RefreshDisplay reads its Count, so Initialize must run
    ''' before any refresh.
    ''' </summary>
    Private entityCollection As EntityCollection
    ''' <summary>
    ''' The node's Fitting, or Nothing when the node has no Fitting data. The click handlers check
    ''' it before opening details.
    ''' </summary>
    Private fitting_ As Fitting
    ''' <summary>
    ''' Replaced with a new collection on each single-selection refresh, so grid rows do not build
    ''' up across refreshes.
    ''' </summary>
    Private QuoteItemCollection_ As New QuoteItemCollection

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private ReadOnly Property Title As String Implements IEntityPropertyControl.Title
        Get
            Return "Pipe Fitting"
        End Get
    End Property

    Public Sub Initialize(entities As EntityCollection) Implements IEntityPropertyControl.Initialize

        entityCollection = entities

        RefreshDisplay()

    End Sub

    ''' <summary>
    ''' Wraps the entity in a new local collection, which shadows the field, and delegates so both
    ''' overloads end in the same refresh path.
    ''' </summary>
    Public Sub Initialize(entity As CADEntity) Implements IEntityPropertyControl.Initialize

        Dim entityCollection As New EntityCollection
        entityCollection.Add(entity)

        Initialize(entityCollection)

    End Sub

    ''' <summary>
    ''' Left empty because the control only displays data.
    ''' </summary>
    Public Sub DoUpdate() Implements IEntityPropertyControl.DoUpdate

    End Sub

    Public Sub RefreshDisplay() Implements IEntityPropertyControl.RefreshDisplay

        ' The message label is hidden and moved onto the table's position, so when it is shown it
        ' takes the place of the hidden table.
        MessageLabelX.Visible = False
        MessageLabelX.Location = TableLayoutPanel1.Location

        ' Only exactly one entity is handled. An empty selection also falls through to the
        ' "Multiple selections" message.
        If entityCollection.Count = 1 Then
            ' Reset before inspecting, so a selection that is not a PathNetworkNode ends with no
            ' fitting and shows the "not selected" message.
            fitting_ = Nothing
            QuoteItemCollection_ = New QuoteItemCollection

            If TypeOf entityCollection(0) Is PathNetworkNode Then
                Dim existingPipeNode As PathNetworkNode = entityCollection(0)

                If IsNothing(existingPipeNode.Data) = False Then
                    If TypeOf (existingPipeNode.Data) Is Fitting Then
                        fitting_ = CType(existingPipeNode.Data, Fitting)
                    End If

                    ' AdditionalData is only read when Data is set, so components on a node
                    ' without Data are not listed.
                    If IsNothing(existingPipeNode.AdditionalData) = False Then
                        For Each item In existingPipeNode.AdditionalData
                            If TypeOf (item) Is Component Then
                                ' Each Component is added with quantity 1. Items of other types
                                ' are skipped.
                                QuoteItemCollection_.Add(item, 1, False)
                            End If
                        Next
                    End If

                Else
                    fitting_ = Nothing
                End If
            End If

            If IsNothing(fitting_) = False Then
                FittingPictureBox.Image = fitting_.Thumbnail
                PartNumberLabelX.Text = fitting_.PartNumber
                FullTextAutoHeightLabelX.Text = fitting_.Description

                TableLayoutPanel1.Visible = True

                ' The grid and its caption appear only when at least one component was collected.
                If QuoteItemCollection_.Count > 0 Then
                    AdditionalComponentsDataGridView.Visible = True
                    AdditionalCompsCaptionLabelX.Visible = True

                    SetDataGridView()
                Else
                    AdditionalComponentsDataGridView.Visible = False
                    AdditionalCompsCaptionLabelX.Visible = False

                End If
            Else
                MessageLabelX.Text = "A Fitting was not selected at this node."
                MessageLabelX.Visible = True

                TableLayoutPanel1.Visible = False
            End If
        Else
            MessageLabelX.Text = "Multiple selections are not supported."
            MessageLabelX.Visible = True

            TableLayoutPanel1.Visible = False
        End If

    End Sub

    Private Sub SetDataGridView()
        If IsNothing(QuoteItemCollection_) = False Then
            ' The data source is set before the columns are rebuilt below. Only the three columns
            ' defined here stay, bound by DataPropertyName to PartNumber, Description and Quantity
            ' on each quote item.
            AdditionalComponentsDataGridView.DataSource = QuoteItemCollection_
            With AdditionalComponentsDataGridView
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoGenerateColumns = False

                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToOrderColumns = False
                .AllowUserToResizeColumns = True
                .AllowUserToResizeRows = True


                .RowHeadersWidth = 25
                .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter

                .RowsDefaultCellStyle.BackColor = Color.White

                .RowHeadersVisible = True
                .ReadOnly = True

                ' Clears any existing columns, including ones generated when the data source was
                ' assigned, so repeated refreshes do not duplicate columns.
                .Columns.Clear()

                Dim column As DataGridViewTextBoxColumn

                column = New DataGridViewTextBoxColumn()
                column.HeaderText = "Part Number"
                column.Name = "ID_PartNum"
                column.DataPropertyName = "PartNumber"
                column.DefaultCellStyle.WrapMode = DataGridViewTriState.False
                column.Width = 100
                column.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                column.MinimumWidth = 70
                column.ReadOnly = True
                column.SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns.Add(column)

                column = New DataGridViewTextBoxColumn()
                column.HeaderText = "Description"
                column.Name = "ID_Description"
                column.DataPropertyName = "Description"
                column.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                column.Width = 150
                ' Description fills the remaining width and wraps. Together with AllCells row
                ' sizing, rows grow tall enough to show the wrapped text.
                column.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                column.MinimumWidth = 150
                column.ReadOnly = True
                column.SortMode = DataGridViewColumnSortMode.NotSortable

                .Columns.Add(column)

                column = New DataGridViewTextBoxColumn()
                column.HeaderText = "Quantity"
                column.Name = "ID_QTY"
                column.DataPropertyName = "Quantity"
                column.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                column.Width = 70
                column.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                column.MinimumWidth = 50
                column.ReadOnly = True
                column.SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns.Add(column)

                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells

            End With
        End If
    End Sub

    Private Sub AdditionalComponentsDataGridView_MouseUp(sender As Object, e As MouseEventArgs) Handles AdditionalComponentsDataGridView.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then

            Dim screenPos As Point
            Dim rowID, columnID As Integer

            ' HitTest gives -1 for the row or column when the point is not on a cell, for example
            ' on a header. The check below skips those clicks.
            rowID = AdditionalComponentsDataGridView.HitTest(e.Location.X, e.Location.Y).RowIndex
            columnID = AdditionalComponentsDataGridView.HitTest(e.Location.X, e.Location.Y).ColumnIndex

            If rowID >= 0 And columnID >= 0 Then
                ' Making the clicked cell current lets ShowDataGridPopUp find the row through
                ' CurrentRow.
                AdditionalComponentsDataGridView.CurrentCell = AdditionalComponentsDataGridView.Rows(rowID).Cells(columnID)

                ' The click point is shifted one pixel up and left, then converted to screen
                ' coordinates for the popup.
                screenPos = AdditionalComponentsDataGridView.PointToScreen(New Point(e.Location.X - 1, e.Location.Y - 1))

                ShowDataGridPopUp(screenPos)
            End If

        End If
    End Sub

    Private Sub DetailsLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles DetailsLinkLabel.LinkClicked
        If IsNothing(fitting_) = False Then
            ShowDetailsViewer(fitting_.Component)
        End If
    End Sub

    Private Sub FittingPictureBox_Click(sender As Object, e As EventArgs) Handles FittingPictureBox.Click
        If IsNothing(fitting_) = False Then
            ShowDetailsViewer(fitting_.Component)
        End If
    End Sub

    ''' <summary>
    ''' Returns True whenever a component is given, even when the viewer is not opened because its
    ''' Source differs from the add-on's component data ID. Returns False only for Nothing.
    ''' </summary>
    Private Function ShowDetailsViewer(component As Component) As Boolean

        If IsNothing(component) = False Then
            If component.Source = LoopCADAddOnBase.Instance.ComponentData.ID Then
                LoopCADAddOnBase.Instance.ComponentData.MediaProvider.ShowDetailsViewer(component)
            End If

            Return True
        Else
            Return False
        End If

    End Function

    Private Sub ShowDataGridPopUp(point As Point)
        Dim rowItem As DataGridViewRow
        Dim selectedQuoteItem As QuoteItem
        Dim popMenu As List(Of DevComponents.DotNetBar.BaseItem)
        Dim component As Component

        rowItem = AdditionalComponentsDataGridView.CurrentRow


        ' The bound item is a QuoteItem from the collection. Its SourceComponentID is looked up in
        ' the add-on's component data to get the component the menu acts on.
        selectedQuoteItem = rowItem.DataBoundItem

        component = LoopCADAddOnBase.Instance.ComponentData.Components(selectedQuoteItem.SourceComponentID)

        popMenu = BuildMenu(component)
        ShowPopup(popMenu, point)
    End Sub

    Public Sub ShowPopup(items As List(Of DevComponents.DotNetBar.BaseItem), point As Point)

        ' Reuses the one ContextPopUp item. Its subitems are cleared first so entries from earlier
        ' popups do not remain, and Nothing entries are skipped.
        Dim mnu As DevComponents.DotNetBar.ButtonItem = ContextPopUp
        mnu.SubItems.Clear()
        For Each item As DevComponents.DotNetBar.BaseItem In items
            If item IsNot Nothing Then
                mnu.SubItems.Add(item)
            End If
        Next

        mnu.Popup(point)

    End Sub


    ''' <summary>
    ''' Builds a one-entry list whose Product Details item opens the details viewer for the given
    ''' component. If any step throws, it returns Nothing instead.
    ''' </summary>
    Private Function BuildMenu(ByVal component As Quotation.Component) As List(Of DevComponents.DotNetBar.BaseItem)

        Dim result As New List(Of DevComponents.DotNetBar.BaseItem)

        Try

            Dim subMenuItem As New DevComponents.DotNetBar.ButtonItem("ProdDetails", "Product Details")
            subMenuItem.BeginGroup = True

            ' The lambda captures the component. The event ignores the Boolean that
            ' ShowDetailsViewer returns.
            AddHandler subMenuItem.Click, Function(sender, e) ShowDetailsViewer(component)

            subMenuItem.Enabled = True

            result.Add(subMenuItem)
            Return result

        Catch
            Return Nothing
        End Try

    End Function

End Class
