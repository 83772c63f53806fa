' Presents a radiant document's design areas as an editable spreadsheet and acts as one step of
' the host's view sequence through IViewInterface. ShowStep rebuilds the grid columns when the
' grid has none, or when the unit system, heat loss method ID or drawing-only setting differs from
' the values captured at the last build. It then calls RefreshView, which binds a fresh
' QuickDesignAreaCollectionCombined and recalculates. Cell value changes, the delete and reset
' actions and the dialogs opened from buttons change an area's source object and then call
' UpdateCalcs(True), which marks the document and its quotation dirty, recalculates and rewrites
' the totals label. Combo columns fill their lists on demand from the row being edited, while
' CellFormatting and BeforeCellPaint set per-row colors and per-cell read-only flags on each pass.
Imports Belderio.CAD.Application.TypeConversion
Imports Belderio.UI
Imports Belderio.UI.DataGridViewColumns
Imports Belderio.Units
Imports Belderio.Radiant
Imports Belderio.Library
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.CAD.Application
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar

Public Class RadiantSpreadsheetView
  Implements IViewInterface

  ''' <summary>
  ''' Recalculates the radiant design of the current document and rewrites the totals label. It
  ''' exits without doing anything when there is no document or the document is not a radiant one.
  ''' The edit handlers in this class pass True, so each edit flags the document and its quotation
  ''' as changed. RefreshView passes False, so showing or refreshing the view recalculates without
  ''' touching the dirty flags.
  ''' </summary>
  Public Sub UpdateCalcs(ByVal resetMaterials As Boolean)
    If App.AW.CurrentDocument Is Nothing Then Exit Sub
    If App.AW.CurrentDocument.DocumentType <> CAD.Document.DocumentType.RadiantDocument Then Return
    Dim c As New QuickDesignRadiantCalcs
    If resetMaterials Then
      ' The dirty flags are set before the recalculation, so they are already raised even if
      ' UpdateRadiantCalcs throws.
      App.AW.CurrentDocument.IsDirty = True
      App.ApplicationWorkspace.CurrentDocument.Quotation.IsDirty = True
    End If
    ' The calculation writes its results into the document's panels. BuildProjectSummaryText and
    ' the read-only grid columns then read those results back.
    c.UpdateRadiantCalcs(App.AW.CurrentDocument)
    ProjectSummaryLabel.Text = BuildProjectSummaryText()
    ' Repaints the control so cells bound to calculated properties pick up the new values.
    Me.Refresh()
  End Sub
  ''' <summary>
  ''' Sums come from all panels of the current document. Each total is turned into text with its own
  ''' measure template, so the units follow the document's settings. The load uses the application's
  ''' display template, while tubing length and flow use the add-on's input templates. The result
  ''' has the form "Totals -      Load:&lt;value&gt;      Tubing:&lt;value&gt;
  ''' Flow:&lt;value&gt;", where each value carries its unit text.
  ''' </summary>
  Private Function BuildProjectSummaryText() As String
    Dim panels = QuickDesignRadiantCalcs.GetAllPanels(App.AW.CurrentDocument)
    Dim s As String = "Totals -"
    s &= "      Load:" & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(panels.TotalRadiantLoad)
    s &= "      Tubing:" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(panels.TotalTubingLength)
    s &= "      Flow:" & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueUnitsText(panels.TotalFlow)
    Return s
  End Function


