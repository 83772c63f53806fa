' Shows the open document's floorplans and rooms as rows of a data grid, with heat-loss, cooling
' and tubing columns, a totals summary label and a label listing display units. ShowStep builds
' the row list, fills the summary, creates the bound columns and then sets the unit texts, in that
' order. RefreshView rebuilds the rows and rebinds them but keeps the existing columns.
' CellFormatting decides for each cell whether it can be edited, based on the row type and the
' document's settings. Right-clicks and header clicks drive a copy-to-clipboard popup, and the
' grid's Ctrl key state, held in a field, lets header clicks add whole columns to the selection.
Imports System.ComponentModel
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Public Class BuildingDataStepDataBound
    Implements Belderio.CAD.Application.IViewInterface

    ''' <summary>
    ''' Row list built by AddOutputLabels and used as the grid's DataSource. Each rebuild assigns a
    ''' new collection, so the grid only shows it after DataSource is set again, as
    ''' SetUpDataGridView and RefreshView do.
    ''' </summary>
    Dim buildingDataObjectViewCollection As BuildingDataObjectViewCollection
    ''' <summary>
    ''' True while Ctrl is held down with the grid focused. Set by the grid's KeyDown and KeyUp
    ''' handlers and read when a column header is left-clicked.
    ''' </summary>
    Dim bool_Ctrl As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub
    Sub HideStep() Implements CAD.Application.IViewInterface.HideStep
        Me.Visible = False
    End Sub
    ''' <summary>
    ''' No image is supplied for this step.
    ''' </summary>
    ReadOnly Property GetImage As System.Drawing.Image Implements CAD.Application.IViewInterface.Image
        Get
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' The order matters. The rows must exist before SetUpDataGridView binds them. UpdateUnitLabels
    ''' must come after it, because it looks up the AvgSpacing and CircLengthInRoom columns by name
    ''' and those columns are only created there. Layout is suspended so the many column changes are
    ''' laid out once.
    ''' </summary>
    Sub ShowStep() Implements IViewInterface.ShowStep
        Me.SuspendLayout()
        Me.AddOutputLabels()
        Me.UpdateBuildingSummary()
        Me.SetUpDataGridView()
        Me.UpdateUnitLabels()
        Me.ResumeLayout(True)
        Me.Visible = True
    End Sub
    ReadOnly Property ActionHeading As String Implements CAD.Application.IViewInterface.Title
        Get
            Return "Building Data"
        End Get
    End Property
    ''' <summary>
    ''' Always True, so this step never blocks leaving it.
    ''' </summary>
    Function ValidateStep() As Boolean Implements IViewInterface.ValidateStep
        Return True
    End Function
    ReadOnly Property GetControl As Control Implements CAD.Application.IViewInterface.Control
        Get
            Return Me
        End Get
    End Property
    Sub LeaveStep() Implements CAD.Application.IViewInterface.LeaveStep

    End Sub
    ''' <summary>
    ''' Returns a new, empty palette collection on every call.
    ''' </summary>
    ReadOnly Property ToolPalettes As ToolPaletteCollection Implements IViewInterface.ToolPalettes
        Get
            Return New ToolPaletteCollection
        End Get
    End Property
    ''' <summary>
    ''' Rewrites the units summary from the current display templates. It also updates the headers
    ''' of the two length columns, so a change of units shows without rebuilding the columns. It
    ''' needs SetUpDataGridView to have run, or the named column lookups return Nothing.
    ''' </summary>
    Private Sub UpdateUnitLabels()
        With UnitsLabelX
            .Text = "Areas: " & App.AW.MeasureDisplayTemplates.AreaTemplate.UnitsText _
            & ",   Temperatures: " & App.AW.MeasureDisplayTemplates.TemperatureTemplate.UnitsText _
            & ",   Heat Losses/Loads: " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.UnitsText _
            & ",   Unit Heat Losses/Loads: " & App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.UnitsText

        End With

        ' Overwrites the header first set in SetUpDataGridView.
        DataGridViewX.Columns("AvgSpacing").HeaderText = "Avg. Spacing, " & App.AW.MeasureDisplayTemplates.ShortLengthTemplate.UnitsText
        DataGridViewX.Columns("CircLengthInRoom").HeaderText = "Circuit Length in Room, " & App.AW.MeasureDisplayTemplates.LongLengthTemplate.UnitsText
    End Sub
    ''' <summary>
    ''' Fills SummaryLabelX from a template with ~NAME~ placeholders, filled by Replace. Without a
    ''' current document the label keeps its previous text. CellValueChanged calls this again after
    ''' each edit, so the totals follow the grid.
    ''' </summary>
    Private Sub UpdateBuildingSummary()
        If App.AW.CurrentDocument IsNot Nothing Then
            With App.AW.CurrentDocument

                ' Pressure and flow are formatted with the add-on's input templates, while area
                ' and heat loss below use the application's display templates.
                Dim MaxLoopHeadloss As String = LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueUnitsText(.RadiantHeatingSystem.WaterTempSupplies.MaxHeadloss)
                Dim TotalFlowrate As String = LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueUnitsText(.RadiantHeatingSystem.WaterTempSupplies.TotalFlowrate)

                Dim TotalArea As String = App.AW.MeasureDisplayTemplates.AreaTemplate.ValueUnitsText(.GetHeatlossSummary.Area)
                Dim TotalHeatLoss As String = App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(.GetHeatlossSummary.TotalHeatloss)
                With SummaryLabelX
                    ' The HeatCAD template has no ~TOTALFLOW~ or ~TOTALHEAD~, so for that edition
                    ' the last two Replace calls change nothing, even though those values are
                    ' still computed.
                    If LoopCADAddOnBase.Instance.Edition = LoopCADEditions.HeatCAD Then
                        .Text = "Total Area: ~TOTALAREA~,   Total Heat Load: ~TOTALHEATLOSS~"
                    Else
                        .Text = "Total Area: ~TOTALAREA~,   Total Heat Load: ~TOTALHEATLOSS~,   Total Flowrate: ~TOTALFLOW~,   Maximum Head Loss: ~TOTALHEAD~"
                    End If

                    ' For example, "Total Area: ~TOTALAREA~, ..." becomes "Total Area: " followed
                    ' by the formatted area text, and each placeholder is replaced the same way.
                    .Text = Replace(.Text, "~TOTALAREA~", TotalArea)
                    .Text = Replace(.Text, "~TOTALHEATLOSS~", TotalHeatLoss)
                    .Text = Replace(.Text, "~TOTALFLOW~", TotalFlowrate)
                    .Text = Replace(.Text, "~TOTALHEAD~", MaxLoopHeadloss)

                End With
            End With
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the rows and rebinds the grid to the new collection without recreating columns.
    ''' Column visibility and headers set in SetUpDataGridView therefore stay as they were, apart
    ''' from the unit headers refreshed at the end.
    ''' </summary>
    Sub RefreshView() Implements CAD.Application.IViewInterface.RefreshView
        Me.SuspendLayout()
        UpdateBuildingSummary()
        AddOutputLabels()
        ' Needed because AddOutputLabels replaced the collection object; the grid would otherwise
        ' keep showing the old rows.
        Me.DataGridViewX.DataSource = buildingDataObjectViewCollection
        Me.UpdateUnitLabels()
        Me.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Builds a flat list in which each floorplan row is followed by its own room rows. For
    ''' example, floor A with rooms A1 and A2 and floor B with room B1 give five rows in the order
    ''' A, A1, A2, B, B1. Without a current document the list is empty. CellFormatting tells floor
    ''' rows from room rows by the type of each bound item.
    ''' </summary>
    Private Sub AddOutputLabels()
        Dim items As New BuildingDataObjectViewCollection
        If App.AW.CurrentDocument IsNot Nothing Then
            For Each floor As FloorplanDrawing In App.AW.CurrentDocument.Floorplans

                Dim floorView As New BuildingDataFloorplanView(floor)
                items.Add(floorView)
                For Each room As DrawingEntities.Room In floor.Rooms
                    Dim roomView As New BuildingDataRoomView(room)
                    items.Add(roomView)
                Next
            Next
        End If
        ' Only stores the list; binding it to the grid is left to the caller.
        Me.buildingDataObjectViewCollection = items

    End Sub
    ''' <summary>
    ''' Recreates every grid column, binds the row list and then hides columns according to the
    ''' edition and the document settings. The cooling check on the first line reads the current
    ''' document directly, so a document is expected to be open when this runs.
    ''' </summary>
    Private Sub SetUpDataGridView()
        Dim ShowCoolingCol As String = String.Empty
        If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
            ' Added to four heater-output and temperature headers. The line break puts "[H / C]"
            ' on a second header line when any cooling supply is enabled.
            ShowCoolingCol = vbCrLf & "[H / C]"
        End If
        With DataGridViewX
            .AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.None

            ' Only the columns added below are shown. Each DataPropertyName must match a property
            ' of the row view objects.
            .AutoGenerateColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = True

            .DataSource = Me.buildingDataObjectViewCollection
            ' A width of 25 pixels for the row headers.
            .RowHeadersWidth = &H19

            .MultiSelect = True
            ' Copies include header text by default. A right-click on a single selected cell
            ' switches this off until the next copy.
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText

            .RowTemplate.DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ShowCellToolTips = True

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllHeaders
            ' Clearing first keeps repeated ShowStep calls from duplicating columns. Each column's
            ' Name is the key used by UpdateUnitLabels, the visibility rules below and
            ' CellFormatting.
            .Columns.Clear()

            Dim Namecol As New System.Windows.Forms.DataGridViewTextBoxColumn
            Namecol.HeaderText = "Name"
            Namecol.DataPropertyName = "Name"
            Namecol.Name = "Name"
            ' Name, Heating and Zone are frozen, so they stay in view while the wide loss columns
            ' scroll horizontally.
            Namecol.Frozen = True
            Namecol.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Add(Namecol)

            Dim AreaCol1 As New System.Windows.Forms.DataGridViewTextBoxColumn
            AreaCol1.HeaderText = "Heating"
            AreaCol1.DataPropertyName = "Heating"
            AreaCol1.Name = "Heating"
            AreaCol1.Frozen = True
            .Columns.Add(AreaCol1)

            Dim ZoneCol As New System.Windows.Forms.DataGridViewTextBoxColumn
            ZoneCol.HeaderText = "Zone"
            ZoneCol.DataPropertyName = "Zone"
            ZoneCol.Name = "Zone"
            ZoneCol.Frozen = True
            ' Zone is read-only at column level as well as through the per-cell rules in
            ' CellFormatting.
            ZoneCol.ReadOnly = True
            .Columns.Add(ZoneCol)

            Dim AreaCol2 As New System.Windows.Forms.DataGridViewTextBoxColumn
            AreaCol2.HeaderText = "Area"
            AreaCol2.DataPropertyName = "Area"
            AreaCol2.Name = "Area"

            AreaCol2.Frozen = False
            .Columns.Add(AreaCol2)

            Dim HeatedAreaCol2 As New System.Windows.Forms.DataGridViewTextBoxColumn
            HeatedAreaCol2.HeaderText = "Heated Area"
            HeatedAreaCol2.DataPropertyName = "HeatedArea"
            HeatedAreaCol2.Name = "HeatedArea"

            HeatedAreaCol2.Frozen = False
            .Columns.Add(HeatedAreaCol2)


            Dim ConstructionCol As New System.Windows.Forms.DataGridViewTextBoxColumn
            ConstructionCol.HeaderText = "Construction"
            ConstructionCol.DataPropertyName = "Construction"
            ConstructionCol.Name = "Construction"

            ConstructionCol.Frozen = False
            .Columns.Add(ConstructionCol)

            Dim Fastenercol As New System.Windows.Forms.DataGridViewTextBoxColumn
            Fastenercol.HeaderText = "Fastener"
            Fastenercol.DataPropertyName = "Fastener"
            Fastenercol.Name = "Fastener"

            Fastenercol.Frozen = False
            .Columns.Add(Fastenercol)

            Dim TubeTypeCol As New System.Windows.Forms.DataGridViewTextBoxColumn
            TubeTypeCol.HeaderText = "Tube Type"
            TubeTypeCol.DataPropertyName = "TubeType"
            TubeTypeCol.Name = "TubeType"

            TubeTypeCol.Frozen = False
            .Columns.Add(TubeTypeCol)

            Dim AvgSpacing As New System.Windows.Forms.DataGridViewTextBoxColumn
            AvgSpacing.HeaderText = "Avg. Spacing , " & App.AW.MeasureDisplayTemplates.ShortLengthTemplate.UnitsText
            AvgSpacing.DataPropertyName = "AvgSpacing"
            AvgSpacing.Name = "AvgSpacing"

            AvgSpacing.Frozen = False
            .Columns.Add(AvgSpacing)

            Dim CircuitLegthInRoom As New System.Windows.Forms.DataGridViewTextBoxColumn
            CircuitLegthInRoom.HeaderText = "Circuit Length in Room, " & App.AW.MeasureDisplayTemplates.LongLengthTemplate.UnitsText
            CircuitLegthInRoom.DataPropertyName = "CircLengthInRoom"
            CircuitLegthInRoom.Name = "CircLengthInRoom"

            CircuitLegthInRoom.Frozen = False
            .Columns.Add(CircuitLegthInRoom)

            Dim addlLossCol As New System.Windows.Forms.DataGridViewTextBoxColumn
            addlLossCol.HeaderText = "Additional Loss"
            addlLossCol.DataPropertyName = "AdditionalLoss"
            addlLossCol.Name = "AdditionalLoss"

            addlLossCol.Frozen = False
            .Columns.Add(addlLossCol)

            Dim HeatLostCol As New System.Windows.Forms.DataGridViewTextBoxColumn
            HeatLostCol.HeaderText = "Heat Loss"
            HeatLostCol.DataPropertyName = "HeatLoss"
            HeatLostCol.Name = "HeatLoss"

            HeatLostCol.Frozen = False
            .Columns.Add(HeatLostCol)

            Dim UnitLossCol As New System.Windows.Forms.DataGridViewTextBoxColumn
            UnitLossCol.HeaderText = "Unit Loss"
            UnitLossCol.DataPropertyName = "UnitLoss"
            UnitLossCol.Name = "UnitLoss"

            UnitLossCol.Frozen = False
            .Columns.Add(UnitLossCol)

            Dim ManualCoolingLoad As New System.Windows.Forms.DataGridViewTextBoxColumn
            ManualCoolingLoad.HeaderText = "Cooling Load"
            ' The cooling columns use "ManualCoolingLoss" as their key, not the header text, in
            ' the visibility and formatting code.
            ManualCoolingLoad.Name = "ManualCoolingLoss"
            ManualCoolingLoad.DataPropertyName = "ManualCoolingLoss"

            ManualCoolingLoad.Frozen = False
            .Columns.Add(ManualCoolingLoad)


            Dim ManualUnitCoolingLoad As New System.Windows.Forms.DataGridViewTextBoxColumn
            ManualUnitCoolingLoad.HeaderText = "Cooling Unit Load"
            ManualUnitCoolingLoad.DataPropertyName = "ManualUnitCoolingLoss"
            ManualUnitCoolingLoad.Name = "ManualUnitCoolingLoss"

            ManualUnitCoolingLoad.Frozen = False
            .Columns.Add(ManualUnitCoolingLoad)

            Dim PeakOutput As New System.Windows.Forms.DataGridViewTextBoxColumn
            PeakOutput.HeaderText = "Est. Peak Output" & ShowCoolingCol
            PeakOutput.DataPropertyName = "PeakOutput"
            PeakOutput.Name = "PeakOutput"

            PeakOutput.Frozen = False
            .Columns.Add(PeakOutput)

            Dim SuppHeat As New System.Windows.Forms.DataGridViewTextBoxColumn
            SuppHeat.HeaderText = "Supplemental Heat" & ShowCoolingCol
            SuppHeat.DataPropertyName = "SupplementalHeat"

            SuppHeat.Name = "SupplementalHeat"

            SuppHeat.Frozen = False
            .Columns.Add(SuppHeat)


            Dim infilHeat As New System.Windows.Forms.DataGridViewTextBoxColumn
            infilHeat.HeaderText = "Infiltration"

            infilHeat.DataPropertyName = "Infiltration"
            infilHeat.Name = "Infiltration"
            infilHeat.Frozen = False
            .Columns.Add(infilHeat)


            Dim floorlossCol As New System.Windows.Forms.DataGridViewTextBoxColumn
            floorlossCol.HeaderText = "Floor Loss"
            floorlossCol.DataPropertyName = "FloorLoss"
            floorlossCol.Name = "FloorLoss"

            floorlossCol.Frozen = False
            .Columns.Add(floorlossCol)


            Dim ceilinglossCol As New System.Windows.Forms.DataGridViewTextBoxColumn
            ceilinglossCol.HeaderText = "Ceiling Loss"
            ceilinglossCol.DataPropertyName = "CeilingLoss"
            ceilinglossCol.Name = "CeilingLoss"

            ceilinglossCol.Frozen = False
            .Columns.Add(ceilinglossCol)

            Dim walllossCol As New System.Windows.Forms.DataGridViewTextBoxColumn
            walllossCol.HeaderText = "Wall Loss"
            walllossCol.DataPropertyName = "WallLoss"
            walllossCol.Name = "WallLoss"

            walllossCol.Frozen = False
            .Columns.Add(walllossCol)

            Dim windowlossCol As New System.Windows.Forms.DataGridViewTextBoxColumn
            windowlossCol.HeaderText = "Window Loss"
            windowlossCol.DataPropertyName = "WindowLoss"
            windowlossCol.Name = "WindowLoss"

            windowlossCol.Frozen = False
            .Columns.Add(windowlossCol)

            Dim doorlossCol As New System.Windows.Forms.DataGridViewTextBoxColumn
            doorlossCol.HeaderText = "Door Loss"
            doorlossCol.DataPropertyName = "DoorLoss"
            doorlossCol.Name = "DoorLoss"

            doorlossCol.Frozen = False
            .Columns.Add(doorlossCol)

            Dim skylightlossCol As New System.Windows.Forms.DataGridViewTextBoxColumn
            skylightlossCol.HeaderText = "Skylight Loss"
            skylightlossCol.DataPropertyName = "SkylightLoss"
            skylightlossCol.Name = "SkylightLoss"
            skylightlossCol.Frozen = False
            .Columns.Add(skylightlossCol)

            Dim tempreqCol As New System.Windows.Forms.DataGridViewTextBoxColumn
            tempreqCol.HeaderText = "Surface Temp." & ShowCoolingCol
            tempreqCol.DataPropertyName = "SurfaceTemp"
            tempreqCol.Name = "SurfaceTemp"

            tempreqCol.Frozen = False
            .Columns.Add(tempreqCol)


            Dim delTempCol As New System.Windows.Forms.DataGridViewTextBoxColumn
            delTempCol.HeaderText = "Min. Temp. Required" & ShowCoolingCol
            delTempCol.DataPropertyName = "TempRequired"
            delTempCol.Name = "TempRequired"
            delTempCol.Frozen = False
            .Columns.Add(delTempCol)


            ' No column sorts, so a left-click on a header only selects that column, as done in
            ' ColumnHeaderMouseClick, and the floor-then-rooms order of the rows is kept.
            For i As Integer = 0 To .Columns.Count - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable

            Next

            .Visible = True

            ' The HeatCAD edition hides the five columns on heated area, circuit length, peak
            ' output and temperatures.
            If LoopCADAddOnBase.Instance.Edition = LoopCADEditions.HeatCAD Then
                .Columns("HeatedArea").Visible = False
                .Columns("CircLengthInRoom").Visible = False
                .Columns("PeakOutput").Visible = False
                .Columns("SurfaceTemp").Visible = False
                .Columns("TempRequired").Visible = False
            End If

            If App.AW.CurrentDocument IsNot Nothing Then
                ' With manual heat loss the per-component breakdown is hidden. CellFormatting then
                ' makes HeatLoss and UnitLoss editable on room rows instead of AdditionalLoss.
                If App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                    .Columns("SkylightLoss").Visible = False
                    .Columns("DoorLoss").Visible = False
                    .Columns("WindowLoss").Visible = False
                    .Columns("WallLoss").Visible = False
                    .Columns("CeilingLoss").Visible = False
                    .Columns("FloorLoss").Visible = False
                    .Columns("Infiltration").Visible = False
                    .Columns("AdditionalLoss").Visible = False
                End If
                ' Cooling load columns appear only when a cooling supply is enabled, the same test
                ' that adds "[H / C]" to the headers.
                If Not App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                    .Columns("ManualCoolingLoss").Visible = False
                    .Columns("ManualUnitCoolingLoss").Visible = False
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Runs for each cell as it is painted and sets both the cell's ReadOnly flag and its colors.
    ''' The yellow from column_readonly_color goes on cells this handler makes editable, and floor
    ''' rows get the blue row_viewonly_color. For example, on a room row with manual heat loss,
    ''' HeatLoss becomes editable and yellow while AdditionalLoss becomes read-only; without manual
    ''' heat loss the two swap.
    ''' </summary>
    Private Sub DataGridViewX_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridViewX.CellFormatting

        Dim column_readonly_color As Color = Color.FromArgb(255, 255, 204)
        Dim row_viewonly_color As Color = Color.FromArgb(219, 238, 243)

        ' Header cells report index -1 and are left to the default style.
        If e.RowIndex >= 0 And e.ColumnIndex >= 0 Then

            Dim row As DataGridViewRow = DataGridViewX.Rows(e.RowIndex)
            Dim col As DataGridViewColumn = DataGridViewX.Columns(e.ColumnIndex)
            Dim cell As DataGridViewCell = DataGridViewX.Rows(e.RowIndex).Cells(e.ColumnIndex)
            Dim gridobject As Object = row.DataBoundItem


            If TypeOf gridobject Is BuildingDataRoomView Then

                Select Case col.Name

                    Case "Name"
                        cell.ReadOnly = False
                        e.CellStyle.BackColor = column_readonly_color
                        ' Indents room names by 20 pixels, so rooms read as children of the floor
                        ' row above them.
                        e.CellStyle.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)

                    Case "AdditionalLoss"
                        If App.AW.CurrentDocument IsNot Nothing Then

                            If Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                                cell.ReadOnly = False
                                e.CellStyle.BackColor = column_readonly_color

                            Else
                                cell.ReadOnly = True

                            End If
                        Else
                            cell.ReadOnly = True

                        End If

                    ' Editable only when heat loss is entered manually, the reverse of
                    ' AdditionalLoss.
                    Case "UnitLoss", "HeatLoss"
                        If App.AW.CurrentDocument IsNot Nothing Then

                            If App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                                cell.ReadOnly = False
                                e.CellStyle.BackColor = column_readonly_color
                            Else
                                cell.ReadOnly = True
                            End If
                        Else
                            cell.ReadOnly = True
                        End If

                    ' These columns are editable only while cooling is enabled. When it is not,
                    ' SetUpDataGridView has already hidden them.
                    Case "ManualCoolingLoss", "ManualUnitCoolingLoss"


                        If App.AW.CurrentDocument IsNot Nothing Then
                            If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                                cell.ReadOnly = False
                                e.CellStyle.BackColor = column_readonly_color
                            Else
                                cell.ReadOnly = True
                            End If
                        Else
                            cell.ReadOnly = True
                        End If

                    Case Else
                        cell.ReadOnly = True

                End Select

            Else
                ' On floor rows only the name can be edited; every other cell is tinted and
                ' locked.
                If col.Name = "Name" Then
                    cell.ReadOnly = False
                    e.CellStyle.BackColor = column_readonly_color
                Else
                    e.CellStyle.BackColor = row_viewonly_color
                    cell.ReadOnly = True

                End If
            End If


        End If

    End Sub

    ReadOnly Property ViewID As String Implements CAD.Application.IViewInterface.ID
        Get
            Return "BUILDINGGRID"
        End Get
    End Property

    ''' <summary>
    ''' The step is hidden when there is no document, for snow-melt projects, for drawing-only
    ''' designs and for any document type other than Design.
    ''' </summary>
    ReadOnly Property IsVisible As Boolean Implements CAD.Application.IViewInterface.IsVisible
        Get
            If App.AW.CurrentDocument IsNot Nothing Then
                'don't display this step on snowmelt design, or if drawing-only functionality is required
                Return Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject And _
                        Not App.AW.CurrentDocument.DesignSettings.DrawingOnly And App.AW.CurrentDocument.DocumentType = DocumentType.Design
            Else
                Return False
            End If
        End Get
    End Property

    ReadOnly Property HelpTopic As String Implements CAD.Application.IViewInterface.HelpTopicID
        Get
            Return App.AW.RootHelpTopic & "/CAD_and_Data_Views.htm"
        End Get
    End Property

    ReadOnly Property IsEnabled As Boolean Implements CAD.Application.IViewInterface.IsEnabled
        Get
            Return True
        End Get
    End Property

#Region "copy paste code"

    ''' <summary>
    ''' Builds a popup with two copy items and shows it at the screen point pt. Errors while
    ''' building the items or showing the popup are swallowed. The popup is shown only if at least
    ''' one item was built.
    ''' </summary>
    Private Sub CreateContextMenu(ByVal pt As Point)
        Dim items As New List(Of DevComponents.DotNetBar.BaseItem)

        Try  ' Copy

            Dim miCopy As New DevComponents.DotNetBar.ButtonItem("CopySelectedCells", "Copy Selected To Clipboard")
            miCopy.BeginGroup = True
            miCopy.Icon = My.Resources.copy
            ' The lambda ignores its arguments and just starts the copy of the current selection.
            AddHandler miCopy.Click, Sub(sender, arg) OnCopying()

            items.Add(miCopy)


            Dim miCopyAll As New DevComponents.DotNetBar.ButtonItem("CopyAllCells", "Copy All To Clipboard")
            miCopyAll.BeginGroup = False
            miCopyAll.Icon = My.Resources.copy
            AddHandler miCopyAll.Click, Sub(sender, arg) OnCopyingALL()

            items.Add(miCopyAll)

        Catch : End Try

        Try
            If items.Count > 0 Then
                App.AW.ShowPopup(items, pt)
            End If
        Catch : End Try

    End Sub

    ''' <summary>
    ''' Selects every cell, replacing the user's selection, and always copies with header text.
    ''' </summary>
    Private Sub OnCopyingALL()
        DataGridViewX.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        DataGridViewX.ClearSelection()
        DataGridViewX.SelectAll()

        My.Computer.Clipboard.SetDataObject(DataGridViewX.GetClipboardContent)
    End Sub

    ''' <summary>
    ''' GetClipboardContent returns Nothing when no cells are selected, which leads to the prompt
    ''' instead of a copy. Header text is switched back on afterwards, undoing the single-cell mode
    ''' set on right-click.
    ''' </summary>
    Private Sub OnCopying()
        If DataGridViewX.GetClipboardContent IsNot Nothing Then
            My.Computer.Clipboard.SetDataObject(Me.DataGridViewX.GetClipboardContent)
        Else
            MsgBox("Please select data to copy.")

        End If
        DataGridViewX.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText

    End Sub

    ''' <summary>
    ''' A right-click on a data cell opens the copy popup. Clicks on headers or empty space give a
    ''' row or column index below zero and are ignored.
    ''' </summary>
    Private Sub DataGridViewX_MouseUp(sender As Object, e As MouseEventArgs) Handles DataGridViewX.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then

            Dim rw As Integer = DataGridViewX.HitTest(e.Location.X, e.Location.Y).RowIndex
            Dim col As Integer = DataGridViewX.HitTest(e.Location.X, e.Location.Y).ColumnIndex

            If rw >= 0 And col >= 0 Then

                ' With exactly one cell selected, the clicked cell becomes current, and the copy
                ' leaves out the header text, so a lone value is copied by itself.
                If DataGridViewX.SelectedCells.Count = 1 Then
                    DataGridViewX.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
                    DataGridViewX.CurrentCell = DataGridViewX.Rows(rw).Cells(col)

                End If

                ' The point is shifted up and left by one pixel and converted to screen
                ' coordinates, so the popup opens right under the cursor.
                Dim show_pt As System.Drawing.Point = DataGridViewX.PointToScreen(New Point(e.Location.X - 1, e.Location.Y - 1))

                Me.CreateContextMenu(show_pt)


            End If


        End If
    End Sub

    ''' <summary>
    ''' A left-click on a header selects every cell in that column. Without Ctrl the previous
    ''' selection is cleared first; with Ctrl held the column is added, so several columns can be
    ''' selected. A right-click shows the copy popup at the cursor. Any exception is swallowed.
    ''' </summary>
    Private Sub DataGridViewX_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridViewX.ColumnHeaderMouseClick
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If Not bool_Ctrl Then
                    DataGridViewX.ClearSelection()

                End If

                For Each row As DataGridViewRow In DataGridViewX.Rows
                    row.Cells(e.ColumnIndex).Selected = True

                Next

            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                If DataGridViewX.SelectedCells.Count = 1 Then
                    DataGridViewX.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText

                End If
                Dim cursorLocation As Point = Windows.Forms.Cursor.Position
                Me.CreateContextMenu(cursorLocation)

            End If
        Catch

        End Try


    End Sub

#End Region

    ''' <summary>
    ''' Ctrl is tracked only through the grid's own key events, so the flag changes only while the
    ''' grid has focus.
    ''' </summary>
    Private Sub DataGridViewX_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridViewX.KeyDown
        If e.KeyCode = Keys.ControlKey Then
            bool_Ctrl = True
        End If
    End Sub

    Private Sub DatagridViewX_KeyUp(sender As Object, e As KeyEventArgs) Handles DataGridViewX.KeyUp
        If e.KeyCode = Keys.ControlKey Then
            bool_Ctrl = False
        End If
    End Sub

    ''' <summary>
    ''' Repaints the grid so values derived from the edited cell show their new values, then
    ''' recomputes the totals in the summary label.
    ''' </summary>
    Private Sub DataGridViewX_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewX.CellValueChanged
        Me.DataGridViewX.Refresh()
        Me.UpdateBuildingSummary()
    End Sub

    ''' <summary>
    ''' Errors raised while painting are ignored. Errors on the row header column have no column
    ''' title and are also ignored. Other errors, such as a rejected edit, are shown in a message
    ''' box titled with the column's header. For ArgumentOutOfRangeException only its ParamName text
    ''' is shown; for any other exception the full exception text is shown.
    ''' </summary>
    Private Sub DataGridViewX_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridViewX.DataError
        If e.Context = DataGridViewDataErrorContexts.Display Then
            Return
        End If

        If e.ColumnIndex < 0 Then
            Exit Sub
        End If

        Dim ColTitle As String = (Me.DataGridViewX.Columns(e.ColumnIndex).HeaderText)

        Dim ArgEx As ArgumentOutOfRangeException = TryCast(e.Exception, ArgumentOutOfRangeException)

        If ArgEx IsNot Nothing Then
            MsgBox(ArgEx.ParamName, MsgBoxStyle.OkOnly, ColTitle)
        Else
            MsgBox(e.Exception.ToString(), MsgBoxStyle.OkOnly, ColTitle)
        End If


    End Sub


End Class
