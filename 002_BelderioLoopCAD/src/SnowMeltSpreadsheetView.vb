' Presents each snow melt area of the current document as an editable grid row and keeps a totals
' label above it current. ShowStep rebuilds the columns through SetupGrid only when the unit
' system, drawing-only flag, snow melt method or manual load setting differs from the values
' stored at the last build. It then calls RefreshView, which binds a fresh combined area
' collection and calls UpdateCalcs to rerun the radiant calculations. Cell edits, deletes, resets
' and the panel, circuit and manifold dialogs change the underlying panels and then call
' UpdateCalcs. CellFormatting and the combo-item handlers read each row's SnowMeltAreaView to
' colour cells, set row errors and fill drop-down lists.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Radiant
Imports Belderio.Library
Imports Belderio.Units
Imports Belderio.UI
Imports Belderio.UI.DataGridViewColumns
Imports DevComponents.DotNetBar.Controls

''' <summary>
''' The host drives this view only through the view interface: ShowStep, HideStep, RefreshView,
''' ValidateStep and the read-only properties below.
''' </summary>
Public Class SnowMeltSpreadsheetView
    Implements IViewInterface


    ''' <summary>
    ''' Returns at once when no document is open, so any handler may call it without checking first.
    ''' Callers pass resetMaterials as True after a user change and as False for a plain refresh.
    ''' </summary>
    Public Sub UpdateCalcs(resetMaterials As Boolean)

        If App.AW.CurrentDocument Is Nothing Then Return

        'update radiant panels
        Dim rdc As New QuickDesignRadiantCalcs
        ' With resetMaterials set, both the document and its quotation are marked dirty before the
        ' recalculation runs. With False the dirty flags are left as they were. RefreshView and
        ' the unit load button pass False; cell edits, deletes, resets and the dialogs pass True.
        If resetMaterials Then
            App.AW.CurrentDocument.IsDirty = True
            App.ApplicationWorkspace.CurrentDocument.Quotation.IsDirty = True
        End If
        ' The recalculation runs before the label is rebuilt, so the totals read below come from
        ' values just computed.
        rdc.UpdateRadiantCalcs(App.AW.CurrentDocument)

        ProjectSummaryLabel.Text = GetSummaryLabelText()

        ' Repaints the whole view so grid cells bound to recalculated properties show their new
        ' values.
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Builds a single line of totals, for example "Totals -      Load:&lt;value&gt;
    ''' Tubing:&lt;value&gt;      Flow:&lt;value&gt;". Each value is the ValueUnitsText of its
    ''' template: load uses the display heat loss template, while tubing and flow use the circuit
    ''' length and circuit flow input templates.
    ''' </summary>
    Private Function GetSummaryLabelText() As String

        Dim result As String
        ' Totals come from every quick heated panel in the document, not from the rows currently
        ' bound to the grid.
        Dim QuickSnowmeltPanels As QuickHeatedPanelCollection = QuickDesignRadiantCalcs.GetAllPanels(App.AW.CurrentDocument)
        result = "Totals -"

        result = result & "      Load:" & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(QuickSnowmeltPanels.TotalRadiantLoad)
        result = result & "      Tubing:" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(QuickSnowmeltPanels.TotalTubingLength)
        result = result & "      Flow:" & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueUnitsText(QuickSnowmeltPanels.TotalFlow)

        Return result
    End Function


    ''' <summary>
    ''' The view itself is the control that the host places on screen.
    ''' </summary>
    Private ReadOnly Property IViewInterface_Control() As System.Windows.Forms.Control Implements IViewInterface.Control
        Get
            Return Me
        End Get
    End Property

    Private ReadOnly Property IViewInterface_HelpTopicID() As String Implements IViewInterface.HelpTopicID
        Get
            ' Fixed help path that the host uses when help is requested for this step.
            Return "/RadiantHeating/Spreadsheet_Design_Mode.htm"
        End Get
    End Property

    ''' <summary>
    ''' Only hides the view. Columns and the stored layout settings stay in place, so the next
    ''' ShowStep can skip the rebuild when nothing has changed.
    ''' </summary>
    Public Sub HideStep() Implements IViewInterface.HideStep
        Me.Hide()
    End Sub

    Private ReadOnly Property IViewInterface_ID() As String Implements IViewInterface.ID
        Get
            Return "SnowMeltSpreadsheet"
        End Get
    End Property

    Private ReadOnly Property IViewInterface_Image() As System.Drawing.Image Implements IViewInterface.Image
        Get
            Return ToolIcons.Table_32
        End Get
    End Property

    Private ReadOnly Property IViewInterface_IsEnabled() As Boolean Implements IViewInterface.IsEnabled
        Get
            ' True only when a document is open, is a radiant document and is flagged as a snow
            ' melt project. AndAlso guards against a null document; the inner And evaluates both
            ' remaining tests. IsVisible below applies the same rule.
            If App.AW.CurrentDocument IsNot Nothing AndAlso ((App.AW.CurrentDocument.DocumentType = DocumentType.Radiant) And (App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject)) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Private ReadOnly Property IViewInterface_IsVisible() As Boolean Implements IViewInterface.IsVisible
        Get
            If App.AW.CurrentDocument IsNot Nothing AndAlso ((App.AW.CurrentDocument.DocumentType = DocumentType.Radiant) And (App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject)) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Leaving the step runs no code. Hiding the view is handled by HideStep alone.
    ''' </summary>
    Public Sub LeaveStep() Implements IViewInterface.LeaveStep
    End Sub

    ''' <summary>
    ''' Each call replaces m_Items with a new combined collection built over the current document
    ''' and rebinds the grid to it. Later handlers such as Delete act on this collection. The
    ''' closing UpdateCalcs(False) recalculates without marking anything dirty.
    ''' </summary>
    Public Sub RefreshView() Implements IViewInterface.RefreshView
        m_Items = New QuickSnowMeltAreaCollectionCombined(App.AW.CurrentDocument)
        Grid.DataSource = m_Items
        UpdateCalcs(False)
    End Sub

    ''' <summary>
    ''' Clears and rebuilds every column. The unit system, drawing-only flag, snow melt method and
    ''' manual load setting in use are stored so ShowStep can tell when a rebuild is needed.
    ''' Column 0 must stay the Name column: CellFormatting flags row errors only while formatting
    ''' column 0, AddRoom starts editing in Cells(0), and Delete lists names from Cells(0).Value.
    ''' </summary>
    Private Sub SetupGrid()

        Dim centerDataGridViewContentAlignment As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleCenter

        'Apply current document labels
        FooterLabel.Text = RadiantSpreadsheetView.GetGridFooterText

        Dim column As DataGridViewColumn


        ' All columns are removed before rebuilding, so repeated calls never stack duplicate
        ' columns. The column fields below are reassigned to the new instances.
        grid.Columns.Clear()

        ' These four values are stored before any column is built, so ShowStep compares against
        ' the settings that shaped this layout. The first field holds the whole UnitSystem value,
        ' not a yes/no flag.
        _forceGridSetupIsSIUnits = App.AW.CurrentDocument.DesignUnits.UnitSystem
        _forceGridSetupIsDrawingOnly = App.AW.CurrentDocument.DesignSettings.DrawingOnly
        _forceGridSetupIsSnowMeltMethodID = App.AW.CurrentDocument.RadiantDesignDefaults.SnowMeltMethodID
        _forceGridSetupIsSnowmeltManualLoad = App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowmeltManualLoad

        ' Without this setting the grid would add its own column for each public property of the
        ' bound items, alongside the ones built here.
        grid.AutoGenerateColumns = False

        Dim ID_Name As New DataGridViewTextBoxColumn
        ID_Name.HeaderText = "Name"
        ID_Name.DataPropertyName = "Name"
        ID_Name.Width = 120
        ID_Name.Visible = True
        ' Frozen keeps the name visible during horizontal scrolling. ShowStep scrolls to column 1
        ' for the same reason.
        ID_Name.Frozen = True
        grid.Columns.Add(ID_Name)

        ' A measure column parses and shows area through the document's room area input template
        ' rather than as plain text.
        Dim RoomAreaCol As New MeasureDataViewColumn(App.AW.MeasureInputTemplates.RoomAreaInputTemplate)
        RoomAreaCol.HeaderText = "Area"
        RoomAreaCol.DataPropertyName = "Area"
        RoomAreaCol.Visible = True
        RoomAreaCol.Width = 60
        RoomAreaCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        RoomAreaCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        grid.Columns.Add(RoomAreaCol)

        m_UnitLoadCol = New DevComponents.DotNetBar.Controls.DataGridViewTextBoxDropDownColumn
        ' The header includes the unit symbol of the unit load template. Because the header is
        ' only built here, a unit change needs a rebuild, which ShowStep detects.
        m_UnitLoadCol.HeaderText = "Unit Load " & App.AW.MeasureInputTemplates.UnitLoadTemplate.Unit.Symbol
        m_UnitLoadCol.Name = "UnitLoad"
        ' Binds to the text form of the unit load (HeatLossUnitText), not to a numeric measure.
        m_UnitLoadCol.DataPropertyName = "HeatLossUnitText"
        m_UnitLoadCol.Visible = True
        m_UnitLoadCol.Width = 70
        m_UnitLoadCol.DisplayControlForCurrentCellOnly = False
        ' The custom button is shown only when load is not entered manually.
        ' UnitLoadColumn_ButtonCustomClick handles it by opening the snow melt method's panel
        ' properties.
        If Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowmeltManualLoad Then
            m_UnitLoadCol.ButtonCustom.Visible = True
            m_UnitLoadCol.ButtonCustom.Enabled = True
        End If

        m_UnitLoadCol.DefaultCellStyle.Alignment = centerDataGridViewContentAlignment
        m_UnitLoadCol.HeaderCell.Style.Alignment = centerDataGridViewContentAlignment
        ' In drawing-only documents the unit load cannot be typed. The loop at the end of this
        ' method gives read-only columns a grey background.
        If App.AW.CurrentDocument.DesignSettings.DrawingOnly Then m_UnitLoadCol.ReadOnly = True
        grid.Columns.Add(m_UnitLoadCol)

        Dim HeatLossCol As New MeasureDataViewColumn(App.AW.MeasureInputTemplates.HeatLossTemplate)
        HeatLossCol.HeaderText = "Load"
        ' ShowStep finds this column by the name "Load" and resets its ReadOnly on every show,
        ' replacing the drawing-only setting made below. The grey background is applied at the end
        ' of SetupGrid, before ShowStep changes ReadOnly, so that later change does not alter its
        ' colour.
        HeatLossCol.Name = "Load"
        HeatLossCol.DataPropertyName = "HeatLoss"
        HeatLossCol.Visible = True
        HeatLossCol.Width = 70

        HeatLossCol.DefaultCellStyle.Alignment = centerDataGridViewContentAlignment
        HeatLossCol.HeaderCell.Style.Alignment = centerDataGridViewContentAlignment
        If App.AW.CurrentDocument.DesignSettings.DrawingOnly Then HeatLossCol.ReadOnly = True
        grid.Columns.Add(HeatLossCol)


        ' The up-down control moves the percentage in steps of 10 between 0 and 90, and values
        ' show with one decimal place, so 20 displays as "20.0". The column is added only for
        ' documents that are not drawing-only.
        Dim BackLossPercentCol As DataGridViewDoubleInputColumn = New DataGridViewDoubleInputColumn
        With BackLossPercentCol

            .HeaderText = "Back Loss" & vbNewLine & "(%)"
            .DataPropertyName = "BacklossPercent"
            .Visible = True
            .MinValue = 0
            .MaxValue = 90
            .ShowUpDown = True
            .DisplayFormat = "#0.0"
            .Increment = 10
            .Width = 60
            .DefaultCellStyle.Alignment = centerDataGridViewContentAlignment
            .HeaderCell.Style.Alignment = centerDataGridViewContentAlignment
            If Not App.AW.CurrentDocument.DesignSettings.DrawingOnly Then grid.Columns.Add(BackLossPercentCol)
        End With

        ' Both branches of the manual heat loss test add this column, so only the drawing-only
        ' flag decides whether it appears. The Total Load column below follows the same pattern.
        Dim BacklossCol As New MeasureDataViewColumn(App.AW.MeasureInputTemplates.HeatLossTemplate)


        BacklossCol.HeaderText = "Back Loss"
        BacklossCol.Name = "BackLoss"
        BacklossCol.DataPropertyName = "BackLoss"
        BacklossCol.Visible = True
        BacklossCol.Width = 70
        BacklossCol.DefaultCellStyle.Alignment = centerDataGridViewContentAlignment
        BacklossCol.HeaderCell.Style.Alignment = centerDataGridViewContentAlignment
        If Not App.AW.CurrentDocument.DesignSettings.DrawingOnly Then
            If App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                grid.Columns.Add(BacklossCol)
            Else
                grid.Columns.Add(BacklossCol)
            End If
        End If

        Dim TotalloadCol As New MeasureDataViewColumn(App.AW.MeasureInputTemplates.HeatLossTemplate)

        TotalloadCol.HeaderText = "Total Load"
        TotalloadCol.Name = "TotalLoad"
        TotalloadCol.DataPropertyName = "TotalLoad"
        TotalloadCol.Visible = True
        TotalloadCol.Width = 70
        TotalloadCol.DefaultCellStyle.Alignment = centerDataGridViewContentAlignment
        TotalloadCol.HeaderCell.Style.Alignment = centerDataGridViewContentAlignment
        If Not App.AW.CurrentDocument.DesignSettings.DrawingOnly Then
            If App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                grid.Columns.Add(TotalloadCol)
            Else
                grid.Columns.Add(TotalloadCol)
            End If
        End If

        ' DropDown style lets a manifold ID be typed as well as picked. Its list comes from
        ' MeasureDataViewColumn_GetComboItems, which collects IDs already used by snow melt areas.
        m_ManifoldGroupCol = New DataGridViewCustomComboColumn
        With m_ManifoldGroupCol
            .HeaderText = "Manifold" & vbNewLine & "Location"
            .DataPropertyName = "ManifoldID"
            .Visible = True
            .ReadOnly = False
            .ComboStyle = ComboBoxStyle.DropDown
            .Width = 70
        End With
        grid.Columns.Add(m_ManifoldGroupCol)

        ' The text cannot be typed. The button opens the panel construction dialog through
        ' MeasureDataViewColumnPanelType_ButtonCustomClick, and the control appears only in the
        ' current cell.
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
        grid.Columns.Add(m_PanelTypeColumn)

        ' DropDownList limits entry to listed items. The list is filled per row by
        ' MeasureDataViewColumnTubeType_GetComboItems from the tube types compatible with that
        ' row's attachment method.
        m_TubeTypeColumn = New DataGridViewCustomComboColumn
        With m_TubeTypeColumn
            .HeaderText = "Tube Type"
            .DataPropertyName = "TubeTypeText"
            .Visible = True
            .ComboStyle = ComboBoxStyle.DropDownList
            .Width = 130
        End With
        grid.Columns.Add(m_TubeTypeColumn)

        ' The up-down control accepts whole circuit counts from 0 to 1000 in steps of 1.
        m_NumCircuitsCol = New DataGridViewIntegerInputColumn
        With m_NumCircuitsCol
            .HeaderText = "Num Circuits"
            .DataPropertyName = "NumCircuits"
            .Visible = True
            .ReadOnly = False
            .Width = 70
            .Increment = 1
            .MaxValue = 1000
            .MinValue = 0
            .DefaultCellStyle.Alignment = centerDataGridViewContentAlignment
            .HeaderCell.Style.Alignment = centerDataGridViewContentAlignment
            .ShowUpDown = True
        End With
        grid.Columns.Add(m_NumCircuitsCol)


        ' The Circuit Editor button column exists only when the add-on enables the circuit editor.
        ' Its clicks reach CircuitEditorColumn_ButtonCustomClick through the WithEvents field.
        If LoopCADAddOnBase.Instance.IsSSModePanelCircuitEditorEnabled Then
            'SSMode Circuit Editor
            m_CircuitEditorCol = New DevComponents.DotNetBar.Controls.DataGridViewButtonXColumn
            With m_CircuitEditorCol
                .Name = "CircuitEditor"
                .HeaderText = "Circuit Editor"
                .Text = "Edit ..."
                ' Each button shows the column text "Edit ..." rather than a cell value, since the
                ' column has no data property.
                .UseColumnTextForButtonValue = True
                .Visible = True
                .ReadOnly = False
                .Width = 70
                .HeaderCell.Style.Alignment = centerDataGridViewContentAlignment
            End With
            grid.Columns.Add(m_CircuitEditorCol)
        End If

        Dim leaderLengthCol As New DataGridViewTextBoxColumn
        With leaderLengthCol
            .HeaderText = "Leader Length"
            .DataPropertyName = "LeaderLengthText"
            .Visible = True
            .Width = 70
            .DefaultCellStyle.Alignment = centerDataGridViewContentAlignment
            .HeaderCell.Style.Alignment = centerDataGridViewContentAlignment
        End With
        grid.Columns.Add(leaderLengthCol)


        ' CellFormatting turns this column red when a circuit is over the panel's warning limit,
        ' and grey when circuits are customized.
        Dim circuitLengthCol As New DataGridViewTextBoxColumn
        With circuitLengthCol
            .HeaderText = "Length"
            .DataPropertyName = "CircuitLengthText"
            .Visible = True
            .ReadOnly = False
            .Width = 70
            .DefaultCellStyle.Alignment = centerDataGridViewContentAlignment
            .HeaderCell.Style.Alignment = centerDataGridViewContentAlignment
        End With
        grid.Columns.Add(circuitLengthCol)

        ' Spacing choices come per row from the attachment method's spacing template for the
        ' document's unit system, filled by MeasureDataViewColumnSpacing_GetComboItems.
        m_SpacingCol = New DataGridViewCustomComboColumn
        With m_SpacingCol
            .HeaderText = "Spacing"
            .DataPropertyName = "SpacingText"
            .Visible = True
            .Width = 70
            .ComboStyle = ComboBoxStyle.DropDown
        End With
        grid.Columns.Add(m_SpacingCol)



        ' Calculated result columns (temperatures, ΔT, flow and head loss) are built only for
        ' documents that are not drawing-only, and all of them are read-only.
        If Not App.AW.CurrentDocument.DesignSettings.DrawingOnly Then

            Dim ActualSurfacetempCol As MeasureDataViewColumn
            Dim ActualDeltaTC As MeasureDataViewColumn

            Dim FlowCol As MeasureDataViewColumn
            Dim HeadLossCol As MeasureDataViewColumn

            ' The average temperature column is always created in this branch but added to the
            ' grid only in prototype mode. When it is not added, the field still refers to a
            ' column the grid does not hold.
            m_RequiredAvgTempColumn = New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
            With m_RequiredAvgTempColumn
                .Name = "AVGTEMP"
                .HeaderText = "Avg Temp"
                .DataPropertyName = "RequiredAvgWaterTemp"
                .Visible = True
                .ReadOnly = True
                .Width = 80
                .DefaultCellStyle.Alignment = centerDataGridViewContentAlignment
                .HeaderCell.Style.Alignment = centerDataGridViewContentAlignment

            End With
            If App.AW.PrototypeMode Then grid.Columns.Add(m_RequiredAvgTempColumn)

            ' CellFormatting reads this column's data property name and paints the value red when
            ' it is above the attachment method's maximum water temperature.
            m_RequiredSupplyTempColumn = New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
            With m_RequiredSupplyTempColumn
                .Name = "REQSUPPLYTEMP"
                .HeaderText = "Req Supply Temp"
                .DataPropertyName = "RequiredSupplyWaterTemp"
                .Visible = True
                .ReadOnly = True
                .Width = 80
                .DefaultCellStyle.Alignment = centerDataGridViewContentAlignment
                .HeaderCell.Style.Alignment = centerDataGridViewContentAlignment
            End With
            grid.Columns.Add(m_RequiredSupplyTempColumn)

            ActualSurfacetempCol = New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
            With ActualSurfacetempCol
                .HeaderText = "Actual Supply"
                .DataPropertyName = "ActualSupplyTemp"
                .Visible = True
                .ReadOnly = True
                .Width = 70
                .DefaultCellStyle.Alignment = centerDataGridViewContentAlignment
                .HeaderCell.Style.Alignment = centerDataGridViewContentAlignment
            End With
            grid.Columns.Add(ActualSurfacetempCol)

            ' ΔT uses the design delta-T template, so its units follow that template rather than
            ' the water temperature template.
            ActualDeltaTC = New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate)
            With ActualDeltaTC
                .HeaderText = "ΔT"
                .DataPropertyName = "ActualDeltaT"
                .Visible = True
                .ReadOnly = True
                .Width = 60
                .DefaultCellStyle.Alignment = centerDataGridViewContentAlignment
                .HeaderCell.Style.Alignment = centerDataGridViewContentAlignment
            End With
            grid.Columns.Add(ActualDeltaTC)


            FlowCol = New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate)

            With FlowCol
                .HeaderText = "Total Flow"
                .DataPropertyName = "FlowRate"
                .Visible = True
                .ReadOnly = True
                .Width = 60
                .DefaultCellStyle.Alignment = centerDataGridViewContentAlignment
                .HeaderCell.Style.Alignment = centerDataGridViewContentAlignment
            End With
            grid.Columns.Add(FlowCol)


            HeadLossCol = New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)
            With HeadLossCol
                ' The header text comes from a shared constant, which keeps it consistent with
                ' other spreadsheet views.
                .HeaderText = SpreadSheetFieldConstants.GridHeadLoss
                .DataPropertyName = "MaxHeadloss"
                .Visible = True
                .ReadOnly = True
                .Width = 60
                .DefaultCellStyle.Alignment = centerDataGridViewContentAlignment
                .HeaderCell.Style.Alignment = centerDataGridViewContentAlignment
            End With
            grid.Columns.Add(HeadLossCol)

        End If

        ' Every column that is read-only at this point gets a fixed light background. Later
        ' changes to ReadOnly, such as the one ShowStep makes to Load, do not recolour.
        For Each column In grid.Columns
            If column.ReadOnly = True Then
                column.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(255, 240, 240, 240)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Steps run in a fixed order: rebuild the columns if the layout settings changed, set Load's
    ''' read-only state, scroll, bind and recalculate through RefreshView, then show. Binding after
    ''' the rebuild places the data in the new columns.
    ''' </summary>
    Public Sub ShowStep() Implements IViewInterface.ShowStep

        ' The circuit assignment link follows the add-on flag on every show, not only when the
        ' grid is rebuilt.
        If LoopCADAddOnBase.Instance.IsSSModeManifoldAssignmentEditorEnabled Then
            CircuitAssignmentLabelX.Visible = True
        Else
            CircuitAssignmentLabelX.Visible = False
        End If

        ' Any setting that changes the column layout must be recorded in SetupGrid and compared
        ' here, or the previous layout stays in place. Or does not short-circuit, so all five
        ' comparisons run even when the grid has no columns yet.
        If grid.Columns.Count = 0 Or
            _forceGridSetupIsSIUnits <> App.AW.CurrentDocument.DesignUnits.UnitSystem Or
        _forceGridSetupIsDrawingOnly <> App.AW.CurrentDocument.DesignSettings.DrawingOnly Or
        _forceGridSetupIsSnowmeltManualLoad <> App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowmeltManualLoad Or
        App.AW.CurrentDocument.RadiantDesignDefaults.SnowMeltMethodID <> _forceGridSetupIsSnowMeltMethodID _
            Then
            SetupGrid()
        End If

        ' Worked case: with manual load on, newValue is True, loadIsReadOnly is False and Load
        ' becomes editable. With manual load off, the computed load is locked.
        Dim newValue As Boolean = App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowmeltManualLoad
        Dim loadIsReadOnly As Boolean = Not newValue

        ' Load is editable only when the project uses manual snow melt load. This is set on every
        ' show. The lookup needs the column named "Load" from SetupGrid.
        grid.Columns.Item("Load").ReadOnly = loadIsReadOnly

        ' Index 1 is the first column after the frozen Name column. Any exception from scrolling
        ' is ignored, so showing the step does not fail here.
        Try
            grid.FirstDisplayedScrollingColumnIndex = 1
        Catch

        End Try

        RefreshView()

        Me.Visible = True

    End Sub

    Private ReadOnly Property IViewInterface_Title() As String Implements IViewInterface.Title
        Get
            Return "Snow Melt Design"

        End Get
    End Property

    Private ReadOnly Property IViewInterface_ToolPalettes() As ToolPaletteCollection Implements IViewInterface.ToolPalettes
        Get
            Return New ToolPaletteCollection
        End Get
    End Property

    ''' <summary>
    ''' This view never blocks leaving the step.
    ''' </summary>
    Public Function ValidateStep() As Boolean Implements IViewInterface.ValidateStep
        Return True
    End Function

    Private Sub Grid_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellValueChanged
        ' Each committed cell change reruns all radiant calculations and marks the document and
        ' quotation dirty.
        UpdateCalcs(resetMaterials:=True)
    End Sub

    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit

    End Sub


    ''' <summary>
    ''' Runs for each cell as it paints. Column 0 sets or clears the row's error text, and the other
    ''' checks adjust colour, font and cell ReadOnly by the column's upper-cased data property name.
    ''' The outer catch swallows every exception, so a failing cell paints with default styling.
    ''' </summary>
    Private Sub Grid_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles Grid.CellFormatting
        Try
            ' Row header cells report column index -1 and are skipped.
            If e.ColumnIndex < 0 Then Return
            ' Every cell of the new-row placeholder except Name is drawn in light grey text.
            If Grid.Rows(e.RowIndex).IsNewRow AndAlso e.ColumnIndex > 0 Then
                e.CellStyle.ForeColor = System.Drawing.Color.LightGray
            End If

            'if we are viewing a snowmelt area and  the snowmelt water temperature is too high, flag an error on the name cell
            If e.ColumnIndex = 0 Then
                If Grid.Rows(e.RowIndex).DataBoundItem IsNot Nothing Then
                    Try
                        ' DirectCast throws for a bound item that is not a SnowMeltAreaView. The
                        ' inner catch then skips both error checks for that row.
                        Dim areaView As SnowMeltAreaView = DirectCast(Grid.Rows(e.RowIndex).DataBoundItem, SnowMeltAreaView)

                        ' The first test always sets or clears the error text. The temperature
                        ' check after it can only set it. For example, with supplemental load
                        ' under the threshold but required supply temperature over the maximum,
                        ' the row still ends with the error.
                        If Not areaView.SourceObject.FloorHeatingPanel.Supplemental Is Nothing Then
                            If areaView.SourceObject.MainHeatingPanel.Supplemental > 10 * UnitPower.Btu_per_Hour Then
                                Grid.Rows(e.RowIndex).ErrorText = "The required water temperature for this panel is above the maximum recommended value."
                            Else
                                Grid.Rows(e.RowIndex).ErrorText = ""
                            End If
                        Else
                            Grid.Rows(e.RowIndex).ErrorText = ""
                        End If

                        'check maximum temp
                        Dim thisAttachmentMethod As AttachmentMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(areaView.SourceObject.FloorHeatingPanel.RadiantPanel.PanelStructure.AttachmentMethod)

                        ' Skipped in drawing-only documents and when no required supply
                        ' temperature exists. The non-short-circuit And evaluates both sides.
                        If (Not areaView.SourceObject.FloorHeatingPanel.RequiredSupplyWaterTemp Is Nothing) And Not areaView.SourceObject.Document.DesignSettings.DrawingOnly Then
                            If areaView.SourceObject.FloorHeatingPanel.RequiredSupplyWaterTemp > thisAttachmentMethod.MaxWaterTemperature Then
                                Grid.Rows(e.RowIndex).ErrorText = "The required water temperature for this panel is above the maximum recommended value."
                            End If
                        End If
                    Catch

                    End Try

                End If
            End If

            'highlight text as needed
            Dim col As DataGridViewColumn = Grid.Columns(e.ColumnIndex)
            Dim row As DataGridViewRow = Grid.Rows(e.RowIndex)
            ' On the new row the bound item is Nothing, DirectCast yields Nothing, and formatting
            ' stops here.
            Dim view As SnowMeltAreaView = DirectCast(row.DataBoundItem, SnowMeltAreaView)
            If view Is Nothing Then Return
            ' Matching on the upper-cased property name makes the checks independent of letter
            ' case in SetupGrid. Columns without a data property name, such as the Circuit Editor,
            ' match no case.
            Select Case col.DataPropertyName.ToUpper
                Case "CIRCUITLENGTHTEXT"
                    Dim thisTubeType As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(view.SourceObject.FloorHeatingPanel.TubeTypeID)

                    Dim thisProjectCategory As ProjectCategoryEnum = App.AW.CurrentDocument.DesignSettings.ProjectCategory

                    ' The length text turns red when the row's longest circuit exceeds the panel's
                    ' warning limit.
                    If view.MaxCircuitLength > view.SourceObject.FloorHeatingPanel.RadiantPanel.CircuitWarningLimit Then
                        e.CellStyle.ForeColor = System.Drawing.Color.Red
                    End If

                    ' A grey background marks customized circuits. Both branches leave the cell
                    ' editable, so the colour is the only difference.
                    If view.SourceObject.FloorHeatingPanel.Circuits.IsCircuitsCustomized Then
                        e.CellStyle.BackColor = System.Drawing.Color.LightGray
                        Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
                    Else
                        Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
                    End If
                Case "REQUIREDSUPPLYWATERTEMP"
                    'check maximum temp
                    Dim thisAttachmentMethod As AttachmentMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(view.SourceObject.FloorHeatingPanel.RadiantPanel.PanelStructure.AttachmentMethod)
                    If view.SourceObject.FloorHeatingPanel.RequiredSupplyWaterTemp > thisAttachmentMethod.MaxWaterTemperature Then
                        e.CellStyle.ForeColor = System.Drawing.Color.Red
                    End If
                ' The same customized-circuit colouring as the length column applies to Area and
                ' Num Circuits.
                Case "AREA", "HEATEDAREA", "NUMCIRCUITS"
                    If view.SourceObject.FloorHeatingPanel.Circuits.IsCircuitsCustomized Then
                        e.CellStyle.BackColor = System.Drawing.Color.LightGray
                        Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
                    Else
                        Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
                    End If
                Case "HEATLOSS", "HEATLOSSUNITTEXT"
                    ' Bold marks an area that has its own manual heat loss while the project as a
                    ' whole is not in manual snow melt load mode.
                    If view.SourceObject.IsManualHeatloss And Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowmeltManualLoad Then
                        ' The bold font is created once from the first qualifying cell's font and
                        ' cached, so later bold cells reuse that family and size.
                        If m_BoldFont Is Nothing Then m_BoldFont = New System.Drawing.Font(e.CellStyle.Font, Drawing.FontStyle.Bold)
                        e.CellStyle.Font = m_BoldFont
                    End If

                Case "SPACINGTEXT"
                    ' Spacing cells follow the same customized-circuit colouring.
                    If view.SourceObject.FloorHeatingPanel.Circuits.IsCircuitsCustomized Then
                        e.CellStyle.BackColor = System.Drawing.Color.LightGray
                        Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
                    Else
                        Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
                    End If
            End Select

        Catch

        End Try

    End Sub

    Private Sub Grid_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        m_Items.SortingResume()
    End Sub

    ''' <summary>
    ''' Errors raised while painting are ignored, so a bad value does not raise a message box on
    ''' each repaint. Other errors show a message box titled with the column header.
    ''' </summary>
    Private Sub Grid_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles Grid.DataError
        If e.Context = DataGridViewDataErrorContexts.Display Then Exit Sub
        If e.ColumnIndex < 0 Then Exit Sub
        Dim header As String = Grid.Columns(e.ColumnIndex).HeaderText
        Dim msg As String
        ' For an out-of-range value only the exception's ParamName is shown. Any other exception
        ' shows its full ToString.
        If TypeOf e.Exception Is System.ArgumentOutOfRangeException Then
            Dim aorex As System.ArgumentOutOfRangeException = CType(e.Exception, ArgumentOutOfRangeException)
            msg = aorex.ParamName
        Else
            msg = e.Exception.ToString
        End If
        MsgBox(msg, , header)
    End Sub

    ''' <summary>
    ''' For an area row, the list holds only the tube types compatible with the panel's attachment
    ''' method, sorted, and an area with no floorplan gets an empty list. Any other bound item,
    ''' including Nothing, gets every tube type the radiant provider knows. Items use tube.Text,
    ''' matching the column's TubeTypeText binding.
    ''' </summary>
    Private Sub MeasureDataViewColumnTubeType_GetComboItems(sender As Object, e As Belderio.UI.DataGridViewColumns.DataGridViewGetComboItemsEventHandlerArgs) Handles m_TubeTypeColumn.GetComboItems


        Dim allTubeTypes As New TubeTypeCollection()
        If TypeOf e.DataSourceItem Is SnowMeltAreaView Then
            Dim AreaView As SnowMeltAreaView = CType(e.DataSourceItem, SnowMeltAreaView)
            If AreaView.SourceObject.Floorplan Is Nothing Then
                'no floorplan?
            Else
                Dim attachmentMethodID As String = AreaView.SourceObject.FloorHeatingPanel.RadiantPanel.PanelStructure.AttachmentMethod
                allTubeTypes.Add(LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(attachmentMethodID).CompatibleTubeTypes)

                allTubeTypes.Sort()

                For Each tube As TubeType In allTubeTypes
                    e.Items.Add(tube.Text, Nothing, Nothing, Nothing)
                Next

            End If

        Else

            For Each tube As TubeType In LoopCADAddOnBase.RadiantProvider.TubeTypes
                e.Items.Add(tube.Text, Nothing, Nothing, Nothing)
            Next

        End If

    End Sub

    ''' <summary>
    ''' Returns no items for the new row, for a row without a floorplan, and when the attachment
    ''' method lookup returns Nothing. Otherwise each value in the attachment method's spacing
    ''' template is offered as text.
    ''' </summary>
    Private Sub MeasureDataViewColumnSpacing_GetComboItems(sender As Object, e As Belderio.UI.DataGridViewColumns.DataGridViewGetComboItemsEventHandlerArgs) Handles m_SpacingCol.GetComboItems

        If e.DataSourceItem Is Nothing Then Return
        If TypeOf e.DataSourceItem Is SnowMeltAreaView Then
            Dim AreaView As SnowMeltAreaView = CType(e.DataSourceItem, SnowMeltAreaView)
            If AreaView.SourceObject.Floorplan Is Nothing Then
                'no floorplan?
            Else
                Dim attachmentMethodID As String = AreaView.SourceObject.FloorHeatingPanel.RadiantPanel.PanelStructure.AttachmentMethod
                Dim thisAttachmentMethod As AttachmentMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(attachmentMethodID)

                If thisAttachmentMethod Is Nothing Then
                    ' I keep getting a NULL reference error here.  I suspect that attachmentMethod is coming back as Nothing
                Else
                    Dim spacingTemplate As MeasureInputTemplate(Of UnitLength)

                    ' An imperial document uses the IMP template and any other unit system uses
                    ' SI, the same choice GetSpacingInputsTemplate makes.
                    If App.AW.CurrentDocument.DesignUnits.UnitSystem = UnitSystem.IMP Then
                        spacingTemplate = thisAttachmentMethod.IMPSpacingInputTemplate
                    Else
                        spacingTemplate = thisAttachmentMethod.SISpacingInputTemplate
                    End If

                    For Each valueItem As MeasureInputValueItem In spacingTemplate.ValueList
                        e.Items.Add(valueItem.Text, Nothing, Nothing, Nothing)
                    Next

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Offers every distinct manifold ID already used by a snow melt area on any floorplan, not
    ''' just this row's floorplan. For example, areas on M1, M2 and M1 give two entries. Each ID
    ''' serves as both the item text and its value.
    ''' </summary>
    Private Sub MeasureDataViewColumn_GetComboItems(sender As Object, e As Belderio.UI.DataGridViewColumns.DataGridViewGetComboItemsEventHandlerArgs) Handles m_ManifoldGroupCol.GetComboItems

        Dim strList As New List(Of String)

        If e.DataSourceItem Is Nothing Then Return
        If TypeOf e.DataSourceItem Is SnowMeltAreaView Then
            'only provide for areas

            For Each floorplan As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
                For Each area As Document.QuickDesignAreaBase In floorplan.QuickSnowMeltDesignAreas
                    Dim str As String = CType(area, QuickSnowMeltArea).FloorHeatingPanel.ManifoldID
                    If Not strList.Contains(str) Then strList.Add(str)

                Next
            Next

            ' The list is ordered by the shared alphanumeric sort before the items are added.
            SortAlphaNum.SortByAlphaNum(Of String)(strList)

            For Each value As String In strList
                e.Items.Add(value, value, Nothing, Nothing)
            Next

        End If

    End Sub

    ''' <summary>
    ''' The new-row placeholder must exist for NewRowIndex to point at a row. Editing starts in
    ''' column 0, the Name cell, with its text selected.
    ''' </summary>
    Private Sub MenuItemAddRoom_Click(sender As System.Object, e As System.EventArgs) Handles AddRoomLabel.Click

        'on entering a new line set the current cell to the first column and begin edit mode
        Grid.CurrentCell = Grid.Rows(Grid.NewRowIndex).Cells(0)
        Grid.BeginEdit(True)

    End Sub

    ''' <summary>
    ''' The confirmation lists each selected row's column 0 value, one per line. Only Yes removes
    ''' rows; No and Cancel leave everything unchanged.
    ''' </summary>
    Private Sub DeleteSelectedLabel_Click(sender As System.Object, e As System.EventArgs) Handles DeleteSelectedLabel.Click

        Dim msg As String = String.Empty
        For Each dgvr As DataGridViewRow In Grid.SelectedRows
            msg += dgvr.Cells(0).Value & vbNewLine
        Next

        Dim res As MsgBoxResult = MsgBox("Delete the following rooms?" & vbNewLine & vbNewLine & msg, MsgBoxStyle.YesNoCancel, "Confirm Delete")
        If res = MsgBoxResult.Yes Then
            For Each dgvr As DataGridViewRow In Grid.SelectedRows
                ' Each selected row's bound view is removed through m_Items, the collection bound
                ' in RefreshView, and a single recalculation follows the loop.
                m_Items.Remove(CType(dgvr.DataBoundItem, SnowMeltAreaView))
            Next
            UpdateCalcs(resetMaterials:=True)
        End If

    End Sub

    ''' <summary>
    ''' Does nothing on the new row. The dialog opens with the panel's current structure, the area's
    ''' structure type and spacing, in standard cooling mode. UpdateCalcs runs whether the dialog
    ''' was confirmed or cancelled. Any exception is swallowed.
    ''' </summary>
    Private Sub MeasureDataViewColumnPanelType_ButtonCustomClick(sender As Object, e As System.EventArgs) Handles m_PanelTypeColumn.ButtonCustomClick

        If Not Grid.CurrentRow.IsNewRow Then

            Try
                Dim AreaView As SnowMeltAreaView = CType(Grid.CurrentRow.DataBoundItem, SnowMeltAreaView)

                If AreaView IsNot Nothing AndAlso
                    Not AreaView.SourceObject.Floorplan Is Nothing Then

                    Dim spacing As Measure(Of UnitLength) = AreaView.SourceObject.FloorHeatingPanel.Spacing
                    Dim panelStructure As RadiantPanelStructure = AreaView.SourceObject.FloorHeatingPanel.RadiantPanel.PanelStructure

                    Dim dlg As New PanelConstructionDialogController
                    dlg.CurrentSpacing = spacing

                    If (dlg.ShowDialog(Me, App.AW.CurrentDocument, panelStructure, _
                                                  AreaView.SourceObject.StructureType, PanelConstructionDialog.PanelDialogCoolingMode.Standard) = Windows.Forms.DialogResult.OK) AndAlso
                                                  dlg.SelectedPanelStructure IsNot Nothing Then

                        ' The new structure is assigned only when the dialog returns OK and a
                        ' structure was selected.
                        AreaView.SourceObject.FloorHeatingPanel.RadiantPanel.PanelStructure = dlg.SelectedPanelStructure
                        ' Writing the name into the active editing control makes the cell show the
                        ' new panel type before the grid rebinds.
                        Me.Grid.EditingControl.Text = dlg.SelectedPanelStructure.Name

                    End If

                    UpdateCalcs(resetMaterials:=True)

                End If
            Catch ex As Exception


            End Try

        End If

    End Sub

    ''' <summary>
    ''' Runs the area wizard command directly. This handler does not recalculate.
    ''' </summary>
    Private Sub AreaCalculatorLabel_Click(sender As System.Object, e As System.EventArgs) Handles AreaCalculatorLabel.Click

        Dim tmpCommand As New DebugShowAreaWizardCommand
        tmpCommand.Execute()

    End Sub

    ''' <summary>
    ''' Does nothing on the new row or for an area without a floorplan. After the properties dialog,
    ''' UpdateCalcs runs without the dirty flags, and RefreshView rebuilds the bound collection and
    ''' recalculates once more.
    ''' </summary>
    Private Sub UnitLoadColumn_ButtonCustomClick(sender As System.Object, e As System.EventArgs) Handles m_UnitLoadCol.ButtonCustomClick

        Dim snowMeltMethodController As ISnowMeltMethodController = LoopCADAddOnBase.Instance.SafeGetSnowMeltMethod(App.AW.CurrentDocument)
        Dim areaView As SnowMeltAreaView = DirectCast(Grid.CurrentRow.DataBoundItem, SnowMeltAreaView)
        If areaView Is Nothing Then Return
        If areaView.SourceObject.Floorplan Is Nothing Then
            Return
        End If


        snowMeltMethodController.ShowPanelProperties(areaView.SourceObject)
        UpdateCalcs(resetMaterials:=False)
        RefreshView()

    End Sub

    ''' <summary>
    ''' Chooses the attachment method's spacing template: imperial documents get IMP, every other
    ''' unit system gets SI. Feeds the circuit editor's spacing input.
    ''' </summary>
    Private Function GetSpacingInputsTemplate(areaView As SnowMeltAreaView) As MeasureInputTemplate(Of UnitLength)

        If App.AW.CurrentDocument.DesignUnits.UnitSystem = UnitSystem.IMP Then
            Return LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(areaView.SourceObject.FloorHeatingPanel.RadiantPanel.PanelStructure.AttachmentMethod).IMPSpacingInputTemplate

        Else
            Return LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(areaView.SourceObject.FloorHeatingPanel.RadiantPanel.PanelStructure.AttachmentMethod).SISpacingInputTemplate
        End If

    End Function

    Private Sub CircuitEditorColumn_ButtonCustomClick(sender As Object, e As EventArgs) Handles m_CircuitEditorCol.Click


        ' Using disposes the editor on every path, including the early return when the current row
        ' has no bound area.
        Using circuitEditor As New SSModeLoopEditor()


        Dim areaView As SnowMeltAreaView = DirectCast(Grid.CurrentRow.DataBoundItem, SnowMeltAreaView)
        If areaView Is Nothing Then Return
        ' The editor receives the row's area, spacing, default spacing, loop, leader and target
        ' lengths, tubing and covered areas, and multi-spacing settings, with the snow melt flag
        ' set.
        Dim input_Data As New SSModeLoopEditor.InputData()


        With input_Data
            .RoomArea = areaView.Area
            .SpacingInputTemplate = GetSpacingInputsTemplate(areaView)
            .PanelSpacing = areaView.Spacing

            .DefaultSpacing = areaView.SourceObject.FloorHeatingPanel.RadiantPanel.GetResetSpacing()

            .PanelLoopLength = areaView.CircuitLength_avg
            .PanelLeaderLength = areaView.LeaderLength
            .PanelTargetLength = areaView.SourceObject.FloorHeatingPanel.TargetLength
            .PanelArea = areaView.SourceObject.FloorHeatingPanel.TubingArea
            .PanelCoveredArea = areaView.SourceObject.FloorHeatingPanel.CoveredArea
            .MultiSpacingSettings = areaView.SourceObject.FloorHeatingPanel.MultiSpacing
            .IsSnowMelt = True
        End With

        circuitEditor.Init(areaView.SourceObject.FloorHeatingPanel.Circuits, input_Data)

        ' Nothing is written back unless the editor returns OK.
        If circuitEditor.ShowDialog = Windows.Forms.DialogResult.OK Then

            'save info
            areaView.SourceObject.FloorHeatingPanel.Circuits = circuitEditor.Output_Data.Circuits


            'update panel values
            areaView.SourceObject.FloorHeatingPanel.NumCircuits = circuitEditor.Output_Data.Circuits.Count
            areaView.SourceObject.FloorHeatingPanel.Circuits.IsCircuitsCustomized = circuitEditor.Output_Data.Circuits.IsCircuitsCustomized

            areaView.SourceObject.FloorHeatingPanel.CoveredArea = circuitEditor.Output_Data.PanelCoveredArea
            areaView.SourceObject.Area = circuitEditor.Output_Data.Circuits.TotalCircuitArea
            ' Tubing area takes the total circuit area when it is below areaView.Area as read at
            ' this point, and areaView.Area otherwise. For example, a total of 400 against 450
            ' gives 400, while a total of 500 gives 450.
            If circuitEditor.Output_Data.Circuits.TotalCircuitArea < areaView.Area Then
                areaView.SourceObject.FloorHeatingPanel.TubingArea = circuitEditor.Output_Data.Circuits.TotalCircuitArea
            Else
                areaView.SourceObject.FloorHeatingPanel.TubingArea = areaView.Area
            End If

            ' The empty Then leaves the existing settings in place. Multi-spacing settings are
            ' copied only when the circuits are multi-spacing and not customized.
            If areaView.SourceObject.FloorHeatingPanel.Circuits.IsMultiSpacing = False Or areaView.SourceObject.FloorHeatingPanel.Circuits.IsCircuitsCustomized = True Then
            Else
                areaView.SourceObject.FloorHeatingPanel.MultiSpacing = circuitEditor.Output_Data.MultiSpacingSettings
            End If

            UpdateCalcs(resetMaterials:=True)
            Me.Grid.Refresh()
        End If


        End Using
    End Sub
    Private Sub CircuitAssignmentLabelX_Click(sender As System.Object, e As System.EventArgs) Handles CircuitAssignmentLabelX.Click

        Try
            ' The dialog works on clones of every circuit and the list of manifold IDs in the
            ' drawing. The selected row's manifold ID is passed so the dialog can start from it.
            Using CircuitAssignmentDlg As New SSModeCircuitAssignmentDialog()
            Dim newManifoldIDs As New List(Of String) 'This list will contain the list of manifold ids found in the drawing
            Dim oldCircuits As New Document.QuickCircuitsCollection  'This will contain the original circuits in the drawing
            Dim selectedAreaManifoldID As String = String.Empty  'this will hold the manifold id of the selected row

            newManifoldIDs = App.AW.CurrentDocument.AllQuickDesignPanels.ManifoldIDs

            'Saving the old circuits into oldCircuits object
            For Each circuit As QuickCircuit In App.AW.CurrentDocument.AllQuickDesignPanels.Circuits
                oldCircuits.Add(circuit.Clone)
            Next

            'Get the ManifoldID of the selected Row
            Try
                ' If reading the current row fails, or no row is bound, the selected manifold ID
                ' stays empty.
                Dim areaView As SnowMeltAreaView = DirectCast(Grid.CurrentRow.DataBoundItem, SnowMeltAreaView)
                If Not areaView Is Nothing Then selectedAreaManifoldID = areaView.ManifoldID
            Catch

            End Try

            CircuitAssignmentDlg.Init(newManifoldIDs, oldCircuits, selectedAreaManifoldID, App.AW.CurrentDocument)
            If CircuitAssignmentDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                'Saving the changes to the manifoldIDs of the original circuits in the drawing
                For Each circuit As QuickCircuit In oldCircuits
                    If App.AW.CurrentDocument.AllQuickDesignPanels.Circuits.Contains(circuit.ID.ToString) Then
                        App.AW.CurrentDocument.AllQuickDesignPanels.Circuits(circuit.ID.ToString).CustomManifoldID = circuit.CustomManifoldID
                    End If
                Next circuit

                UpdateCalcs(resetMaterials:=True)
                Me.Grid.Refresh()
            End If
            End Using
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Works only when exactly one row is selected. Customized circuits need a Yes to the warning
    ''' before reset; uncustomized ones reset at once. Both paths reset circuits, then tubing area,
    ''' then recalculate and repaint.
    ''' </summary>
    Private Sub ResetButton_Click(sender As System.Object, e As System.EventArgs) Handles ResetButton.Click
        If Me.Grid.SelectedRows.Count = 1 Then
            Dim SpreadsheetView As SnowMeltAreaView = DirectCast(Me.Grid.SelectedRows(0).DataBoundItem, SnowMeltAreaView)
            If Not SpreadsheetView Is Nothing Then
                If SpreadsheetView.SourceObject.FloorHeatingPanel.Circuits.IsCircuitsCustomized Then
                    Dim msgResponse As MsgBoxResult = MsgBox("The circuits in the selected area have been custom edited.  If you continue the custom edits will be lost." & vbCrLf & vbCrLf & "Do you want to continue?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNoCancel, "Reset Panel")

                    If msgResponse = MsgBoxResult.Yes Then
                        'Update the selected area and reflect changes in the graphic.
                        SpreadsheetView.SourceObject.FloorHeatingPanel.ResetCircuitsToDefaults()
                        SpreadsheetView.SourceObject.FloorHeatingPanel.ResetTubingArea()
                        UpdateCalcs(resetMaterials:=True)
                        Me.Grid.Refresh()

                    End If
                Else
                    'Update the selected area and reflect changes in the graphic.
                    SpreadsheetView.SourceObject.FloorHeatingPanel.ResetCircuitsToDefaults()
                    SpreadsheetView.SourceObject.FloorHeatingPanel.ResetTubingArea()
                    UpdateCalcs(resetMaterials:=True)
                    Me.Grid.Refresh()
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' The collection currently bound to the grid, replaced by each RefreshView. Delete removes
    ''' rows through it.
    ''' </summary>
    Private WithEvents m_Items As QuickSnowMeltAreaCollectionCombined
    Private WithEvents m_TubeTypeColumn As Belderio.UI.DataGridViewColumns.DataGridViewCustomComboColumn
    Private WithEvents m_SpacingCol As Belderio.UI.DataGridViewColumns.DataGridViewCustomComboColumn
    ''' <summary>
    ''' Assigning a new instance to a WithEvents field moves its Handles subscriptions to that
    ''' instance. This is how the combo, button and click handlers keep working after each SetupGrid
    ''' rebuild, and why the instance created here is replaced at the first rebuild.
    ''' </summary>
    Private WithEvents m_ManifoldGroupCol As New Belderio.UI.DataGridViewColumns.DataGridViewCustomComboColumn
    Private WithEvents m_NumCircuitsCol As DevComponents.DotNetBar.Controls.DataGridViewIntegerInputColumn
    Private WithEvents m_PanelTypeColumn As Belderio.UI.DataGridViewColumns.DataGridViewReadonlyTextWithButtonColumn
    Private WithEvents m_UnitLoadCol As DevComponents.DotNetBar.Controls.DataGridViewTextBoxDropDownColumn
    Private WithEvents m_CircuitEditorCol As DevComponents.DotNetBar.Controls.DataGridViewButtonXColumn
    Private m_RequiredSupplyTempColumn As Belderio.UI.MeasureDataViewColumn
    Private m_RequiredAvgTempColumn As Belderio.UI.MeasureDataViewColumn
    ''' <summary>
    ''' Cached bold font shared by every bold heat loss cell that CellFormatting paints.
    ''' </summary>
    Private m_BoldFont As System.Drawing.Font

    ''' <summary>
    ''' These four fields record the settings used at the last SetupGrid; ShowStep compares them to
    ''' the document to decide on a rebuild.
    ''' </summary>
    Private _forceGridSetupIsSIUnits As UnitSystem
    Private _forceGridSetupIsDrawingOnly As Boolean
    Private _forceGridSetupIsSnowMeltMethodID As String
    Private _forceGridSetupIsSnowmeltManualLoad As Boolean

End Class