#Region " IViewInterface "
  ''' <summary>
  ''' The host embeds this user control itself as the step's visible content.
  ''' </summary>
  Private ReadOnly Property Control() As System.Windows.Forms.Control Implements CAD.Application.IViewInterface.Control
    Get
      Return Me
    End Get
  End Property
  ''' <summary>
  ''' The host uses this relative path to open the help page for this step.
  ''' </summary>
  Private ReadOnly Property HelpTopicID As String Implements IViewInterface.HelpTopicID
    Get
      Return "/RadiantHeating/Spreadsheet_Design_Mode.htm"
    End Get
  End Property
  Public Sub HideStep() Implements CAD.Application.IViewInterface.HideStep
    Me.Hide()
  End Sub
  Private ReadOnly Property ID() As String Implements IViewInterface.ID
    Get
      Return "RadiantSpreadsheet"
    End Get
  End Property
  Private ReadOnly Property Image() As System.Drawing.Image Implements IViewInterface.Image
    Get
      Return ToolIcons.Table_32
    End Get
  End Property
  ''' <summary>
  ''' Uses the same test as IsVisible: the step is offered only for a radiant document that is not
  ''' marked as a snow melt project. With no current document the step is disabled.
  ''' </summary>
  Private ReadOnly Property IsEnabled() As Boolean Implements CAD.Application.IViewInterface.IsEnabled
    Get
      If App.AW.CurrentDocument IsNot Nothing Then
        If App.AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.RadiantDocument And Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then
          Return True
        End If
      End If
      Return False
    End Get
  End Property
  Private ReadOnly Property IsVisible() As Boolean Implements CAD.Application.IViewInterface.IsVisible
    Get
      If App.AW.CurrentDocument IsNot Nothing Then
        If App.AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.RadiantDocument And Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then
          Return True
        End If
      End If
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Runs when the host leaves this step and removes spreadsheet-mode zones that have no areas
  ''' assigned. Any exception from that cleanup is discarded, so leaving the step goes ahead
  ''' regardless.
  ''' </summary>
  Public Sub LeaveStep() Implements CAD.Application.IViewInterface.LeaveStep
    Try
      If App.AW.CurrentDocument IsNot Nothing Then App.AW.CurrentDocument.Zones.ClearEmptySSModeZones()
    Catch
    End Try
  End Sub
  ''' <summary>
  ''' A new collection is built from the current document on each call. This way, areas added or
  ''' removed elsewhere show up, and a previously bound collection is no longer referenced by the
  ''' grid. The recalculation that follows passes False, so refreshing alone does not mark the
  ''' document dirty.
  ''' </summary>
  Public Sub RefreshView() Implements IViewInterface.RefreshView
    m_Items = New QuickDesignAreaCollectionCombined(App.AW.CurrentDocument)
    Grid.DataSource = m_Items
    UpdateCalcs(False)
  End Sub

  ''' <summary>
  ''' Builds markup text for the footer label: a note on leader length followed by a units line.
  ''' Each angle-bracket placeholder such as &lt;AREAUNIT&gt; is replaced with the Symbol of the
  ''' matching measure template's unit. The line therefore always shows the units the grid columns
  ''' are currently using. It is Friend Shared so it can be called without an instance.
  ''' </summary>
  Friend Shared Function GetGridFooterText() As Object
    Dim text As String = "*<b>Leader Length</b> accounts for only one way piping.  To account for the supply and return sides of the leader, 2X this value will be added to the circuit lengths."
    text = text & "<br></br><br></br>"
    text = text & "UNITS:  <span padding='20,20,0,0'>Area - <b><AREAUNIT></b></span>     " & _
      "<span padding='20,20,0,0'>Temperature - <b><TEMPUNIT></b></span>    " & _
      "<span padding='20,20,0,0'>Load - <b><LOADUNIT></b></span>     " & _
      "<span padding='20,20,0,0'>Flow Rate - <b><FLOWUNIT></b></span>    " & _
      "<span padding='20,20,0,0'>Head Loss - <b><HEADLOSSUNIT></b></span>"
    text = text.Replace("<AREAUNIT>", App.AW.MeasureInputTemplates.RoomAreaInputTemplate.Unit.Symbol)
    text = text.Replace("<TEMPUNIT>", App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.Unit.Symbol)
    text = text.Replace("<LOADUNIT>", App.AW.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol)
    text = text.Replace("<FLOWUNIT>", LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Unit.Symbol)
    text = text.Replace("<HEADLOSSUNIT>", LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.Symbol)
    Return text
  End Function
  ''' <summary>
  ''' These three fields are snapshots taken in InitGridColumns. ShowStep compares them with the
  ''' document's current settings and rebuilds the columns when any of them differs. This is needed
  ''' because column templates, header unit symbols and which columns exist all depend on the
  ''' document's settings.
  ''' </summary>
  Private m_UnitSystem As UnitSystem
  Private m_HeatlossMethodID As String
  Private _drawingOnly As Boolean
  ''' <summary>
  ''' Clears the grid and recreates every column from the document's current settings.
  ''' AutoGenerateColumns is turned off so only the columns defined here appear. Each column binds
  ''' to a RadiantAreaView property through DataPropertyName, and the order of the Add calls is the
  ''' left-to-right display order. The WithEvents column fields are assigned new instances here, so
  ''' their Handles clauses attach to the new columns.
  ''' </summary>
  Private Sub InitGridColumns()

    ' The summary stays empty until the next UpdateCalcs fills it.
    ProjectSummaryLabel.Text = ""
    FooterLabel.Text = GetGridFooterText()

    Dim centerAlignmentStyle As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleCenter
    ' Snapshots used by ShowStep to detect a settings change that requires rebuilding the columns.
    m_UnitSystem = App.AW.CurrentDocument.DesignUnits.UnitSystem
    m_HeatlossMethodID = App.AW.CurrentDocument.DesignSettings.HeatlossMethodID
    _drawingOnly = App.AW.CurrentDocument.DesignSettings.DrawingOnly
    Grid.Columns.Clear()
    Grid.AutoGenerateColumns = False

    ' Name and Floorplan are the only frozen columns, so they stay in view while scrolling
    ' sideways. ShowStep scrolls to index 2, the first column after them.
    Dim nameCol As New System.Windows.Forms.DataGridViewTextBoxColumn
    With nameCol
      .HeaderText = "Name"
      .DataPropertyName = "Name"
      .Width = 120
      .Visible = True
      .Frozen = True
    End With
    Grid.Columns.Add(nameCol)

    ' DropDownList limits the cell to names returned by m_FloorPlanColumn_GetComboItems, so no
    ' free text can be typed in.
    m_FloorPlanColumn = New DataGridViewCustomComboColumn
    With m_FloorPlanColumn
      .HeaderText = "Floorplan"
      .DataPropertyName = "FloorplanName"
      .Width = 100
      .Visible = True
      .Frozen = True
      .ComboStyle = ComboBoxStyle.DropDownList
    End With
    Grid.Columns.Add(m_FloorPlanColumn)

    ' The Name values set on some columns let other code and lookups find a column by name rather
    ' than by its position, which changes with the settings.
    Dim areaCol As New MeasureDataViewColumn(App.AW.MeasureInputTemplates.RoomAreaInputTemplate)
    With areaCol
      .HeaderText = "Area"
      .Name = "Area"
      .DataPropertyName = "Area"
      .Visible = True
      .Width = 60
      .DefaultCellStyle.Alignment = centerAlignmentStyle
      .HeaderCell.Style.Alignment = centerAlignmentStyle
    End With
    Grid.Columns.Add(areaCol)
    ' Attaches RoomMenuButton as the grid's context menu. Grid_CellMouseDown selects the
    ' right-clicked row first, so the menu acts on that row.
    GridMenuBar.SetContextMenuEx(Me.Grid, RoomMenuButton)

    'Add a Temp Area column
    Dim areaColT As New MeasureDataViewColumn(App.AW.MeasureInputTemplates.RoomAreaInputTemplate)
    With areaColT
      .HeaderText = "Heated Area"
      .Name = "HeatedArea"
      .DataPropertyName = "HeatedArea"
      .Visible = True
      .Width = 60
      .DefaultCellStyle.Alignment = centerAlignmentStyle
      .HeaderCell.Style.Alignment = centerAlignmentStyle
    End With
    Grid.Columns.Add(areaColT)

    ' Wall length is hidden only when heat loss is manual and automatic back loss is off. With
    ' calculated heat loss, or with auto back loss enabled, the column is shown.
    If App.AW.CurrentDocument.DesignSettings.IsManualHeatloss = False Or App.AW.CurrentDocument.DesignSettings.IsAutoBacklossEnabled = True Then
      Dim exposedLengthCol As New MeasureDataViewColumn(App.AW.MeasureInputTemplates.ExposedWallLengthInputTemplate)
      With exposedLengthCol
        .HeaderText = "Wall Length"
        .DataPropertyName = "ExposedWallLength"
        .Visible = True
        .Width = 60
      End With
      Grid.Columns.Add(exposedLengthCol)
    End If

    ' Window and door areas are entered only when heat loss is calculated. Their template allows
    ' zero, and the header carries the unit symbol because these two columns do not set a centered
    ' style like the others.
    If App.AW.CurrentDocument.DesignSettings.IsManualHeatloss = False Then
      Dim windowAreaCol As New MeasureDataViewColumn(App.AW.MeasureInputTemplates.AreaInputTemplateAllowZero)
      With windowAreaCol
        .HeaderText = "Window Area" & "-" & App.AW.MeasureInputTemplates.AreaInputTemplateAllowZero.Unit.Symbol
        .DataPropertyName = "WindowArea"
        .Visible = True
        .Width = 60
      End With
      Grid.Columns.Add(windowAreaCol)

      Dim doorAreaCol As New MeasureDataViewColumn(App.AW.MeasureInputTemplates.AreaInputTemplateAllowZero)
      With doorAreaCol
        .HeaderText = "Door Area" & "-" & App.AW.MeasureInputTemplates.AreaInputTemplateAllowZero.Unit.Symbol
        .DataPropertyName = "DoorArea"
        .Visible = True
        .Width = 60
      End With
      Grid.Columns.Add(doorAreaCol)
    End If
    ' The column is created in every case but added only when the design is not drawing-only.
    Dim unitLoadCol As New MeasureDataViewColumn(App.AW.MeasureInputTemplates.UnitLoadTemplate)
    With unitLoadCol
      .HeaderText = "Load " & App.AW.MeasureInputTemplates.UnitLoadTemplate.Unit.Symbol
      .Name = "UnitLoad"
      .DataPropertyName = "HeatLossUnit"
      .Visible = True
      .Width = 70
      .DefaultCellStyle.Alignment = centerAlignmentStyle
      .HeaderCell.Style.Alignment = centerAlignmentStyle
    End With
    If App.AW.CurrentDocument.DesignSettings.DrawingOnly = False Then
      Grid.Columns.Add(unitLoadCol)
    End If

    ' The heat loss text cell has a button on every row, because DisplayControlForCurrentCellOnly
    ' is False. Clicking it raises ButtonCustomClick, which HeatlossDetails_ButtonClicked handles
    ' by opening the area form.
    m_HeatLossColumn2 = New DataGridViewTextBoxDropDownColumn
    With m_HeatLossColumn2
      .HeaderText = "Heat Loss"
      .DataPropertyName = "HeatLossText"
      .Visible = True
      .ReadOnly = False
      .ButtonCustom.Enabled = True
      .Width = 75
      .ButtonCustom.Visible = True
      .DefaultCellStyle.Alignment = centerAlignmentStyle
      .HeaderCell.Style.Alignment = centerAlignmentStyle
      .DisplayControlForCurrentCellOnly = False
    End With
    If App.AW.CurrentDocument.DesignSettings.DrawingOnly = False Then
      Grid.Columns.Add(m_HeatLossColumn2)
    End If

    ' The back loss percentage is limited to 0 through 90 and steps by 5 with the spinner. The
    ' "#0.0" format shows one decimal, so 5 displays as "5.0" and 12.5 as "12.5". Whether a given
    ' row can edit it is set per cell by CellFormatting and BeforeCellPaint.
    m_BackLossPercentCol = New DataGridViewDoubleInputColumn()
    With m_BackLossPercentCol
      .HeaderText = "Back Loss" & vbCrLf & "(%)"
      .DataPropertyName = "BacklossPercent"
      .Visible = True
      .MinValue = 0
      .MaxValue = 90
      .ShowUpDown = True
      .DisplayFormat = "#0.0"
      .Increment = 5
      .Width = 60
      .DefaultCellStyle.Alignment = centerAlignmentStyle
      .HeaderCell.Style.Alignment = centerAlignmentStyle
      .ReadOnly = False
    End With
    Dim backlossCol As New MeasureDataViewColumn(App.AW.MeasureInputTemplates.HeatLossTemplate)
    With backlossCol
      .HeaderText = "Back Loss"
      .Name = "BackLoss"
      .DataPropertyName = "BackLoss"
      .Visible = True
      .Width = 70
      .DefaultCellStyle.Alignment = centerAlignmentStyle
      .HeaderCell.Style.Alignment = centerAlignmentStyle
    End With
    ' Both back loss columns are omitted in drawing-only designs. With manual heat loss the
    ' editable percentage comes first, followed by the back loss load; with calculated heat loss
    ' the load comes first.
    If App.AW.CurrentDocument.DesignSettings.DrawingOnly = False Then
      If App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
        Grid.Columns.Add(m_BackLossPercentCol)
        Grid.Columns.Add(backlossCol)
      Else
        Grid.Columns.Add(backlossCol)
        Grid.Columns.Add(m_BackLossPercentCol)
      End If
    End If

    ' DropDown style lets the user type a zone number that is not in the list. A value that cannot
    ' be stored ends up in Grid_DataError, which shows the "Zone" message for this header.
    m_ZoneCol = New DataGridViewCustomComboColumn
    With m_ZoneCol
      .HeaderText = "Zone"
      .DataPropertyName = "Zone"
      .Visible = True
      .Width = 60
      .DefaultCellStyle.Alignment = centerAlignmentStyle
      .ComboStyle = ComboBoxStyle.DropDown
    End With
    Grid.Columns.Add(m_ZoneCol)

    ' DropDown style allows a new manifold ID to be typed in. The list offers every ID already
    ' used by any area in the document.
    m_ManifoldGroupCol = New DataGridViewCustomComboColumn
    With m_ManifoldGroupCol
      .HeaderText = "Manifold" & vbCrLf & "Location"
      .DataPropertyName = "ManifoldID"
      .Visible = True
      .ReadOnly = False
      .ComboStyle = ComboBoxStyle.DropDown
      .Width = 70
    End With
    Grid.Columns.Add(m_ManifoldGroupCol)

    Dim coveringCol As New MeasureDataViewColumn(App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)
    With coveringCol
      .HeaderText = "Covering R-Value"
      .Name = "Covering"
      .DataPropertyName = "FloorCovering"
      .Visible = True
      .Width = 70
      .DefaultCellStyle.Alignment = centerAlignmentStyle
      .HeaderCell.Style.Alignment = centerAlignmentStyle
    End With
    Grid.Columns.Add(coveringCol)

    ' The button appears only in the current cell, because DisplayControlForCurrentCellOnly is
    ' True. StructureMenuButton_Click relies on this, since it works on Grid.CurrentRow and writes
    ' to Grid.EditingControl.
    m_PanelTypeColumn = New DataGridViewReadonlyTextWithButtonColumn
    With m_PanelTypeColumn
      .HeaderText = "Panel Type"
      .DataPropertyName = "PanelTypeText"
      .Visible = True
      .ReadOnly = False
      .ButtonCustom.Enabled = True
      .Width = 150
      .ButtonCustom.Visible = True
      .DisplayControlForCurrentCellOnly = True
    End With
    Grid.Columns.Add(m_PanelTypeColumn)

    ' DropDownList limits the choice to tube types offered by m_TubeTypeColumn_GetComboItems for
    ' the row's attachment method.
    m_TubeTypeColumn = New DataGridViewCustomComboColumn
    With m_TubeTypeColumn
      .HeaderText = "Tube Type"
      .DataPropertyName = "TubeTypeText"
      .Visible = True
      .ComboStyle = ComboBoxStyle.DropDownList
      .Width = 130
    End With
    Grid.Columns.Add(m_TubeTypeColumn)

    ' The name "NumCircuits" is how RoomSpacingLabelX_Click reads this cell. Values are limited to
    ' 0 through 1000 in steps of 1.
    m_NumCircuitsCol = New DataGridViewIntegerInputColumn
    With m_NumCircuitsCol
      .Name = "NumCircuits"
      .HeaderText = "Num Circuits"
      .DataPropertyName = "NumCircuits"
      .Visible = True
      .ReadOnly = False
      .Width = 70
      .Increment = 1
      .MaxValue = 1000
      .MinValue = 0
      .ShowUpDown = True
      .DefaultCellStyle.Alignment = centerAlignmentStyle
      .HeaderCell.Style.Alignment = centerAlignmentStyle
    End With
    Grid.Columns.Add(m_NumCircuitsCol)

    ' This column exists only when the add-on enables the spreadsheet-mode circuit editor.
    ' UseColumnTextForButtonValue makes every row's button show "Edit ...", whatever value is
    ' bound.
    If LoopCADAddOnBase.Instance.IsSSModePanelCircuitEditorEnabled Then
      m_CircuitEditorCol = New DataGridViewButtonXColumn()
      With m_CircuitEditorCol
        .Name = "CircuitEditor"
        .HeaderText = "Circuit Editor"
        .Text = "Edit ..."
        .UseColumnTextForButtonValue = True
        .Visible = True
        .ReadOnly = False
        .Width = 70
        .HeaderCell.Style.Alignment = centerAlignmentStyle
      End With
      Grid.Columns.Add(m_CircuitEditorCol)
    End If

    ' The asterisk in the header refers to the leader-length note that GetGridFooterText puts in
    ' the footer.
    Dim leaderLengthContain As New DataGridViewTextBoxColumn
    With leaderLengthContain
      .HeaderText = "*Leader Length"
      .DataPropertyName = "LeaderLengthText"
      .Visible = True
      .Width = 70
      .DefaultCellStyle.Alignment = centerAlignmentStyle
      .HeaderCell.Style.Alignment = centerAlignmentStyle

    End With

    Grid.Columns.Add(leaderLengthContain)

    Dim lengthCol As New DataGridViewTextBoxColumn
    With lengthCol
      .HeaderText = "Length"
      .DataPropertyName = "CircuitLengthText"
      .Visible = True
      .ReadOnly = False
      .Width = 70
      .DefaultCellStyle.Alignment = centerAlignmentStyle
      .HeaderCell.Style.Alignment = centerAlignmentStyle
    End With
    Grid.Columns.Add(lengthCol)

    ' The name "Spacing" is used by RoomSpacingLabelX_Click to find this cell. The list depends on
    ' the row's attachment method and on the unit system.
    m_SpacingCol = New DataGridViewCustomComboColumn
    With m_SpacingCol
      .Name = "Spacing"
      .HeaderText = "Spacing"
      .DataPropertyName = "SpacingText"
      .Visible = True
      .Width = 70
      .ComboStyle = ComboBoxStyle.DropDown
      .DefaultCellStyle.Alignment = centerAlignmentStyle
      .HeaderCell.Style.Alignment = centerAlignmentStyle
    End With
    Grid.Columns.Add(m_SpacingCol)

    ' Calculated results are all read-only and appear only when the design is not drawing-only.
    ' Their values are refreshed by UpdateCalcs.
    If App.AW.CurrentDocument.DesignSettings.DrawingOnly = False Then
      Dim supplementalHeatCol As New MeasureDataViewColumn(App.AW.MeasureInputTemplates.HeatLossTemplate)
      With supplementalHeatCol
        .HeaderText = "Supplemental"
        .DataPropertyName = "SupplementalHeat"
        .Visible = True
        .ReadOnly = True
        .Width = 85
        .DefaultCellStyle.Alignment = centerAlignmentStyle
        .HeaderCell.Style.Alignment = centerAlignmentStyle
      End With
      Grid.Columns.Add(supplementalHeatCol)

      Dim colSurfTemp As New MeasureDataViewColumn(App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate)
      With colSurfTemp
        .HeaderText = "Surface Temp"
        .DataPropertyName = "SurfaceTemperature"
        .Visible = True
        .ReadOnly = True
        .Width = 70
        .DefaultCellStyle.Alignment = centerAlignmentStyle
        .HeaderCell.Style.Alignment = centerAlignmentStyle
      End With
      Grid.Columns.Add(colSurfTemp)

      Dim roomSupplyWaterTemp As New MeasureDataViewColumn(App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate)
      With roomSupplyWaterTemp
        .HeaderText = "Min Supply Temp"
        .DataPropertyName = "RequiredSupplyWaterTemp"
        .Visible = True
        .ReadOnly = True
        .Width = 80
        .DefaultCellStyle.Alignment = centerAlignmentStyle
        .HeaderCell.Style.Alignment = centerAlignmentStyle
      End With
      Grid.Columns.Add(roomSupplyWaterTemp)

      Dim colSupplyWaterTemp As New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
      With colSupplyWaterTemp
        .HeaderText = "Actual Supply"
        .DataPropertyName = "ActualSupplyTemp"
        .Visible = True
        .ReadOnly = True
        .Width = 70
        .DefaultCellStyle.Alignment = centerAlignmentStyle
        .HeaderCell.Style.Alignment = centerAlignmentStyle
      End With
      Grid.Columns.Add(colSupplyWaterTemp)

      Dim colDeltat As New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate)
      With colDeltat
        .HeaderText = "ΔT"
        .DataPropertyName = "ActualDeltaT"
        .Visible = True
        .ReadOnly = True
        .Width = 60
        .DefaultCellStyle.Alignment = centerAlignmentStyle
        .HeaderCell.Style.Alignment = centerAlignmentStyle
      End With
      Grid.Columns.Add(colDeltat)

      Dim panelUnitload As New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate)
      With panelUnitload
        .HeaderText = "Panel Unit Load"
        .DataPropertyName = "PanelUnitLoad"
        .Visible = True
        .ReadOnly = True
        .Width = 70
        .DefaultCellStyle.Alignment = centerAlignmentStyle
        .HeaderCell.Style.Alignment = centerAlignmentStyle
      End With
      Grid.Columns.Add(panelUnitload)

      Dim colFlow As New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate)
      With colFlow
        .HeaderText = "Total Flow"
        .DataPropertyName = "FlowRate"
        .Visible = True
        .ReadOnly = True
        .DefaultCellStyle.Alignment = centerAlignmentStyle
        .HeaderCell.Style.Alignment = centerAlignmentStyle
        .Width = 60
      End With
      Grid.Columns.Add(colFlow)

      Dim colPressureLoss As New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)
      With colPressureLoss
        ' The header text comes from a shared constant rather than a literal.
        .HeaderText = SpreadSheetFieldConstants.GridHeadLoss
        .DataPropertyName = "MaxHeadloss"
        .Visible = True
        .ReadOnly = True
        .DefaultCellStyle.Alignment = centerAlignmentStyle
        .HeaderCell.Style.Alignment = centerAlignmentStyle
        .Width = 60
      End With
      Grid.Columns.Add(colPressureLoss)
    End If

    ' Runs after every column is added and gives each read-only column the same fill that
    ' CellFormatting uses for locked back loss cells. Per-cell ReadOnly flags set later by the
    ' formatting handlers are not covered by this loop.
    For Each col As DataGridViewColumn In Grid.Columns
      If col.ReadOnly Then
        col.DefaultCellStyle.BackColor = Drawing.Color.FromArgb(255, 230, 230, 230)
      End If
    Next

  End Sub
  ''' <summary>
  ''' Called by the host when this step is shown. The properties link is hidden in drawing-only
  ''' designs, and the circuit assignment link follows the add-on's feature flag.
  ''' </summary>
  Public Sub ShowStep() Implements CAD.Application.IViewInterface.ShowStep
    Me.PropertiesLabel.Visible = Not App.AW.CurrentDocument.DesignSettings.DrawingOnly
    If LoopCADAddOnBase.Instance.IsSSModeManifoldAssignmentEditorEnabled Then
      CircuitAssignmentLabelX.Visible = True
    Else
      CircuitAssignmentLabelX.Visible = False
    End If

    ' For example, after the document's unit system is changed, m_UnitSystem no longer matches, so
    ' the columns are rebuilt with the new templates and header symbols. If none of the three
    ' settings changed and the grid already has columns, the existing columns and their widths are
    ' kept.
    If (Grid.Columns.Count = 0) Or _
    Not m_UnitSystem = App.AW.CurrentDocument.DesignUnits.UnitSystem Or _
    Not m_HeatlossMethodID = App.AW.CurrentDocument.DesignSettings.HeatlossMethodID Or _
    Not _drawingOnly = App.AW.CurrentDocument.DesignSettings.DrawingOnly Then
      InitGridColumns()
    End If
    ' Scrolls to the first column after the two frozen ones. Any exception from setting the scroll
    ' position is discarded so showing the step continues.
    Try
      Grid.FirstDisplayedScrollingColumnIndex = 2
    Catch
    End Try

    ' Binding happens after the columns exist, so the data is matched to the columns by
    ' DataPropertyName.
    RefreshView()
    Me.Visible = True
  End Sub
  Private ReadOnly Property Title() As String Implements IViewInterface.Title
    Get
      Return "Radiant Design"
    End Get
  End Property
  ''' <summary>
  ''' A new, empty palette collection is returned on each call, so this step adds no tool palettes.
  ''' </summary>
  Private ReadOnly Property ToolPalettes() As ToolPaletteCollection Implements IViewInterface.ToolPalettes
    Get
      Return New ToolPaletteCollection
    End Get
  End Property
  ''' <summary>
  ''' The host can always move on from this step.
  ''' </summary>
  Public Function ValidateStep() As Boolean Implements CAD.Application.IViewInterface.ValidateStep
    Return True
  End Function
