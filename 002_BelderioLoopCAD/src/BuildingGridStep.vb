' Shows a building data grid with one summary row per floorplan, each followed by a row for every
' room on it. The rows carry area, the heat loss breakdown, radiant panel details and cooling
' loads, and the user's cell edits are written back to the document inside named transactions.
' ShowStep builds the columns with SetupGrid before PopulateGrid fills the rows, while RefreshView
' refills rows and header text but leaves the columns and their visibility as the last ShowStep
' set them. Each row keeps its source Room or FloorplanDrawing in Tag, and the formatting,
' validating and validated handlers read Tag to pick the behaviour for that kind of row.
' Right-click menus, header clicks and a flag tracking the Ctrl key support copying cells to the
' clipboard.
Option Explicit On

Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.LoopCAD.PropertyViews
Imports DevComponents.DotNetBar
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Units
Imports Belderio.UI
Imports Belderio.CAD.Document.DrawingEntities

''' <summary>
''' Implements IViewInterface so the host can show, hide, refresh and query this grid as one step
''' among its other views.
''' </summary>
Public Class BuildingGridStep
    Inherits System.Windows.Forms.UserControl
    Implements IViewInterface

    ''' <summary>
    ''' Only hides the control; the rows and columns stay as they are, and the next ShowStep clears
    ''' and rebuilds both.
    ''' </summary>
    Public Sub HideStep() Implements IViewInterface.HideStep
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Returns Nothing, so the host gets no image for this step.
    ''' </summary>
    Private ReadOnly Property Image() As System.Drawing.Image Implements IViewInterface.Image
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' SetupGrid must run before PopulateGrid and SetUnitsText, because both of those address
    ''' columns by name and SetupGrid clears and recreates every column. Layout is suspended so that
    ''' the many row and column additions are laid out once, when ResumeLayout runs.
    ''' </summary>
    Public Sub ShowStep() Implements IViewInterface.ShowStep

        Me.SuspendLayout()

        SetHeaders()
        ' Load Building data grid
        SetupGrid()
        PopulateGrid()
        SetUnitsText()

        Me.ResumeLayout(True)

        If LoopCADAddOnBase.Instance.Edition = LoopCADEditions.HeatCAD Then
        End If

        Me.Visible = True

    End Sub

    Private ReadOnly Property Title() As String Implements IViewInterface.Title
        Get
            Return "Building Data"
        End Get
    End Property

    ''' <summary>
    ''' Always returns True, so the host is never stopped from leaving this step; input checks
    ''' happen per cell in DataGridViewX_CellValidating.
    ''' </summary>
    Public Function ValidateStep() As Boolean Implements IViewInterface.ValidateStep

        Return True

    End Function

    ''' <summary>
    ''' Hands the host this control itself as the surface to place on screen.
    ''' </summary>
    Private ReadOnly Property Control() As System.Windows.Forms.Control Implements IViewInterface.Control
        Get
            Return Me
        End Get
    End Property


    ''' <summary>
    ''' Nothing to save on leaving: each edit is committed to the document as its cell finishes
    ''' validating.
    ''' </summary>
    Public Sub LeaveStep() Implements IViewInterface.LeaveStep

    End Sub


    ''' <summary>
    ''' A new, empty collection is built on every read, so this step contributes no tool palettes.
    ''' </summary>
    Private ReadOnly Property ToolPalettes() As ToolPaletteCollection Implements IViewInterface.ToolPalettes
        Get
            Return New ToolPaletteCollection()
        End Get
    End Property

    ''' <summary>
    ''' SetupGrid also writes these two column headers, and this call overwrites them afterwards, so
    ''' the header text shown is the text built here. Because RefreshView calls this too, a change
    ''' of display units shows in the label and headers without rebuilding the columns.
    ''' </summary>
    Private Sub SetUnitsText() 'Sub sets the units text to the tags on the screen

        UnitsLabelX.Text = "Areas: " & App.AW.MeasureDisplayTemplates.AreaTemplate.UnitsText & ",   Temperatures: " & App.AW.MeasureDisplayTemplates.TemperatureTemplate.UnitsText & ",   Heat Losses/Loads: " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.UnitsText & ",   Unit Heat Losses/Loads: " & App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.UnitsText

        DataGridViewX.Columns("ID_SPACING").HeaderText = "Avg. Spacing, " & App.AW.MeasureDisplayTemplates.ShortLengthTemplate.UnitsText
        DataGridViewX.Columns("ID_CIRCUITLENGTH").HeaderText = "Circuit Length in Room, " & App.AW.MeasureDisplayTemplates.LongLengthTemplate.UnitsText

    End Sub

    ''' <summary>
    ''' Fills a text template that holds placeholders and then replaces each placeholder with a
    ''' formatted value. When there is no current document, the label keeps whatever text it had
    ''' before.
    ''' </summary>
    Private Sub SetHeaders()
        'Sets the values and units for the values in the Header section of the grid

        If App.AW.CurrentDocument IsNot Nothing Then
            With App.AW.CurrentDocument

                ' Pressure and flow are formatted with the add-on's input templates, while area
                ' and heat loss use the application's display templates.
                Dim pressureValue As String = LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueUnitsText(.RadiantHeatingSystem.WaterTempSupplies.MaxHeadloss)
                Dim flowValue As String = LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueUnitsText(.RadiantHeatingSystem.WaterTempSupplies.TotalFlowrate)
                Dim areaValue As String = App.AW.MeasureDisplayTemplates.AreaTemplate.ValueUnitsText(.GetHeatlossSummary.Area)
                Dim heatlossValue As String = App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(.GetHeatlossSummary.TotalHeatloss)

                With SummaryLabelX
                    ' The HeatCAD template has no ~TOTALFLOW~ or ~TOTALHEAD~ markers. The Replace
                    ' calls for those two then match nothing and leave the text unchanged,
                    ' although flowValue and pressureValue are still computed above.
                    If LoopCADAddOnBase.Instance.Edition = LoopCADEditions.HeatCAD Then
                        .Text = "Total Area: ~TOTALAREA~,   Total Heat Load: ~TOTALHEATLOSS~"
                    Else
                        .Text = "Total Area: ~TOTALAREA~,   Total Heat Load: ~TOTALHEATLOSS~,   Total Flowrate: ~TOTALFLOW~,   Maximum Head Loss: ~TOTALHEAD~"
                    End If

                    .Text = Replace(.Text, "~TOTALAREA~", areaValue)
                    .Text = Replace(.Text, "~TOTALHEATLOSS~", heatlossValue)
                    .Text = Replace(.Text, "~TOTALFLOW~", flowValue)
                    .Text = Replace(.Text, "~TOTALHEAD~", pressureValue)
                End With

            End With
        End If

    End Sub

    ''' <summary>
    ''' Does the same as ShowStep without SetupGrid, so the columns, their order and their
    ''' visibility (cooling, edition, manual heat loss) stay as they were last built.
    ''' </summary>
    Public Sub RefreshView() Implements IViewInterface.RefreshView
        Me.SuspendLayout()

        SetHeaders()
        PopulateGrid()
        SetUnitsText()

        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Adds up every room's ManualCoolingLossTotal on the floorplan, starting from zero. For
    ''' example, rooms with 1000 and 1500 give 2500, and a floorplan with no rooms gives zero.
    ''' </summary>
    Private Function TotalManualHeatLoad(ByVal floorplanDrawing As FloorplanDrawing) As Measure(Of UnitPower)

        Dim result As Measure(Of UnitPower) = UnitPower.Zero

        For Each room As Room In floorplanDrawing.Rooms
            result += room.ManualCoolingLossTotal
        Next

        Return result

    End Function

    ''' <summary>
    ''' The loop body runs at most once and exits at once. A floorplan with no rooms therefore
    ''' returns zero and skips the division by interior area. For example, a total of 2500 over an
    ''' interior area of 50 gives 50 per unit area.
    ''' </summary>
    Private Function TotalFlowrate(ByVal floorPlanDrawing As FloorplanDrawing) As Measure(Of UnitPowerFlux)

        Dim result As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero

        For Each room As Room In floorPlanDrawing.Rooms
            result = Me.TotalManualHeatLoad(floorPlanDrawing) / floorPlanDrawing.GetHeatlossSummary.InteriorArea
            Exit For
        Next

        Return result

    End Function

    ''' <summary>
    ''' Clears all rows and then, following the order of the Floorplans and Rooms collections, adds
    ''' each floorplan's summary row directly followed by its room rows. The per-room strings are
    ''' declared once outside the loops, but both branches below assign every one of them for each
    ''' room, so no value carries over from the previous room.
    ''' </summary>
    Public Sub PopulateGrid()

        Dim heatingType As String = String.Empty
        Dim heatedArea As String = String.Empty
        Dim panelType As String = String.Empty
        Dim fastener As String = String.Empty
        Dim tubeSize As String = String.Empty
        Dim avgSpacing As String = String.Empty
        Dim circuitLength As String = String.Empty
        Dim surfaceTemp As String = String.Empty
        Dim minTemp As String = String.Empty

        DataGridViewX.Rows.Clear()

        ' This loop reads CurrentDocument without a Nothing check, so a document must be open
        ' whenever PopulateGrid runs.
        For Each floorplanDrawing As FloorplanDrawing In App.AW.CurrentDocument.Floorplans

            ' The HeatlossSummaryView formats the summary values that go into the cells of this
            ' floorplan row.
            Dim heatlossSummary As New HeatlossSummaryView(floorplanDrawing.GetHeatlossSummary)

            ' Rows.Add returns the index of the new row, and the row is then fetched by that index
            ' so its cells can be set by column name.
            Dim index As Short = DataGridViewX.Rows.Add()
            Dim floorplanRow As DataGridViewRow = DataGridViewX.Rows(index)

            With floorplanRow
                .Cells("ID_NAME").Value = floorplanDrawing.Name
                .Cells("ID_HEATING").Value = heatlossSummary.HeatingType
                'set to empty

                .Cells("ID_ZONE").Value = ""
                .Cells("ID_AREA").Value = heatlossSummary.Area
                ' A floorplan row has no zone, panel, tubing or temperature data of its own, so
                ' those cells stay blank while its loss columns show the floorplan's totals.
                .Cells("ID_HEATEDAREA").Value = ""
                .Cells("ID_CONSTRUCTION").Value = ""
                .Cells("ID_FASTENER").Value = ""
                .Cells("ID_TUBETYPE").Value = ""
                .Cells("ID_SPACING").Value = ""
                .Cells("ID_CIRCUITLENGTH").Value = ""
                .Cells("ID_ADDITIONALLOSSES").Value = heatlossSummary.AdditionalLoss
                .Cells("ID_HEATLOSS").Value = heatlossSummary.TotalHeatloss
                .Cells("ID_UNITLOSS").Value = heatlossSummary.UnitLoss
                .Cells("ID_PEAKOUTPUT").Value = ""
                .Cells("ID_SUPPLEMENTAL").Value = ""
                .Cells("ID_INFILTRATION").Value = heatlossSummary.InfiltrationLoss
                .Cells("ID_FLOORLOSS").Value = heatlossSummary.FloorLoss
                .Cells("ID_CEILINGLOSS").Value = heatlossSummary.CeilingLoss
                .Cells("ID_WALLLOSSES").Value = heatlossSummary.WallLoss
                .Cells("ID_WINDOWLOSSES").Value = heatlossSummary.WindowLoss
                .Cells("ID_DOORLOSSES").Value = heatlossSummary.DoorLoss
                .Cells("ID_SKYLIGHTLOSSES").Value = heatlossSummary.SkylightLoss

                .Cells("ID_SURFACETEMP").Value = ""
                .Cells("ID_TEMPREQUIRED").Value = ""

                ' On floorplan rows the cooling load cell shows the sum of the rooms' manual
                ' cooling loads from TotalManualHeatLoss.
                .Cells("ID_COOLINGLOAD").Value = Me.TotalManualHeatLoad(floorplanDrawing)
                ' The unit cooling load is the rooms' total cooling load over the floorplan's
                ' interior area, so rooms are weighted by area.
                .Cells("ID_COOLINGUNITLOAD").Value = Me.TotalFlowrate(floorplanDrawing)

                ' The handlers treat any row whose Tag is not a Room as a floorplan row and cast
                ' Tag to FloorplanDrawing, so every row must get one or the other.
                .Tag = floorplanDrawing

            End With


            'Populate the room grid entries here
            For Each room As Room In floorplanDrawing.Rooms

                ' The same variable now holds the room's summary, and the room row below takes its
                ' area and every loss column from it.
                heatlossSummary = New HeatlossSummaryView(room.GetHeatlossSummary)
                heatingType = heatlossSummary.HeatingType

                Dim roomHostView As New RoomPropertyView(room)

                Dim peakOutputText As String
                Dim supplementalText As String

                ' Only radiant rooms show panel, tubing, output and temperature details; for every
                ' other heating type those cells are left blank.
                If room.HeatingType Is HeatLoss.HeatingType.Radiant Then

                    panelType = room.FloorRadiantPanel.RadiantPanel.PanelStructure.Name
                    ' The fastener text is found by taking the fastener list for the room's panel
                    ' structure and indexing it with that structure's FastenerTypeID.
                    fastener = LoopCADAddOnBase.RadiantProvider.GetFastenerList(room.FloorRadiantPanel.RadiantPanel.PanelStructure).Item(room.FloorRadiantPanel.RadiantPanel.PanelStructure.FastenerTypeID).Text

                    heatedArea = roomHostView.HeatedArea

                    tubeSize = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(room.FloorRadiantPanel.ActualTubeTypeID).Text
                    avgSpacing = roomHostView.AverageSpacing
                    circuitLength = roomHostView.TubingLength
                    surfaceTemp = App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueText(room.FloorRadiantPanel.Heating_ActualSurfaceTemp)
                    minTemp = App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueText(room.FloorRadiantPanel.Heating_RequiredSupplyWaterTemp)

                    ' In a quick-design document the peak output shows "-" instead of a computed
                    ' value.
                    If Not room.Document.RadiantQuickDesign Then
                        peakOutputText = App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(room.FloorRadiantPanel.Heating_ActualOutput)
                    Else
                        peakOutputText = "-"
                    End If
                    supplementalText = App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(room.SupplementalHeat)

                    ' With cooling, each of these cells reads "heating / cooling", for example
                    ' "3200 / 1800", which matches the " [H / C]" suffix SetupGrid adds to those
                    ' headers. In quick design the peak output keeps only "-", because the cooling
                    ' output is appended only outside quick design.
                    If App.AW.CurrentDocument.HasCooling Then
                        If Not room.Document.RadiantQuickDesign Then
                            peakOutputText &= " / " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(room.FloorRadiantPanel.Cooling_ActualOutput)
                        End If
                        supplementalText &= " / " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(room.Cooling_Supplemental)
                        surfaceTemp &= " / " & App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueText(room.FloorRadiantPanel.Cooling_AverageSurfaceTemp)
                        minTemp &= " / " & App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueText(room.FloorRadiantPanel.Cooling_RequiredWaterTemperature)
                    End If
                Else

                    ' Non-radiant rooms show StructureTypeText as their construction; the fastener
                    ' text is looked up the same way as for radiant rooms.
                    panelType = room.StructureTypeText
                    fastener = LoopCADAddOnBase.RadiantProvider.GetFastenerList(room.FloorRadiantPanel.RadiantPanel.PanelStructure).Item(room.FloorRadiantPanel.RadiantPanel.PanelStructure.FastenerTypeID).Text

                    heatedArea = ""
                    tubeSize = ""
                    avgSpacing = ""
                    circuitLength = ""
                    surfaceTemp = ""
                    minTemp = ""
                    peakOutputText = ""
                    supplementalText = ""

                End If

                ' The room row is appended right after the floorplan row or the previous room row,
                ' so each floorplan's rooms sit directly under it; floorplanRow is reused here to
                ' hold the room row.
                index = DataGridViewX.Rows.Add()

                floorplanRow = DataGridViewX.Rows(index)

                With floorplanRow

                    .Cells("ID_NAME").Value = room.Name
                    .Cells("ID_HEATING").Value = heatingType
                    .Cells("ID_ZONE").Value = room.Zone.Name
                    .Cells("ID_AREA").Value = heatlossSummary.Area
                    .Cells("ID_HEATEDAREA").Value = heatedArea
                    .Cells("ID_CONSTRUCTION").Value = panelType
                    .Cells("ID_FASTENER").Value = fastener
                    .Cells("ID_TUBETYPE").Value = tubeSize
                    .Cells("ID_SPACING").Value = avgSpacing
                    .Cells("ID_CIRCUITLENGTH").Value = circuitLength
                    .Cells("ID_ADDITIONALLOSSES").Value = heatlossSummary.AdditionalLoss
                    .Cells("ID_HEATLOSS").Value = heatlossSummary.TotalHeatloss
                    .Cells("ID_UNITLOSS").Value = heatlossSummary.UnitLoss
                    .Cells("ID_PEAKOUTPUT").Value = peakOutputText
                    .Cells("ID_SUPPLEMENTAL").Value = supplementalText
                    .Cells("ID_INFILTRATION").Value = heatlossSummary.InfiltrationLoss
                    .Cells("ID_FLOORLOSS").Value = heatlossSummary.FloorLoss
                    .Cells("ID_CEILINGLOSS").Value = heatlossSummary.CeilingLoss
                    .Cells("ID_WALLLOSSES").Value = heatlossSummary.WallLoss
                    .Cells("ID_WINDOWLOSSES").Value = heatlossSummary.WindowLoss
                    .Cells("ID_DOORLOSSES").Value = heatlossSummary.DoorLoss
                    .Cells("ID_SKYLIGHTLOSSES").Value = heatlossSummary.SkylightLoss

                    .Cells("ID_SURFACETEMP").Value = surfaceTemp
                    .Cells("ID_TEMPREQUIRED").Value = minTemp

                    ' Room rows show the stored manual cooling values, the same properties that
                    ' DataGridViewX_CellValidated compares against and updates.
                    .Cells("ID_COOLINGLOAD").Value = room.ManualCoolingLossTotal
                    .Cells("ID_COOLINGUNITLOAD").Value = room.ManualUnitCoolingLoss

                    ' CellFormatting, CellValidating and CellValidated recognise a room row by
                    ' this Room in Tag.
                    .Tag = room

                End With

            Next

        Next

        ' Repaints the grid, which raises CellFormatting for the visible cells so the colours and
        ' read-only flags are applied to the new rows.
        DataGridViewX.Refresh()

    End Sub

    ''' <summary>
    ''' Clears and recreates all 26 text columns. Columns are shown in the order they are added, but
    ''' every other method here addresses them by their ID_ names, so renaming a column means
    ''' changing each string lookup of it as well.
    ''' </summary>
    Private Sub SetupGrid()

        Dim suffixText As String = String.Empty

        ' When the document has cooling, the headers of columns that show paired heating and
        ' cooling values are marked with this suffix.
        If App.AW.CurrentDocument.HasCooling Then
            suffixText = " [H / C]"
        End If

        With DataGridViewX

            ' Users cannot add or delete rows, so every row comes from PopulateGrid and carries a
            ' Tag. Cell selection with multi-select supports copying ranges, and the clipboard
            ' mode set here is the default that the copy handlers switch away from and back to.
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoGenerateColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = True
            .RowHeadersWidth = 25
            .MultiSelect = True
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            .RowTemplate.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ShowCellToolTips = True
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllHeaders

            Dim column As DataGridViewTextBoxColumn


            .Columns.Clear()

            ' DataGridView requires frozen columns to come before unfrozen ones, so Name, Heating
            ' and Zone must stay the first three added; they remain in view while the grid scrolls
            ' sideways.
            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Name"
            column.Name = "ID_NAME"
            column.Frozen = True
            ' Room names are left-aligned so the left padding set in CellFormatting indents them
            ' under their floorplan row.
            column.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Heating"
            column.Name = "ID_HEATING"
            column.Frozen = True
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Zone"
            column.Name = "ID_ZONE"
            column.Frozen = True
            ' Zone is also read-only at column level; CellFormatting sets a read-only flag on each
            ' cell as well.
            column.ReadOnly = True
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Area"
            column.Name = "ID_AREA"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Heated Area"
            column.Name = "ID_HEATEDAREA"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Construction"
            column.Name = "ID_CONSTRUCTION"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Fastener"
            column.Name = "ID_FASTENER"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Tube Type"
            column.Name = "ID_TUBETYPE"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            ' SetUnitsText later replaces this header with its own text for the same column.
            column.HeaderText = "Avg. Spacing , " & App.AW.MeasureDisplayTemplates.ShortLengthTemplate.UnitsText
            column.Name = "ID_SPACING"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Circuit Length in Room, " & App.AW.MeasureDisplayTemplates.LongLengthTemplate.UnitsText
            column.Name = "ID_CIRCUITLENGTH"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Additional Loss"
            column.Name = "ID_ADDITIONALLOSSES"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Heat Loss"
            column.Name = "ID_HEATLOSS"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Unit Loss"
            column.Name = "ID_UNITLOSS"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Cooling Load"
            column.Name = "ID_COOLINGLOAD"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Cooling Unit Load"
            column.Name = "ID_COOLINGUNITLOAD"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Est. Peak Output" & suffixText
            column.Name = "ID_PEAKOUTPUT"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Supplemental Load" & suffixText
            column.Name = "ID_SUPPLEMENTAL"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Infiltration" & suffixText
            column.Name = "ID_INFILTRATION"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Floor Loss"
            column.Name = "ID_FLOORLOSS"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Ceiling Loss"
            column.Name = "ID_CEILINGLOSS"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Wall Loss"
            column.Name = "ID_WALLLOSSES"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Window Loss"
            column.Name = "ID_WINDOWLOSSES"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Door Loss"
            column.Name = "ID_DOORLOSSES"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Skylight Loss"
            column.Name = "ID_SKYLIGHTLOSSES"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Surface Temp." & suffixText
            column.Name = "ID_SURFACETEMP"
            column.Frozen = False
            .Columns.Add(column)

            column = New DataGridViewTextBoxColumn
            column.HeaderText = "Min. Temp. Required" & suffixText
            column.Name = "ID_TEMPREQUIRED"
            column.Frozen = False
            .Columns.Add(column)

            ' No column sorts, so the layout of each floorplan followed by its rooms cannot be
            ' reordered; a left click on a header selects that column's cells instead.
            For index As Integer = 0 To .Columns.Count - 1
                .Columns.Item(index).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            .Visible = True

            'NOTE: Cannot set columns visible until all grid columns have been defined.
            If App.AW.CurrentDocument.HasCooling Then
                ' The cooling load columns show only for documents with cooling.
                .Columns.Item("ID_COOLINGLOAD").Visible = True
                .Columns.Item("ID_COOLINGUNITLOAD").Visible = True
            Else
                .Columns.Item("ID_COOLINGLOAD").Visible = False
                .Columns.Item("ID_COOLINGUNITLOAD").Visible = False
            End If

            'fixes WD 2604 if heatcad then uneeded columns are not displayed. 
            If LoopCADAddOnBase.Instance.Edition = LoopCADEditions.HeatCAD Then
                ' Only these five radiant columns are hidden in this edition; construction,
                ' fastener, tube type and spacing stay visible.
                .Columns.Item("ID_HEATEDAREA").Visible = False
                .Columns.Item("ID_CIRCUITLENGTH").Visible = False
                .Columns.Item("ID_PEAKOUTPUT").Visible = False
                .Columns.Item("ID_SURFACETEMP").Visible = False
                .Columns.Item("ID_TEMPREQUIRED").Visible = False
            End If

            'ManualHeatLoss Project, don't display the losses by family.
            If App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                ' These columns are only hidden: PopulateGrid still fills them for manual heat
                ' loss projects.
                .Columns.Item("ID_SKYLIGHTLOSSES").Visible = False
                .Columns.Item("ID_DOORLOSSES").Visible = False
                .Columns.Item("ID_WINDOWLOSSES").Visible = False
                .Columns.Item("ID_WALLLOSSES").Visible = False
                .Columns.Item("ID_CEILINGLOSS").Visible = False
                .Columns.Item("ID_FLOORLOSS").Visible = False
                .Columns.Item("ID_INFILTRATION").Visible = False
                .Columns.Item("ID_ADDITIONALLOSSES").Visible = False
            End If
        End With

    End Sub

    ''' <summary>
    ''' Runs whenever a cell is formatted for display and sets both its colour and its read-only
    ''' flag, so which cells can be edited is decided here by row type rather than in SetupGrid. On
    ''' room rows, Name and Additional Loss can be edited, unit and total heat loss can be edited
    ''' only in manual heat loss projects, and every other cell is made read-only. On floorplan rows
    ''' only the name can be edited.
    ''' </summary>
    Private Sub DataGridViewX_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles DataGridViewX.CellFormatting
        Dim editableColor As Color = System.Drawing.Color.FromArgb(255, 255, 204)
        Dim notReadableColor As Color = System.Drawing.Color.FromArgb(219, 238, 243)
        Dim row As DataGridViewRow
        Dim column As DataGridViewColumn
        Dim cell As DataGridViewCell

        ' Header cells report index -1 and are skipped.
        If e.RowIndex >= 0 And e.ColumnIndex >= 0 Then
            'only execute this code if not a header row
            row = DataGridViewX.Rows.Item(e.RowIndex)
            column = DataGridViewX.Columns.Item(e.ColumnIndex)
            cell = DataGridViewX.Rows.Item(e.RowIndex).Cells(e.ColumnIndex)


            If TypeOf row.Tag Is Room Then
                Dim room As Room = DirectCast(row.Tag, Room)
                Select Case DataGridViewX.Columns(e.ColumnIndex).Name
                    Case "ID_NAME"
                        row.Cells(column.Name).ReadOnly = False
                        e.CellStyle.BackColor = editableColor
                        ' The left padding of 20 indents room names under their floorplan row.
                        e.CellStyle.Padding = New Padding(20, 0, 0, 0)
                    Case "ID_ADDITIONALLOSSES"
                        row.Cells(column.Name).ReadOnly = False
                        e.CellStyle.BackColor = editableColor
                    Case "ID_UNITLOSS", "ID_HEATLOSS"
                        If App.AW.CurrentDocument.DesignSettings.IsManualHeatloss = True Then
                            row.Cells(column.Name).ReadOnly = False
                            e.CellStyle.BackColor = editableColor
                        Else
                            row.Cells(column.Name).ReadOnly = True
                        End If
                    ' Read-only room cells keep their default background; only floorplan rows get
                    ' notReadableColor, which makes the summary rows stand out.
                    Case Else
                        row.Cells(column.Name).ReadOnly = True
                End Select
            Else
                If column.Name = "ID_NAME" Then
                    cell.ReadOnly = False
                    e.CellStyle.BackColor = editableColor
                Else
                    ' Every floorplan cell except the name is read-only and takes
                    ' notReadableColor.
                    e.CellStyle.BackColor = notReadableColor
                    cell.ReadOnly = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps the focus in the cell until its text passes the check, which means
    ''' DataGridViewX_CellValidated only ever sees values that passed here. Room names are not
    ''' checked, and on floorplan rows no column is checked.
    ''' </summary>
    Private Sub DataGridViewX_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles DataGridViewX.CellValidating
        Dim row As DataGridViewRow
        Dim column As DataGridViewColumn
        Dim cell As DataGridViewCell
        If e.RowIndex >= 0 And e.ColumnIndex >= 0 Then
            'only execute this code if not a header row
            row = DataGridViewX.Rows.Item(e.RowIndex)
            column = DataGridViewX.Columns.Item(e.ColumnIndex)
            cell = DataGridViewX.Rows.Item(e.RowIndex).Cells(e.ColumnIndex)

            If TypeOf row.Tag Is Room Then
                Dim room As Room = DirectCast(row.Tag, Room)
                Select Case DataGridViewX.Columns(e.ColumnIndex).Name
                    Case "ID_NAME" 'name column

                    Case "ID_ZONE"

                        ' An empty zone is rejected; any other text is accepted without further
                        ' checks.
                        If e.FormattedValue <> String.Empty Then

                        Else
                            e.Cancel = True
                        End If
                    Case "ID_HEATLOSS"

                        ' Totals and losses are checked with the heat loss input template, and
                        ' per-area values with the unit load template further down.
                        If App.AW.MeasureInputTemplates.HeatLossTemplate.Validate(CStr(e.FormattedValue)) = False Then
                            e.Cancel = True
                        End If

                    Case "ID_ADDITIONALLOSSES"
                        If App.AW.MeasureInputTemplates.HeatLossTemplate.Validate(CStr(e.FormattedValue)) = False Then
                            e.Cancel = True
                        End If
                    Case "ID_UNITLOSS"
                        If App.AW.MeasureInputTemplates.UnitLoadTemplate.Validate(CStr(e.FormattedValue)) = False Then
                            e.Cancel = True
                        End If

                    Case "ID_COOLINGLOAD"
                        If App.AW.MeasureInputTemplates.HeatLossTemplate.Validate(CStr(e.FormattedValue)) = False Then
                            e.Cancel = True
                        End If
                    Case "ID_COOLINGUNITLOAD"
                        If App.AW.MeasureInputTemplates.UnitLoadTemplate.Validate(CStr(e.FormattedValue)) = False Then
                            e.Cancel = True
                        End If

                    Case "ID_SUPPLEMENTAL"
                        ' An empty supplemental cell is accepted, and CellValidated then leaves
                        ' the room unchanged; any other text must pass ValidateValue.
                        If Not String.IsNullOrEmpty(CStr(e.FormattedValue)) Then
                            If App.AW.MeasureInputTemplates.HeatLossTemplate.ValidateValue(e.FormattedValue) <> True Then
                                e.Cancel = True
                            End If
                        End If
                End Select
            Else

                ' Floorplan rows are cast here, but no column on them is checked.
                Dim floorplanDrawing As FloorplanDrawing = DirectCast(row.Tag, FloorplanDrawing)

                Select Case column.Name
                    Case "ID_NAME"

                End Select

            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs after a cell passes validation, which also happens when focus leaves a cell the user
    ''' did not change. Each case parses the cell and compares it with the model, and only if it
    ''' differs does it begin a named transaction, open the object for write, set the value and
    ''' commit. Because the grid is not repopulated afterwards, a case that changes a derived value
    ''' rewrites the dependent cell in the same row itself.
    ''' </summary>
    Private Sub DataGridViewX_CellValidated(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridViewX.CellValidated

        If e.RowIndex >= 0 And e.ColumnIndex >= 0 Then
            Dim row As DataGridViewRow = DataGridViewX.Rows.Item(e.RowIndex)
            Dim column As DataGridViewColumn = DataGridViewX.Columns.Item(e.ColumnIndex)
            Dim cell As DataGridViewCell = DataGridViewX.Rows.Item(e.RowIndex).Cells(e.ColumnIndex)
            If TypeOf row.Tag Is Room Then
                Dim room As Room = DirectCast(row.Tag, Room)
                Select Case DataGridViewX.Columns(e.ColumnIndex).Name
                    Case "ID_NAME" 'name column

                        ' Only a real rename opens a transaction, so simply moving through the
                        ' name cell adds no undo step.
                        If room.Name <> cell.Value Then
                            App.AW.BeginTransaction("Edit Room Name")
                            room.OpenForWrite()
                            room.Name = CStr(cell.Value)
                            App.AW.CommitTransaction()

                        End If


                    Case "ID_ADDITIONALLOSSES"
                        Dim value As Measure(Of UnitPower) = App.AW.MeasureInputTemplates.HeatLossTemplate.Parse(CStr(cell.Value))
                        ' ApproxEqualTo lets an unchanged or merely reformatted value end the
                        ' handler without opening a transaction.
                        If room.AdditionalLoss.ApproxEqualTo(value) Then
                            Exit Sub
                        End If
                        App.AW.BeginTransaction("Edit Additional Loss")
                        room.OpenForWrite()
                        room.AdditionalLoss = value
                        App.AW.CommitTransaction()

                    Case "ID_UNITLOSS"
                        Dim value As Measure(Of UnitPowerFlux) = App.AW.MeasureInputTemplates.UnitLoadTemplate.Parse(CStr(cell.Value))
                        If room.ManualUnitHeatLoss.ApproxEqualTo(value) Then Exit Sub

                        App.AW.BeginTransaction("Edit Unit Heat Loss")
                        room.OpenForWrite()
                        ' The decorator writes the parsed value straight to ManualUnitHeatLoss;
                        ' OpenForWrite inside the transaction must come first.
                        Dim dec As New RoomHeatLossDecorator(room)
                        dec.UnitHeatloss = value
                        App.AW.CommitTransaction()

                        ' The summary is read again after the commit so the total heat loss cell
                        ' shows the total that follows from the new unit value.
                        Dim hD As New HeatlossSummaryView(room.GetHeatlossSummary)
                        row.Cells("ID_HEATLOSS").Value = hD.TotalHeatloss

                    Case "ID_HEATLOSS"
                        Dim value As Measure(Of UnitPower) = App.AW.MeasureInputTemplates.HeatLossTemplate.Parse(CStr(cell.Value))
                        ' The comparison uses the total computed by the summary, because no total
                        ' is stored on the room.
                        If room.GetHeatlossSummary.TotalHeatloss.ApproxEqualTo(value) Then Exit Sub

                        App.AW.BeginTransaction("Edit Total Heat Loss")
                        room.OpenForWrite()
                        Dim dec As New RoomHeatLossDecorator(room)
                        ' The total is stored as a per-area value: for example, 2000 over an
                        ' interior area of 40 stores 50 in ManualUnitHeatLoss.
                        dec.TotalHeatloss = value
                        App.AW.CommitTransaction()

                        Dim hD As New HeatlossSummaryView(room.GetHeatlossSummary)
                        ' The unit loss cell is refreshed from the new summary so both loss cells
                        ' in the row agree.
                        row.Cells("ID_UNITLOSS").Value = hD.UnitLoss

                    Case "ID_COOLINGLOAD"
                        Dim value As Measure(Of UnitPower) = App.AW.MeasureInputTemplates.HeatLossTemplate.Parse(CStr(cell.Value))
                        If room.ManualCoolingLossTotal.ApproxEqualTo(value) Then
                            Exit Sub
                        End If

                        App.AW.BeginTransaction("Edit Total Cooling Load")
                        room.OpenForWrite()
                        ' The cooling decorator turns the total into ManualUnitCoolingLoss by
                        ' dividing by the interior area.
                        Dim dec As New RoomCoolingLoadDecorator(room)


                        dec.TotalCoolingLoad = value
                        App.AW.CommitTransaction()

                        ' The unit cooling cell is rewritten from the room's stored value right
                        ' after the total is changed.
                        row.Cells("ID_COOLINGUNITLOAD").Value = room.ManualUnitCoolingLoss
                    Case "ID_COOLINGUNITLOAD"
                        Dim value As Measure(Of UnitPowerFlux) = App.AW.MeasureInputTemplates.UnitLoadTemplate.Parse(CStr(cell.Value))
                        If room.ManualUnitCoolingLoss.ApproxEqualTo(value) Then
                            Exit Sub
                        End If

                        App.AW.BeginTransaction("Edit Unit Cooling Load")
                        room.OpenForWrite()
                        Dim dec As New RoomCoolingLoadDecorator(room)
                        dec.UnitCoolingLoad = value
                        App.AW.CommitTransaction()

                        ' The total cooling cell is rewritten from the room after the per-area
                        ' value changes.
                        row.Cells("ID_COOLINGLOAD").Value = room.ManualCoolingLossTotal

                    Case "ID_SUPPLEMENTAL"
                        ' An empty cell leaves the supplemental heat unchanged.
                        If Not String.IsNullOrEmpty(CStr(cell.Value)) Then
                            Dim value As Measure(Of UnitPower) = App.AW.MeasureInputTemplates.HeatLossTemplate.Parse(CStr(cell.Value))
                            If room.SupplementalHeat.ApproxEqualTo(value) = False Then
                                App.AW.BeginTransaction("Edit Supplemental Heat")
                                room.OpenForWrite()

                                'CAD-312 put supplemental cooling handling in Room.UserSupplementalHeat 
                                room.UserSupplementalHeat = App.AW.MeasureInputTemplates.HeatLossTemplate.Parse(CStr(cell.Value))
                                App.AW.CommitTransaction()
                            End If
                        End If
                End Select
            Else
                ' On floorplan rows only the name is written back, through the same compare,
                ' transaction and commit steps used for room names.
                Dim floorplanDrawing As FloorplanDrawing = DirectCast(row.Tag, FloorplanDrawing)
                Select Case column.Name

                    'Code to operate on a FloorplanDrawing
                    Case "ID_NAME"
                        If floorplanDrawing.Name <> cell.Value Then
                            App.AW.BeginTransaction("Edit Floorplan Name")
                            floorplanDrawing.OpenForWrite()
                            floorplanDrawing.Name = CStr(cell.Value)
                            App.AW.CommitTransaction()
                        End If
                End Select

            End If

        End If

    End Sub

    ''' <summary>
    ''' A fixed key the host uses for this step.
    ''' </summary>
    Private ReadOnly Property ID() As String Implements IViewInterface.ID
        Get
            Return "BUILDINGGRID"
        End Get
    End Property

    ''' <summary>
    ''' True only when a document is open that is of radiant type, is not a snow melt project and is
    ''' not drawing-only. AndAlso makes the three document checks run only when a document exists;
    ''' inside, And evaluates all three.
    ''' </summary>
    Private ReadOnly Property IsVisible() As Boolean Implements IViewInterface.IsVisible
        Get
            Return (App.AW.CurrentDocument IsNot Nothing) AndAlso
                ((Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject) _
                And (Not App.AW.CurrentDocument.DesignSettings.DrawingOnly) _
                And (App.AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.Radiant))
        End Get
    End Property


    ''' <summary>
    ''' The help page path is appended to the application's root help topic.
    ''' </summary>
    Private ReadOnly Property HelpTopicID() As String Implements IViewInterface.HelpTopicID
        Get
            Return App.AW.RootHelpTopic & "/CAD_and_Data_Views.htm"
        End Get
    End Property

    ''' <summary>
    ''' The step is always enabled; whether it shows depends only on IsVisible.
    ''' </summary>
    Private ReadOnly Property IsEnabled() As Boolean Implements IViewInterface.IsEnabled
        Get
            Return True
        End Get
    End Property

#Region "Copy Cells to Clipboard from right mouse click"
    ''' <summary>
    ''' Builds the two copy buttons and shows them as a popup at the given screen point. An
    ''' exception while building them is swallowed, and the popup is shown only if at least one
    ''' button was added; errors from ShowPopup are swallowed too.
    ''' </summary>
    Private Sub DisplayContextMenu(ByVal point As Drawing.Point)
        Dim buttonList As New List(Of BaseItem)

        Try
            Dim buttonItem1 As New ButtonItem("CopySelectedCells", "Copy Selected To Clipboard")
            buttonItem1.BeginGroup = True
            buttonItem1.Icon = My.Resources.copy
            AddHandler buttonItem1.Click, AddressOf CopySelectedToClipboard
            buttonList.Add(buttonItem1)

            Dim buttonItem2 As New ButtonItem("CopyAllCells", "Copy All To Clipboard")
            buttonItem2.BeginGroup = False
            buttonItem2.Icon = My.Resources.copy
            AddHandler buttonItem2.Click, AddressOf CopyAllToClipboard
            buttonList.Add(buttonItem2)
        Catch

        End Try


        Try
            If (buttonList.Count > 0) Then
                App.AW.ShowPopup(buttonList, point)
            End If
        Catch

        End Try


    End Sub
    ''' <summary>
    ''' Forces header text on, selects the whole grid and copies it, so the full grid stays selected
    ''' afterwards.
    ''' </summary>
    Private Sub CopyAllToClipboard()
        Me.DataGridViewX.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.DataGridViewX.ClearSelection()
        Me.DataGridViewX.SelectAll()
        If Me.DataGridViewX.GetClipboardContent IsNot Nothing Then
            My.Computer.Clipboard.SetDataObject(Me.DataGridViewX.GetClipboardContent)
        End If

    End Sub
    ''' <summary>
    ''' Copies the current selection in whatever clipboard mode the right-click handlers set,
    ''' without headers for a single cell, and then resets header mode for the next copy. An empty
    ''' selection produces a prompt instead.
    ''' </summary>
    Private Sub CopySelectedToClipboard()

        If Me.DataGridViewX.GetClipboardContent IsNot Nothing Then
            My.Computer.Clipboard.SetDataObject(Me.DataGridViewX.GetClipboardContent)
        Else
            MsgBox("Please select data to copy.")
        End If
        Me.DataGridViewX.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
    End Sub
    ''' <summary>
    ''' Handles right-clicks on data cells only; a hit test on headers or empty space gives index -1
    ''' and is ignored here, and header clicks are handled in ColumnHeaderMouseClick.
    ''' </summary>
    Private Sub DataGridViewX_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridViewX.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim iRow As Integer = Me.DataGridViewX.HitTest(e.Location.X, e.Location.Y).RowIndex
            Dim jColumn As Integer = Me.DataGridViewX.HitTest(e.Location.X, e.Location.Y).ColumnIndex

            If iRow >= 0 And jColumn >= 0 Then
                ' With exactly one cell selected, the copy leaves out header text and the clicked
                ' cell becomes the current cell, so a single-cell copy gives just that value.
                If Me.DataGridViewX.SelectedCells.Count = 1 Then
                    Me.DataGridViewX.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
                    Me.DataGridViewX.CurrentCell = Me.DataGridViewX.Rows(iRow).Cells(jColumn)
                End If
                ' The click point is moved up and left by one pixel and converted to screen
                ' coordinates, the form DisplayContextMenu passes to the popup.
                Dim pt As Drawing.Point = Me.DataGridViewX.PointToScreen(New Drawing.Point(e.Location.X - 1, e.Location.Y - 1))
                DisplayContextMenu(pt)
            End If
        End If

    End Sub

    ''' <summary>
    ''' A left click selects every cell in that column, and holding Ctrl keeps the previous
    ''' selection so several columns can be gathered before copying. A right click opens the copy
    ''' menu at the cursor, which is already in screen coordinates. Any exception in this handler is
    ''' swallowed.
    ''' </summary>
    Private Sub DataGridViewX_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridViewX.ColumnHeaderMouseClick
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                'reset the state of the transfer so the cells can be selected and copied
                If clipTransfer1 = False Then
                    Me.DataGridViewX.ClearSelection()
                End If
                For Each row As DataGridViewRow In Me.DataGridViewX.Rows
                    row.Cells(e.ColumnIndex).Selected = True
                Next
                Exit Sub
            End If

            If e.Button = Windows.Forms.MouseButtons.Right Then
                If Me.DataGridViewX.SelectedCells.Count = 1 Then
                    Me.DataGridViewX.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
                End If
                Dim pt As Point = System.Windows.Forms.Cursor.Position
                DisplayContextMenu(pt)
            End If

        Catch

        End Try


    End Sub

    ''' <summary>
    ''' True while Ctrl is held down. Only the grid's KeyDown and KeyUp events change it, so it
    ''' tracks the key only while the grid has keyboard focus.
    ''' </summary>
    Dim clipTransfer1 As Boolean = False

    Private Sub DataGridViewX_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridViewX.MouseDown

    End Sub

    ''' <summary>
    ''' Pressing Ctrl sets the flag that lets header clicks add columns to the selection.
    ''' </summary>
    Private Sub DataGridViewX_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DataGridViewX.KeyDown
        If e.KeyCode = Keys.ControlKey Then
            clipTransfer1 = True
        End If
    End Sub
    ''' <summary>
    ''' Releasing Ctrl clears the flag, so the next header click replaces the selection.
    ''' </summary>
    Private Sub DataGridViewX_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DataGridViewX.KeyUp
        If e.KeyCode = Keys.ControlKey Then
            clipTransfer1 = False
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Lets a room's heat loss be set either as a total or per area, while storing only
    ''' ManualUnitHeatLoss. The caller must have opened the room for write inside a transaction, as
    ''' DataGridViewX_CellValidated does.
    ''' </summary>
    Private Class RoomHeatLossDecorator

        Private room As Room

        Public Sub New(ByVal room As Room)

            Me.room = room

        End Sub

        ''' <summary>
        ''' The getter returns the total computed by the room's summary; the setter stores the total
        ''' divided by interior area, for example 1800 over 30 stores 60.
        ''' </summary>
        Public Property TotalHeatloss() As Measure(Of UnitPower)
            Get
                Return room.GetHeatlossSummary.TotalHeatloss
            End Get
            Set(ByVal value As Measure(Of UnitPower))
                room.ManualUnitHeatLoss = value / room.GetHeatlossSummary.InteriorArea
            End Set
        End Property

        ''' <summary>
        ''' Reads and writes ManualUnitHeatLoss directly, with no conversion.
        ''' </summary>
        Public Property UnitHeatloss() As Measure(Of UnitPowerFlux)
            Get
                Return room.ManualUnitHeatLoss
            End Get
            Set(ByVal value As Measure(Of UnitPowerFlux))
                room.ManualUnitHeatLoss = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Cooling counterpart of RoomHeatLossDecorator: writes go to ManualUnitCoolingLoss, and the
    ''' room must already be open for write.
    ''' </summary>
    Private Class RoomCoolingLoadDecorator

        Private room As Room

        Public Sub New(ByVal room As Room)

            Me.room = room

        End Sub

        ''' <summary>
        ''' The getter reads ManualCoolingLossTotal; the setter divides by interior area, for
        ''' example 1500 over 30 stores 50 as ManualUnitCoolingLoss.
        ''' </summary>
        Public Property TotalCoolingLoad() As Measure(Of UnitPower)
            Get
                Return room.ManualCoolingLossTotal
            End Get
            Set(ByVal value As Measure(Of UnitPower))
                room.ManualUnitCoolingLoss = value / room.GetHeatlossSummary.InteriorArea
            End Set
        End Property

        ''' <summary>
        ''' Reads and writes ManualUnitCoolingLoss directly, with no conversion.
        ''' </summary>
        Public Property UnitCoolingLoad() As Measure(Of UnitPowerFlux)
            Get
                Return room.ManualUnitCoolingLoss
            End Get
            Set(ByVal value As Measure(Of UnitPowerFlux))
                room.ManualUnitCoolingLoss = value
            End Set
        End Property
    End Class

End Class