#End Region

#Region " Grid "
  ''' <summary>
  ''' Any committed cell value change recalculates the whole document and marks it and its quotation
  ''' dirty.
  ''' </summary>
  Private Sub Grid_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellValueChanged
    UpdateCalcs(True)
  End Sub
  Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit

  End Sub
  ''' <summary>
  ''' Runs for every cell as it is formatted. It chooses the styling by the column's
  ''' DataPropertyName in upper case, so matching does not depend on header text or column position.
  ''' Any exception is discarded so formatting never fails out of a paint.
  ''' </summary>
  Private Sub Grid_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles Grid.CellFormatting
    Try
      If App.AW.CurrentDocument Is Nothing Then Exit Sub
      ' The new-row placeholder is drawn in a faint color in every column except the first.
      If Grid.Rows(e.RowIndex).IsNewRow AndAlso e.ColumnIndex > 0 Then e.CellStyle.ForeColor = Drawing.Color.LightGray

      Dim col As DataGridViewColumn = Grid.Columns(e.ColumnIndex)

      Dim row As DataGridViewRow = Grid.Rows(e.RowIndex)
      Dim rowData As RadiantAreaView = CType(row.DataBoundItem, RadiantAreaView)
      ' Rows with no bound area keep only the styling applied above.
      If rowData Is Nothing Then Exit Sub

      Dim colName As String = col.DataPropertyName.ToUpper
      Select Case colName
        ' Bold marks a room whose heat loss was entered by hand while the document otherwise
        ' calculates heat loss. The bold font is created once from the first such cell's font and
        ' reused through m_BoldFont.
        Case "HEATLOSSUNIT", "HEATLOSSTEXT"
          If rowData.SourceObject.IsManualHeatloss = True And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
            If m_BoldFont Is Nothing Then m_BoldFont = New System.Drawing.Font(e.CellStyle.Font, FontStyle.Bold)
            e.CellStyle.Font = m_BoldFont
          End If
        ' The back loss load gets the read-only fill unless the document uses manual heat loss. It
        ' turns red when the percentage is above 99; for example 99.5 is red, while exactly 99.0
        ' is not.
        Case "BACKLOSS"
          If Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
            e.CellStyle.BackColor = Drawing.Color.FromArgb(255, 230, 230, 230)
          End If
          If rowData.BackLossPercent > 99.0 Then
            e.CellStyle.ForeColor = Drawing.Color.Red
          End If
        ' In automatic back loss mode the percentage is computed, so the cell is locked and
        ' filled. Otherwise it is unlocked. BeforeCellPaint applies the same rule through the
        ' cell's own style.
        Case "BACKLOSSPERCENT"
          If rowData.SourceObject.BacklossMode = BackLossMode.Auto Then
            e.CellStyle.BackColor = Drawing.Color.FromArgb(255, 230, 230, 230)
            Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = True
          Else
            Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
          End If
        ' The length turns red when the longest circuit exceeds the panel's warning limit. For
        ' example, with a limit of 300 and a longest circuit of 320, the cell shows red. Rows
        ' whose circuits were custom edited also get a light gray background.
        Case "CIRCUITLENGTHTEXT"
          Dim currentTubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(rowData.SourceObject.FloorHeatingPanel.TubeTypeID)
          Dim projectCategory = App.AW.CurrentDocument.DesignSettings.ProjectCategory
          If rowData.MaxCircuitLength > rowData.SourceObject.FloorHeatingPanel.RadiantPanel.CircuitWarningLimit Then
            e.CellStyle.ForeColor = Drawing.Color.Red
          End If
          If rowData.FloorHeatingPanel.Circuits.IsCircuitsCustomized Then
            e.CellStyle.BackColor = Drawing.Color.LightGray
            Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
          Else
            Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
          End If

        ' These inputs get a light gray background on rows whose circuits were custom edited; in
        ' both branches the cells remain editable.
        Case "AREA", "SPACINGTEXT", "NUMCIRCUITS", "HEATEDAREA"
          If rowData.FloorHeatingPanel.Circuits.IsCircuitsCustomized Then
            e.CellStyle.BackColor = Drawing.Color.LightGray
            Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
          Else
            Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
          End If
        Case "WINDOWAREA"
        Case "EXPOSEDWALLLENGTH"
        Case "DOORAREA"
      End Select
    Catch
    End Try
  End Sub

  Private Sub Grid_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles Grid.CellMouseDoubleClick
  End Sub
  Private Sub Grid_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles Grid.CellMouseDown
    'Watch for right-clicks to select the row
    If e.Button = System.Windows.Forms.MouseButtons.Right Then
      ' Clearing first leaves exactly one row selected. RoomPropertiesButton_Click,
      ' PropertiesLabel_Click and ResetButton_Click act only when exactly one row is selected.
      If e.RowIndex >= 0 Then
        Grid.ClearSelection()
        Grid.Rows(e.RowIndex).Selected = True
      End If
    End If
  End Sub
  ''' <summary>
  ''' A left click on a header calls SortingResume on the bound collection, but only when that
  ''' collection reports that it can sort.
  ''' </summary>
  Private Sub Grid_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles Grid.ColumnHeaderMouseClick
    If (e.Button = Windows.Forms.MouseButtons.Left) And _
       (m_Items.CanSort = True) Then
      m_Items.SortingResume()
    End If
  End Sub
  ''' <summary>
  ''' Errors raised while displaying values, or for the row header column, are ignored. For other
  ''' errors a message box titled with the column header is shown. For ArgumentOutOfRangeException
  ''' the exception's ParamName is shown as the message text. The "Zone" header gets a fixed hint
  ''' about valid numbers, and any other column shows the full exception text.
  ''' </summary>
  Private Sub Grid_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles Grid.DataError

    If e.Context = DataGridViewDataErrorContexts.Display OrElse e.ColumnIndex < 0 Then
      'Needed to disable display error messages because they get thrown for each new row when
      'the floorplan column can be set to a CAD floorplan type.
      Return
    End If
    ' The header text, not the column name, identifies the column here, so the "Zone" check
    ' depends on the header set in InitGridColumns.
    Dim colName As String = Grid.Columns(e.ColumnIndex).HeaderText
    If TypeOf e.Exception Is ArgumentOutOfRangeException Then
      Dim ex As ArgumentOutOfRangeException = CType(e.Exception, ArgumentOutOfRangeException)
      MsgBox(ex.ParamName, , colName)
    Else
      If colName = "Zone" Then
        MsgBox("Zone must be a number > 0", , colName)
      Else
        MsgBox(e.Exception.ToString, , colName)
      End If
    End If
  End Sub
#End Region

#Region "Floorplan column "
  Private WithEvents m_FloorPlanColumn As DataGridViewCustomComboColumn
  ''' <summary>
  ''' Lists the names of the document's floorplans in collection order.
  ''' </summary>
  Private Sub m_FloorPlanColumn_GetComboItems(ByVal sender As Object, ByVal e As Belderio.UI.DataGridViewColumns.DataGridViewGetComboItemsEventHandlerArgs) Handles m_FloorPlanColumn.GetComboItems
    For Each floorplan As CAD.Document.FloorplanDrawing In App.AW.CurrentDocument.Floorplans
      e.Items.Add(floorplan.Name)
    Next
  End Sub
#End Region

#Region "Tube Type column "
  Private WithEvents m_TubeTypeColumn As DataGridViewCustomComboColumn
  ''' <summary>
  ''' For an area row whose source has a floorplan, only tube types compatible with the panel's
  ''' attachment method are offered, sorted. An area row without a floorplan gets an empty list. Any
  ''' other data item gets every tube type known to the provider.
  ''' </summary>
  Private Sub m_TubeTypeColumn_GetComboItems(ByVal sender As Object, ByVal e As Belderio.UI.DataGridViewColumns.DataGridViewGetComboItemsEventHandlerArgs) Handles m_TubeTypeColumn.GetComboItems
    Dim res As New TubeTypeCollection
    If TypeOf (e.DataSourceItem) Is RadiantAreaView Then
      Dim view As RadiantAreaView = CType(e.DataSourceItem, RadiantAreaView)
      If view.SourceObject.Floorplan IsNot Nothing Then
        Dim attachmentMethodName As String = view.SourceObject.FloorHeatingPanel.RadiantPanel.PanelStructure.AttachmentMethod
        Dim attach As AttachmentMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(attachmentMethodName)
        res.Add(attach.CompatibleTubeTypes)
        res.Sort()
        For Each p As TubeType In res
          e.Items.Add(p.Text)
        Next
      End If
    Else
      For Each p As TubeType In LoopCADAddOnBase.RadiantProvider.TubeTypes
        e.Items.Add(p.Text)
      Next
    End If

  End Sub
#End Region

#Region "Spacing column "
  Private WithEvents m_SpacingCol As DataGridViewCustomComboColumn
  ''' <summary>
  ''' The list stays empty when there is no area row, the area has no floorplan, or the attachment
  ''' method cannot be found. ImperialUS uses the method's imperial spacing template, and any other
  ''' unit system uses the SI template. Items are the text of that template's value list.
  ''' </summary>
  Private Sub m_SpacingCol_GetComboItems(ByVal sender As Object, ByVal e As Belderio.UI.DataGridViewColumns.DataGridViewGetComboItemsEventHandlerArgs) Handles m_SpacingCol.GetComboItems
    If e.DataSourceItem Is Nothing OrElse TypeOf e.DataSourceItem Is RadiantAreaView = False Then Exit Sub
    Dim View As RadiantAreaView = CType(e.DataSourceItem, RadiantAreaView)
    If View.SourceObject.Floorplan Is Nothing Then Exit Sub
    Dim attachmentMethodName As String = View.SourceObject.FloorHeatingPanel.RadiantPanel.PanelStructure.AttachmentMethod
    Dim attach As AttachmentMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(attachmentMethodName)
    If attach Is Nothing Then Exit Sub

    Dim InputTem As Units.MeasureInputTemplate(Of UnitLength)
    If App.AW.CurrentDocument.DesignUnits.UnitSystem = UnitSystem.ImperialUS Then
      InputTem = attach.IMPSpacingInputTemplate
    Else
      InputTem = attach.SISpacingInputTemplate
    End If
    For Each p As Units.MeasureInputValueItem In InputTem.ValueList
      e.Items.Add(p.Text)
    Next
  End Sub
#End Region

#Region "Manifold ID column "
  ''' <summary>
  ''' Collects the distinct ManifoldID values of every quick design area in every floorplan.
  ''' Duplicates are dropped by exact string comparison, and the result is sorted alphanumerically,
  ''' so the list always covers the whole document, not only the row's floorplan. Each item uses the
  ''' ID as both its text and its value.
  ''' </summary>
  Private WithEvents m_ManifoldGroupCol As New DataGridViewCustomComboColumn
  Private Sub m_CircuitAssignmentCol_GetComboItems(ByVal sender As Object, ByVal e As Belderio.UI.DataGridViewColumns.DataGridViewGetComboItemsEventHandlerArgs) Handles m_ManifoldGroupCol.GetComboItems
    Dim circAssignmentItems As New List(Of String)
    Dim circuitAssignments = ""
    If Not e.DataSourceItem Is Nothing AndAlso TypeOf e.DataSourceItem Is RadiantAreaView Then

      For Each fplan As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
        For Each Area As CAD.Document.QuickDesignArea In fplan.QuickDesignAreas
          circuitAssignments = Area.FloorHeatingPanel.ManifoldID
          If Not circAssignmentItems.Contains(circuitAssignments) Then
            circAssignmentItems.Add(circuitAssignments)
          End If
        Next
      Next
      SortAlphaNum.SortByAlphaNum(Of String)(circAssignmentItems)

      For Each str As String In circAssignmentItems
        e.Items.Add(str, str)
      Next
    End If
  End Sub
#End Region

#Region "Zone column"

  Private WithEvents m_ZoneCol As New DataGridViewCustomComboColumn

  ''' <summary>
  ''' Offers the zones of the row's floorplan plus one new zone numbered by GetNextZoneNumber, so a
  ''' fresh zone can be picked straight from the list. For example, with zones 1, 2 and 4, the list
  ''' holds those three plus the floorplan's next number, sorted by number. An area without a
  ''' floorplan gets no items; a non-area item gets an empty sorted list.
  ''' </summary>
  Private Sub m_ZoneCol_GetComboItems(ByVal sender As Object, ByVal e As DataGridViewGetComboItemsEventHandlerArgs) Handles m_ZoneCol.GetComboItems
    Dim zones As New CAD.Document.ZoneCollection
    If Not e.DataSourceItem Is Nothing AndAlso TypeOf e.DataSourceItem Is RadiantAreaView Then
      Dim area As RadiantAreaView = CType(e.DataSourceItem, RadiantAreaView)
      If area.SourceObject.Floorplan Is Nothing Then Exit Sub
      Dim fp As FloorplanDrawing = area.SourceObject.Floorplan
      Dim defZoneNum As Integer = fp.DefaultZoneNumber
      For Each z In fp.Zones
        zones.Add(z)
      Next
      zones.Add(New CAD.Document.Zone(area.SourceObject.Floorplan.GetNextZoneNumber))
    End If
    zones.SortByNumber()
    For Each z In zones
      e.Items.Add(z.Number)
    Next
  End Sub
#End Region

#Region "Toolbar"
  ''' <summary>
  ''' Moves to the first cell of the new-row placeholder and starts editing with its text selected,
  ''' so typing a name creates the room. Any exception, such as one from a grid that allows no new
  ''' row, is discarded.
  ''' </summary>
  Private Sub AddRoom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddRoomLabel.Click
    Try
      Grid.CurrentCell = Grid.Rows(Grid.NewRowIndex).Cells(0)
      Grid.BeginEdit(True)
    Catch
    End Try
  End Sub
  ''' <summary>
  ''' The prompt lists the first-cell value of each selected row. Only a Yes answer deletes; No and
  ''' Cancel leave everything unchanged. Rows are removed from the bound collection by their bound
  ''' item, and then the design is recalculated with the dirty flags raised.
  ''' </summary>
  Private Sub DeleteSelected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteSelectedLabel.Click
    Dim txt As String = String.Empty
    For Each row As DataGridViewRow In Grid.SelectedRows
      txt += row.Cells(0).Value & vbCrLf
    Next
    If MsgBox("Delete the following rooms?" & vbCrLf & vbCrLf & txt, MsgBoxStyle.YesNoCancel, "Confirm Delete") = MsgBoxResult.Yes Then
      For Each row As DataGridViewRow In Grid.SelectedRows
        m_Items.Remove(CType(row.DataBoundItem, RadiantAreaView))
      Next
      UpdateCalcs(True)
    End If
  End Sub

  ''' <summary>
  ''' Called after a new panel structure is picked. It first resets the panel settings for the
  ''' project category, then checks the current spacing against the new attachment method. An
  ''' invalid spacing is replaced by the Max of that method's spacing template for the document's
  ''' unit system; for example, if 12 is invalid and the template's maximum is 9, the spacing
  ''' becomes 9.
  ''' </summary>
  Private Sub UpdatePanelForAttachmentMethodChange(ByVal quickDesignArea As CAD.Document.QuickDesignArea)
    Dim projectCategory As ProjectCategoryEnum = App.AW.CurrentDocument.DesignSettings.ProjectCategory
    LoopCADAddOnBase.Instance.ResetPanelSettings(quickDesignArea.MainHeatingPanel.RadiantPanel, projectCategory)
    Dim attach As AttachmentMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(quickDesignArea.MainHeatingPanel.RadiantPanel.PanelStructure.AttachmentMethod)
    If attach.IsSpacingValid(quickDesignArea.MainHeatingPanel.Spacing) = False Then
      quickDesignArea.MainHeatingPanel.Spacing = attach.GetCurrentSpacingInputTemplate(quickDesignArea.ParentDrawing.Document.DesignUnits.UnitSystem).Max
    End If
  End Sub

  ''' <summary>
  ''' Opens the panel construction dialog for the current row, seeded with its structure, structure
  ''' type and spacing. New rows and areas without a floorplan are skipped. On OK with a selection,
  ''' the structure is assigned and its name is written into the open editing control, then the
  ''' panel is adjusted for the new attachment method. UpdateCalcs(True) runs after the dialog even
  ''' when it was cancelled. Exceptions are discarded.
  ''' </summary>
  Private Sub StructureMenuButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_PanelTypeColumn.ButtonCustomClick
    If Grid.CurrentRow.IsNewRow Then Exit Sub
    Try
      Dim areaView As RadiantAreaView = CType(Grid.CurrentRow.DataBoundItem, RadiantAreaView)
      If areaView Is Nothing OrElse areaView.SourceObject.Floorplan Is Nothing Then
        Exit Sub
      End If
      Dim spacing As Measure(Of UnitLength) = areaView.SourceObject.FloorHeatingPanel.Spacing
      Dim panelStructure = areaView.SourceObject.FloorHeatingPanel.RadiantPanel.PanelStructure
      Dim dlogC As New PanelConstructionDialogController
      dlogC.CurrentSpacing = spacing
      If dlogC.ShowDialog(Me, _
                        App.AW.CurrentDocument, _
                        panelStructure, _
                        areaView.SourceObject.StructureType, _
                        PanelConstructionDialog.PanelDialogCoolingMode.Standard) = Windows.Forms.DialogResult.OK AndAlso _
        dlogC.SelectedPanelStructure IsNot Nothing Then
        areaView.SourceObject.FloorHeatingPanel.RadiantPanel.PanelStructure = dlogC.SelectedPanelStructure
        Grid.EditingControl.Text = dlogC.SelectedPanelStructure.Name
        UpdatePanelForAttachmentMethodChange(areaView.SourceObject)
      End If
      UpdateCalcs(True)
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' Works only when exactly one row is selected. The area form edits the row's source object
  ''' directly, and an OK result triggers a recalculation.
  ''' </summary>
  Private Sub RoomPropertiesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RoomPropertiesButton.Click
    Dim form As New QuickDesignAreaForm
    If Me.Grid.SelectedRows.Count <> 1 Then
      Exit Sub
    End If
    Dim area As RadiantAreaView = CType(Me.Grid.SelectedRows(0).DataBoundItem, RadiantAreaView)
    If area IsNot Nothing AndAlso form.ShowDialog(area.SourceObject) = DialogResult.OK Then
      UpdateCalcs(True)
    End If
  End Sub

  ''' <summary>
  ''' Performs the same action as RoomPropertiesButton_Click for the properties link.
  ''' </summary>
  Private Sub PropertiesLabel_Click(sender As Object, e As EventArgs) Handles PropertiesLabel.Click
    Dim form As New QuickDesignAreaForm
    If Me.Grid.SelectedRows.Count <> 1 Then
      Exit Sub
    End If
    Dim area As RadiantAreaView = CType(Me.Grid.SelectedRows(0).DataBoundItem, RadiantAreaView)
    If area IsNot Nothing AndAlso form.ShowDialog(area.SourceObject) = DialogResult.OK Then
      UpdateCalcs(True)
    End If
  End Sub


#End Region
#Region "Heatloss details"

  Private WithEvents m_HeatLossColumn2 As DataGridViewTextBoxDropDownColumn
  'modify heatloss grid to provide additional heatloss details access
  Private Sub HeatlossDetails_ButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_HeatLossColumn2.ButtonCustomClick


    ' Uses the current row rather than the selection, because the button that raised the event
    ' sits in the current row's heat loss cell.
    Dim form As New QuickDesignAreaForm
    Dim area As RadiantAreaView = CType(Me.Grid.CurrentRow.DataBoundItem, RadiantAreaView)
    If area IsNot Nothing AndAlso form.ShowDialog(area.SourceObject) = DialogResult.OK Then
      UpdateCalcs(True)
    End If
  End Sub

#End Region

#Region "Backloss Percent Column "

  Private WithEvents m_BackLossPercentCol As DataGridViewDoubleInputColumn
  ''' <summary>
  ''' Sets the color and read-only flag on the cell's own Style before each paint. The white fill in
  ''' manual mode undoes an earlier gray when a row leaves automatic mode. Exceptions are discarded
  ''' so painting continues.
  ''' </summary>
  Private Sub m_BackLossPercentCol_BeforeCellPaint(sender As Object, e As DevComponents.DotNetBar.Controls.BeforeCellPaintEventArgs) Handles m_BackLossPercentCol.BeforeCellPaint

    Try
      Dim c = Grid.Columns(e.ColumnIndex)
      Dim r As DataGridViewRow = Grid.Rows(e.RowIndex)
      Dim rowData As RadiantAreaView = CType(r.DataBoundItem, RadiantAreaView)
      Dim cell As DataGridViewCell = r.Cells(e.ColumnIndex)

      If rowData IsNot Nothing Then
        If rowData.SourceObject.BacklossMode() = BackLossMode.Auto Then
          Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Drawing.Color.FromArgb(255, 230, 230, 230)
          Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = True
        Else
          Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
          Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Drawing.Color.White
        End If
      End If
    Catch
    End Try
  End Sub


#End Region
#Region "Debug Menu"
  ''' <summary>
  ''' The area calculator link runs the debug area wizard command.
  ''' </summary>
  Private Sub CircuitLengthLabel_Click(sender As Object, e As EventArgs) Handles AreaCalculatorLabel.Click
    Dim cmd As New DebugShowAreaWizardCommand
    cmd.Execute()
  End Sub

  ''' <summary>
  ''' Picks the attachment method's spacing template in the same way as the spacing combo: imperial
  ''' for ImperialUS and SI otherwise. It casts the result to the length-typed template that
  ''' MultiTubeSpacingDialog and SSModeLoopEditor take.
  ''' </summary>
  Private Function GetRadiantSpacingInputTemplate(ByVal areaView As RadiantAreaView) As Units.MeasureInputTemplate(Of Units.UnitLength)
    Dim inputTem As IMeasureInputTemplate
    If App.AW.CurrentDocument.DesignUnits.UnitSystem = UnitSystem.ImperialUS Then
      inputTem = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(areaView.SourceObject.FloorHeatingPanel.RadiantPanel.PanelStructure.AttachmentMethod).IMPSpacingInputTemplate
    Else
      inputTem = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(areaView.SourceObject.FloorHeatingPanel.RadiantPanel.PanelStructure.AttachmentMethod).SISpacingInputTemplate
    End If
    Return CType(inputTem, Units.MeasureInputTemplate(Of Units.UnitLength))
  End Function
  ''' <summary>
  ''' Makes the same unit-system choice as GetRadiantSpacingInputTemplate but returns the template
  ''' through its interface without casting.
  ''' </summary>
  Private Function GetRadiantSpacingTemplate(ByVal areaView As RadiantAreaView) As IMeasureInputTemplate
    If App.AW.CurrentDocument.DesignUnits.UnitSystem = UnitSystem.ImperialUS Then
      Return (LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(areaView.SourceObject.FloorHeatingPanel.RadiantPanel.PanelStructure.AttachmentMethod).IMPSpacingInputTemplate)
    Else
      Return (LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(areaView.SourceObject.FloorHeatingPanel.RadiantPanel.PanelStructure.AttachmentMethod).SISpacingInputTemplate)
    End If
  End Function
  ''' <summary>
  ''' Opens the multi-spacing calculator for the current row, seeded with its tubing area, spacing,
  ''' multi-spacing settings and the NumCircuits cell. Changes apply only on OK with an average
  ''' spacing above zero. The panel spacing becomes that average. Multi-spacing settings are kept
  ''' only when the result really uses several spacings and are otherwise cleared to Nothing. The
  ''' circuit count is replaced only when the dialog returns more than zero. Exceptions are
  ''' discarded.
  ''' </summary>
  Private Sub RoomSpacingLabelX_Click(sender As Object, e As EventArgs) Handles SpacingCalculatorLabel.Click
    Try
      Dim areaView As RadiantAreaView = CType(Grid.CurrentRow.DataBoundItem, RadiantAreaView)

      Dim spacingInputTemplate As IMeasureInputTemplate = GetRadiantSpacingInputTemplate(areaView)
      Dim tubingArea = areaView.SourceObject.FloorHeatingPanel.TubingArea
      Dim spacing = areaView.SourceObject.FloorHeatingPanel.Spacing
      Dim multiSpacing = areaView.SourceObject.FloorHeatingPanel.MultiSpacing
      Dim multiSpacingDialog As New MultiTubeSpacingDialog(tubingArea,
                                                           spacing,
                                                           multiSpacing,
                                                           spacingInputTemplate)
      multiSpacingDialog.Text = "Spacing for " & areaView.Name
      multiSpacingDialog.NumCircuits = CType(Grid.CurrentRow.Cells("NumCircuits").Value, Int32)

      If multiSpacingDialog.ShowDialog() = DialogResult.OK Then
        If multiSpacingDialog.MultiSpacing.SpacingAverage > UnitLength.Zero Then
          areaView.SourceObject.FloorHeatingPanel.Spacing = multiSpacingDialog.MultiSpacing.SpacingAverage
          If multiSpacingDialog.MultiSpacing.SpacingSettings.IsMultiSpacing Then
            areaView.SourceObject.FloorHeatingPanel.MultiSpacing = multiSpacingDialog.MultiSpacing.SpacingSettings
          Else
            areaView.SourceObject.FloorHeatingPanel.MultiSpacing = Nothing
          End If
          If multiSpacingDialog.NumCircuits > 0 Then
            areaView.SourceObject.FloorHeatingPanel.NumCircuits = multiSpacingDialog.NumCircuits
          End If
          ' When the spacing cell is selected, its open editor still shows the old text.
          ' Refreshing, moving to the first cell and back, and starting the edit again rebuilds
          ' the editor with the new spacing.
          If Grid.CurrentRow.Cells("Spacing").Selected Then
            Grid.RefreshEdit()
            Grid.CurrentCell = Grid.CurrentRow.Cells(0)
            Grid.BeginEdit(False)
            Grid.CurrentCell = Grid.CurrentRow.Cells("Spacing")
            Grid.BeginEdit(True)
          End If
          UpdateCalcs(True)
        End If
      End If
    Catch
    End Try
  End Sub

  Private Sub Grid_ColumnAdded(sender As Object, e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnAdded
  End Sub

#End Region

#Region " Manifold Circuit Editor "

  Private WithEvents m_CircuitEditorCol As DataGridViewButtonXColumn
  ''' <summary>
  ''' Opens the loop editor with a snapshot of the current row's panel values and circuits. On OK it
  ''' writes back the circuits, uses their count as NumCircuits, and copies the customized flag and
  ''' covered area. Tubing area takes the smaller of the circuits' total area and the room area. For
  ''' example, circuits covering 180 in a 200 room give 180, while 220 gives 200. The form is
  ''' disposed after OK or cancel.
  ''' </summary>
  Private Sub m_CircuitEditorCol_Click(sender As Object, e As EventArgs) Handles m_CircuitEditorCol.Click
    Dim form As New SSModeLoopEditor
    Dim area As RadiantAreaView = CType(Me.Grid.CurrentRow.DataBoundItem, RadiantAreaView)
    If area Is Nothing Then Exit Sub
    Dim editorInput As New SSModeLoopEditor.InputData
    With editorInput
      .AreaName = area.Name
      .RoomArea = area.Area
      .SpacingInputTemplate = GetRadiantSpacingInputTemplate(area)
      .PanelSpacing = area.Spacing
      .DefaultSpacing = area.FloorHeatingPanel.RadiantPanel.GetResetSpacing
      .PanelLoopLength = area.CircuitLength_avg
      .PanelLeaderLength = area.LeaderLength
      .PanelTargetLength = area.FloorHeatingPanel.TargetLength
      .PanelArea = area.FloorHeatingPanel.TubingArea
      .PanelCoveredArea = area.FloorHeatingPanel.CoveredArea
      .MultiSpacingSettings = area.FloorHeatingPanel.MultiSpacing
      .IsSnowMelt = False
    End With
    form.Init(area.FloorHeatingPanel.Circuits, editorInput)

    If form.ShowDialog() = DialogResult.OK Then
      area.FloorHeatingPanel.Circuits = form.Output_Data.Circuits
      area.SourceObject.FloorHeatingPanel.NumCircuits = form.Output_Data.Circuits.Count
      area.FloorHeatingPanel.Circuits.IsCircuitsCustomized = form.Output_Data.Circuits.IsCircuitsCustomized
      area.FloorHeatingPanel.CoveredArea = form.Output_Data.PanelCoveredArea
      If form.Output_Data.Circuits.TotalCircuitArea < area.Area Then
        area.FloorHeatingPanel.TubingArea = form.Output_Data.Circuits.TotalCircuitArea
      Else
        area.FloorHeatingPanel.TubingArea = area.Area
      End If
      area.FloorHeatingPanel.MultiSpacing = form.Output_Data.MultiSpacingSettings
      UpdateCalcs(True)
      Me.Grid.Refresh()
    End If
    form.Dispose()
  End Sub

#End Region

#Region " Circuit Assignment Column "

  ''' <summary>
  ''' The dialog works on clones of all circuits, so cancelling leaves the document untouched. On
  ''' OK, only CustomManifoldID is copied back, matched by the circuit ID string; clones with no
  ''' matching document circuit are skipped. The current row's manifold ID is passed as the starting
  ''' selection, and failure to read the row leaves it empty. Any other exception is discarded.
  ''' </summary>
  Private Sub CircuitAssignmentLabelX_Click(sender As Object, e As EventArgs) Handles CircuitAssignmentLabelX.Click

    Try
      Dim form As New SSModeCircuitAssignmentDialog
      Dim circuitAssignments As New List(Of String)
      Dim initialAssignments As New QuickCircuitsCollection
      circuitAssignments = App.AW.CurrentDocument.AllQuickDesignPanels.ManifoldIDs

      For Each cI In App.AW.CurrentDocument.AllQuickDesignPanels.Circuits
        initialAssignments.Add(cI.Clone)
      Next

      Dim curManifoldID As String = String.Empty
      Try
        Dim curRowItem As RadiantAreaView = CType(Me.Grid.CurrentRow.DataBoundItem, RadiantAreaView)
        If curRowItem IsNot Nothing Then
          curManifoldID = curRowItem.ManifoldID
        End If
      Catch
      End Try


      form.Init(circuitAssignments, initialAssignments, curManifoldID, App.AW.CurrentDocument)

      If form.ShowDialog() = DialogResult.OK Then
        For Each circ In initialAssignments
          If App.AW.CurrentDocument.AllQuickDesignPanels.Circuits.Contains(circ.ID.ToString) Then
            App.AW.CurrentDocument.AllQuickDesignPanels.Circuits(circ.ID.ToString).CustomManifoldID = circ.CustomManifoldID
          End If
        Next
        UpdateCalcs(True)
        Me.Grid.Refresh()
      End If
      form.Dispose()
    Catch
    End Try

  End Sub


#End Region

#Region " Reset Button "

  ''' <summary>
  ''' Works only when exactly one row is selected. Rows with custom edited circuits need a Yes
  ''' answer before their edits are discarded, while other rows are reset at once. Circuits are
  ''' reset to defaults before the tubing area, then the design is recalculated with the dirty flags
  ''' raised and the grid repainted.
  ''' </summary>
  Private Sub ResetButton_Click(sender As Object, e As EventArgs) Handles ResetButton.Click
    If Me.Grid.SelectedRows.Count <> 1 Then
      Exit Sub
    End If
    Dim currentAreaView As RadiantAreaView = CType(Me.Grid.SelectedRows(0).DataBoundItem, RadiantAreaView)
    If currentAreaView IsNot Nothing Then
      If currentAreaView.SourceObject.FloorHeatingPanel.Circuits.IsCircuitsCustomized Then
        Dim prompt As String = "The circuits in the selected room have been custom edited.  If you continue the custom edits will be lost." & vbCrLf & vbCrLf & "Do you want to continue?"
        If MsgBox(prompt, MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Reset Panel") = MsgBoxResult.Yes Then
          currentAreaView.SourceObject.FloorHeatingPanel.ResetCircuitsToDefaults()
          currentAreaView.SourceObject.FloorHeatingPanel.ResetTubingArea()
          UpdateCalcs(True)
          Me.Grid.Refresh()
        End If
      Else
        currentAreaView.SourceObject.FloorHeatingPanel.ResetCircuitsToDefaults()
        currentAreaView.SourceObject.FloorHeatingPanel.ResetTubingArea()
        UpdateCalcs(True)
        Me.Grid.Refresh()
      End If

    End If
  End Sub
#End Region


  Private Sub Grid_ColumnSortModeChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles Grid.ColumnSortModeChanged

  End Sub

  Private Sub Grid_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing

  End Sub

  Private Sub Grid_CellStateChanged(sender As Object, e As DataGridViewCellStateChangedEventArgs) Handles Grid.CellStateChanged

  End Sub

  Private Sub Grid_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit

  End Sub
#Region "Variables"
  Private WithEvents m_NumCircuitsCol As DevComponents.DotNetBar.Controls.DataGridViewIntegerInputColumn
  ''' <summary>
  ''' Replaced with a new collection on each RefreshView. It is the grid's data source, and the
  ''' delete action removes rows from it.
  ''' </summary>
  Private WithEvents m_Items As QuickDesignAreaCollectionCombined
  Private WithEvents m_PanelTypeColumn As DataGridViewReadonlyTextWithButtonColumn
  ''' <summary>
  ''' Created lazily by CellFormatting from the first cell that needs bold and reused for later
  ''' cells.
  ''' </summary>
  Private m_BoldFont As System.Drawing.Font

#End Region

  Private Sub m_NumCircuitsCol_BeforeCellPaint(sender As Object, e As DevComponents.DotNetBar.Controls.BeforeCellPaintEventArgs) Handles m_NumCircuitsCol.BeforeCellPaint

  End Sub

End Class
