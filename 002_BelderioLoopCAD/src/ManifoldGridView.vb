' Shows every manifold in the current CAD document as one editable grid row and runs a full design
' recalculation after each edit. The host calls ShowStep, which rebuilds the columns from the
' current document settings only when those settings have changed, then calls RefreshView to bind
' a fresh row collection. Cell edits, the manifold selection dialog and the S/R tube drop-down all
' end in UpdateCalcs, which marks the document and quotation dirty and calls UpdateDesignFull.
' CellEnter decides per cell whether the current row's manifold may be edited in that column. The
' columns and the bound collection are held in fields so that the handlers can recognise their
' column by reference.
Imports System.ComponentModel
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Heatloss.UI
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.UI
Imports Belderio.UI.DataGridViewColumns
Imports Belderio.Units

Public Class ManifoldGridView
    Implements IViewInterface

    ''' <summary>
    ''' Bound row collection. Setting it to Nothing makes the next RefreshView rebind the grid,
    ''' whatever the row count.
    ''' </summary>
    Private WithEvents m_Items As ManifoldGridViewRow.ManifoldGridViewRowCollection
    ''' <summary>
    ''' WithEvents column fields let the handlers below tell which column raised an event by
    ''' comparing references.
    ''' </summary>
    Private WithEvents m_FluidCol As DataGridViewCustomComboColumn
    Private WithEvents m_CoolingDeltaTCol As DataGridViewCustomComboColumn
    Private WithEvents m_HeatingDeltaTCol As DataGridViewCustomComboColumn
    Private WithEvents m_ManifoldTypeCol As DataGridViewReadonlyTextWithButtonColumn
    Private WithEvents m_SR_TubeTypeCol As DataGridViewReadonlyTextWithButtonColumn
    Private WithEvents m_SR_LengthCol As MeasureDataViewColumn
    ''' <summary>
    ''' Created only when S/R piping is enabled. Its ControlHidden event triggers a recalculation
    ''' once the user closes the tube drop-down.
    ''' </summary>
    Private WithEvents m_TubeTypeControl As SRTubingDropDownControl

    ''' <summary>
    ''' These six fields, down to m_SupplyReturnEnabled, are written only in InitGridColumns.
    ''' </summary>
    Private m_DisplayUnitSystem As UnitSystem
    Private m_ManifoldMethodID As String
    Private m_DrawingOnlyStatus As Boolean

    Private m_ShowSnowMelt As Boolean
    Private m_CoolingEnabled As Boolean
    Private m_SupplyReturnEnabled As Boolean
    ''' <summary>
    ''' Shared suffix for both ΔT column headers.
    ''' </summary>
    Private m_DeltaTText As String = "ΔT"
    ''' <summary>
    ''' Declared with no As clause, so the result is typed Object; InitGridColumns wraps it in CStr.
    ''' The markup holds placeholder tokens such as &lt;LENGTHUNIT&gt;, and each is replaced with
    ''' the unit symbol of the matching input template, so the footer follows the document's units.
    ''' </summary>
    Friend Shared Function GetInfoTipText()
        Dim s = "*<b>S/R Length</b> accounts for only one way piping.  To account for the supply and return sides of the distribution piping, 2X this value will be added."
        s &= "<br></br><br></br>"
        s &= "UNITS:  <span padding='20,20,0,0'>Length - <b><LENGTHUNIT></b></span>     <span padding='20,20,0,0'>Temperature - <b><TEMPUNIT></b></span>    <span padding='20,20,0,0'>Load/Loss - <b><LOADUNIT></b></span>     <span padding='20,20,0,0'>Flow Rate - <b><FLOWUNIT></b></span>    <span padding='20,20,0,0'>Head Loss - <b><HEADLOSSUNIT></b></span>"
        ' Length, temperature and load symbols come from the application-wide templates, while
        ' flow and head loss come from the add-on's own templates.
        s = s.Replace("<LENGTHUNIT>", App.AW.MeasureInputTemplates.GenericLengthTemplate.Unit.Symbol)
        s = s.Replace("<TEMPUNIT>", App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.Unit.Symbol)
        s = s.Replace("<LOADUNIT>", App.AW.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol)
        s = s.Replace("<FLOWUNIT>", LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Unit.Symbol)
        s = s.Replace("<HEADLOSSUNIT>", LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.Symbol)
        Return s
    End Function


    ''' <summary>
    ''' Builds the full column set in display order. Some columns depend on the cooling and S/R
    ''' settings, so the number and position of columns can differ between builds.
    ''' </summary>
    Private Sub InitGridColumns()
        Me.FooterLabel.Text = CStr(GetInfoTipText())
        Dim sa As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleCenter

        ' These values are cached so ShowStep can tell when the columns must be rebuilt.
        m_DisplayUnitSystem = App.AW.CurrentDocument.DesignUnits.UnitSystem
        m_ManifoldMethodID = App.AW.CurrentDocument.DesignSettings.HeatlossMethodID
        m_DrawingOnlyStatus = App.AW.CurrentDocument.DesignSettings.DrawingOnly
        m_ShowSnowMelt = App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject
        m_CoolingEnabled = App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled
        m_SupplyReturnEnabled = LoopCADAddOnBase.Instance.IsSupplyReturnEnabled

        ' Clearing first keeps repeated rebuilds from stacking duplicate columns. With
        ' auto-generation off, binding the row collection adds no columns for the row type's other
        ' public properties.
        Me.Grid.Columns.Clear()
        Me.Grid.AutoGenerateColumns = False

        'Name
        Dim name As New DataGridViewTextBoxColumn
        name.HeaderText = "Name"
        name.DataPropertyName = "Name"
        name.Width = 120
        name.Visible = True
        ' The frozen Name column is added first so that it stays pinned at the left edge while the
        ' rest scroll horizontally.
        name.Frozen = True
        Me.Grid.Columns.Add(name)

        'Manifold Type
        m_ManifoldTypeCol = New DataGridViewReadonlyTextWithButtonColumn
        With m_ManifoldTypeCol
            .HeaderText = "Manifold Type"
            .DataPropertyName = "ManifoldTypeName"
            .Visible = True
            .ReadOnly = False
            ' The custom button opens the manifold selection dialog through
            ' m_ManifoldTypeCol_ButtonCustomClick. The text itself is only displayed.
            .ButtonCustom.Enabled = True
            .ButtonCustom.Visible = True
            .Width = 300
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DisplayControlForCurrentCellOnly = False
        End With
        Me.Grid.Columns.Add(m_ManifoldTypeCol)

        '# of Circuits
        Dim numCirc As New DataGridViewTextBoxColumn
        With numCirc
            .HeaderText = "# of Circuits"
            .DataPropertyName = "NumberOfCircuits"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Width = 75
            .Visible = True
            .Frozen = False
        End With
        Me.Grid.Columns.Add(numCirc)

        '# of Actuators
        Dim numActuators As New DataGridViewTextBoxColumn
        With numActuators
            .HeaderText = "# of Actuators"
            .DataPropertyName = "NumberOfActuators"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Width = 75
            .Visible = True
            .Frozen = False
        End With
        Me.Grid.Columns.Add(numActuators)

        'Height Above Floor
        Dim height As New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.CeilingHeightInputTemplate)
        With height
            .HeaderText = "Height Above Floor"
            .DataPropertyName = "HeightAboveFloor"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Width = 75
            .Visible = True
            .Frozen = False
        End With
        Me.Grid.Columns.Add(height)

        'Flow Rate
        Dim zoneFlow As New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate)
        With zoneFlow
            .HeaderText = "Flow Rate"
            .DataPropertyName = "TotalFlow"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Width = 75
            .Visible = True
            .Frozen = False
        End With
        Me.Grid.Columns.Add(zoneFlow)

        'Heating Load
        Dim heatLoad As New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
        With heatLoad
            .HeaderText = "Heating Load"
            .DataPropertyName = "TotalLoad_Heating"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Width = 75
            .Visible = True
            .Frozen = False
        End With
        Me.Grid.Columns.Add(heatLoad)

        'Cooling Load
        Dim coolLoad As New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
        With coolLoad
            .HeaderText = "Cooling Load"
            .DataPropertyName = "TotalLoad_Cooling"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Width = 75
            .Visible = True
            .Frozen = False
        End With
        If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
            Me.Grid.Columns.Add(coolLoad)
        End If

        'Max Head Loss
        Dim maxHead As New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)
        With maxHead
            .HeaderText = "Max Head Loss"
            .DataPropertyName = "MaxHeadLoss"
            .DefaultCellStyle.Alignment = sa
            .HeaderCell.Style.Alignment = sa
            .Width = 75
            .Visible = True
            .Frozen = False
        End With
        Me.Grid.Columns.Add(maxHead)

        'Circuit Max Head Loss
        Dim maxCirc As New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)
        With maxCirc
            .HeaderText = "Max Circuit Head Loss"
            .DataPropertyName = "MaxCircuitHeadloss"
            .DefaultCellStyle.Alignment = sa
            .HeaderCell.Style.Alignment = sa
            .Width = 75
            .Visible = True
            .Frozen = False
        End With
        Me.Grid.Columns.Add(maxCirc)

        'Body Head Loss
        Dim manArea As New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)
        With manArea
            .HeaderText = "Body Head Loss"
            .DataPropertyName = "ManifoldBodyHeadLoss"
            .DefaultCellStyle.Alignment = sa
            .HeaderCell.Style.Alignment = sa
            .Width = 75
            .Visible = True
            .Frozen = False
        End With
        Me.Grid.Columns.Add(manArea)

        'S/R Head Loss
        If LoopCADAddOnBase.Instance.IsSupplyReturnEnabled Then
            Dim sr_headLoss As New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)
            With sr_headLoss
                .HeaderText = "S/R Head Loss"
                .DataPropertyName = "SR_Headloss"
                .DefaultCellStyle.Alignment = sa
                .HeaderCell.Style.Alignment = sa
                .Width = 75
                .Visible = True
                .Frozen = False
            End With
            Me.Grid.Columns.Add(sr_headLoss)

            'Supply Return Length
            Me.m_SR_LengthCol = New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.CircuitLeaderLengthTemplate)
            With Me.m_SR_LengthCol
                .HeaderText = "S/R Length"
                .DataPropertyName = "SR_Length"
                .DefaultCellStyle.Alignment = sa
                .HeaderCell.Style.Alignment = sa
                .Width = 75
                .Visible = True
                .Frozen = False
            End With
            Me.Grid.Columns.Add(Me.m_SR_LengthCol)

            Me.m_SR_TubeTypeCol = New DataGridViewReadonlyTextWithButtonColumn
            With Me.m_SR_TubeTypeCol
                .HeaderText = "S/R Tube Type"
                .DataPropertyName = "SR_TubeTypeName"
                .Width = 175
                .Visible = True
                .Frozen = False
                ' The drop-down button shows m_TubeTypeControl, which is initialised for the
                ' current row in m_SR_TubeTypeCol_ButtonDropDownClick before it opens.
                .ButtonDropDown.Enabled = True
                .ButtonDropDown.Visible = True
                .ReadOnly = False
                .HeaderCell.Style.Alignment = sa

                Me.m_TubeTypeControl = New SRTubingDropDownControl
                .DropDownControl = m_TubeTypeControl
            End With
            Me.Grid.Columns.Add(Me.m_SR_TubeTypeCol)
        End If

        'Heating Supply Temp
        Dim heatWaterTemp As New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
        With heatWaterTemp
            .HeaderText = "Heating Supply Temp"
            .DataPropertyName = "SupplyTemperature_Heating"
            .DefaultCellStyle.Alignment = sa
            .HeaderCell.Style.Alignment = sa
            .Width = 75
            .Visible = True
            .Frozen = False
        End With
        Me.Grid.Columns.Add(heatWaterTemp)

        'Cooling Supply Temp
        Dim coolWaterTemp As New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.CoolingWaterTemperatureTemplate)
        With coolWaterTemp
            .HeaderText = "Cooling Supply Temp"
            .DataPropertyName = "SupplyTemperature_Cooling"
            .Width = 75
            .DefaultCellStyle.Alignment = sa
            .HeaderCell.Style.Alignment = sa
            .Visible = True
            .Frozen = False
        End With
        If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
            Me.Grid.Columns.Add(coolWaterTemp)
        End If

        'Cooling DeltaT
        Me.m_CoolingDeltaTCol = New DataGridViewCustomComboColumn
        With m_CoolingDeltaTCol
            .HeaderText = "Cooling " & Me.m_DeltaTText
            .DataPropertyName = "DeltaT_CoolingText"
            .Width = 75
            ' DropDown style lets the user type a ΔT that is not in the list. The Fluid column's
            ' DropDownList style limits the choice to the listed names.
            .ComboStyle = ComboBoxStyle.DropDown
            .DefaultCellStyle.Alignment = sa
            .HeaderCell.Style.Alignment = sa
            .Visible = True
            .Frozen = False
        End With
        If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
            Me.Grid.Columns.Add(m_CoolingDeltaTCol)
        End If

        'Heating DeltaT
        Me.m_HeatingDeltaTCol = New DataGridViewCustomComboColumn
        With Me.m_HeatingDeltaTCol
            .HeaderText = "Heating " & Me.m_DeltaTText
            .DataPropertyName = "DeltaT_HeatingText"
            .Width = 75
            .ComboStyle = ComboBoxStyle.DropDown
            .DefaultCellStyle.Alignment = sa
            .HeaderCell.Style.Alignment = sa
            .Visible = True
            .Frozen = False
            .ReadOnly = False
        End With
        Me.Grid.Columns.Add(m_HeatingDeltaTCol)

        'Fluid
        Me.m_FluidCol = New DataGridViewCustomComboColumn
        With m_FluidCol
            .HeaderText = "Fluid"
            .DataPropertyName = "FluidText"
            .ComboStyle = ComboBoxStyle.DropDownList
            .Width = 150
            .Visible = True
            .Frozen = False
        End With
        Me.Grid.Columns.Add(m_FluidCol)

        'Average Circuit Length
        Dim avgCircuitLength As New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
        With avgCircuitLength
            .HeaderText = "Avg Circuit Length"
            .DataPropertyName = "AvgCircuitLength"
            .DefaultCellStyle.Alignment = sa
            .HeaderCell.Style.Alignment = sa
            .Width = 75
            .Visible = True
            .Frozen = False
        End With
        Me.Grid.Columns.Add(avgCircuitLength)

        'Circuit Lengths
        Dim circLengths As New DataGridViewTextBoxColumn
        With circLengths
            .HeaderText = "Circuit Lengths"
            .DataPropertyName = "CircuitLengths"
            .DefaultCellStyle.Alignment = sa
            .HeaderCell.Style.Alignment = sa
            .Width = 150
            .Visible = True
            .Frozen = False
        End With
        Me.Grid.Columns.Add(circLengths)

        ' Only column-level ReadOnly as set during the build is checked here. Cells made read-only
        ' later in CellEnter keep their normal background.
        For Each column As DataGridViewColumn In Me.Grid.Columns
            If column.ReadOnly Then
                column.DefaultCellStyle.BackColor = Color.FromArgb(255, 230, 230, 230)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Called by the host each time the step is shown.
    ''' </summary>
    Public Sub ShowStep() Implements IViewInterface.ShowStep
        ' Columns are rebuilt only when there are none yet or when one of the settings cached
        ' by InitGridColumns has changed since they were built. Otherwise the existing columns and
        ' their handlers are reused.
        If Me.Grid.Columns.Count = 0 _
            Or Me.m_DisplayUnitSystem <> App.AW.CurrentDocument.DesignUnits.UnitSystem _
            Or Me.m_ManifoldMethodID <> App.AW.CurrentDocument.DesignSettings.HeatlossMethodID _
            Or Me.m_DrawingOnlyStatus <> App.AW.CurrentDocument.DesignSettings.DrawingOnly _
            Or Me.m_ShowSnowMelt <> App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject _
            Or Me.m_CoolingEnabled <> App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled _
            Or Me.m_SupplyReturnEnabled <> LoopCADAddOnBase.Instance.IsSupplyReturnEnabled Then
            ' Any one difference is enough. For example, switching the design units from imperial
            ' to metric rebuilds every measure column.
            InitGridColumns()
        End If

        Try
            ' Scrolls so that the third column (# of Circuits) sits next to the frozen Name
            ' column. The setter can throw, for example when the grid has no displayable column at
            ' that index, and the failure is ignored so that the step still appears.
            Me.Grid.FirstDisplayedScrollingColumnIndex = 2
        Catch
        End Try

        ' Forces RefreshView to bind the new collection even when the manifold count has not
        ' changed.
        Me.m_Items = Nothing
        RefreshView()
        Me.Visible = True
    End Sub
    Public Sub HideStep() Implements IViewInterface.HideStep
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Only checks for a current document and then returns; nothing is saved or validated on
    ''' leaving.
    ''' </summary>
    Public Sub LeaveStep() Implements IViewInterface.LeaveStep
        Try
            If App.AW.CurrentDocument Is Nothing Then Exit Sub
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Produces one row per manifold, in floorplan order and then manifold order within each
    ''' floorplan. For example, floorplans with 2 and 3 manifolds give 5 rows, and a document with
    ''' no manifolds gives an empty collection.
    ''' </summary>
    Public Function BuildManifoldViewCollection(document As CADDocument) As ManifoldGridViewRow.ManifoldGridViewRowCollection
        Dim mgvrc As New ManifoldGridViewRow.ManifoldGridViewRowCollection

        For Each fp As Belderio.CAD.Document.FloorplanDrawing In document.Floorplans
            For Each manifold In fp.Manifolds
                Dim mgvr As New ManifoldGridViewRow(manifold)
                mgvrc.Add(mgvr)
            Next
        Next

        Return mgvrc
    End Function
    ''' <summary>
    ''' A new collection is always built, but it replaces the bound one only when nothing is bound
    ''' or the row count differs. For example, going from 4 to 5 manifolds rebinds, while an edit
    ''' that keeps 4 rows keeps the existing row objects and only repaints.
    ''' </summary>
    Public Sub RefreshView() Implements IViewInterface.RefreshView
        Dim rows As ManifoldGridViewRow.ManifoldGridViewRowCollection = BuildManifoldViewCollection(App.AW.CurrentDocument)

        If Me.m_Items Is Nothing Then
            Me.m_Items = rows
            Me.Grid.DataSource = Me.m_Items
        Else
            If rows.Count <> m_Items.Count Then
                Me.m_Items = rows
                Me.Grid.DataSource = Me.m_Items
            End If
        End If

        Me.Grid.Refresh()
    End Sub
    ''' <summary>
    ''' Always returns True, so this step never blocks navigation away from it.
    ''' </summary>
    Public Function ValidateStep() As Boolean Implements IViewInterface.ValidateStep
        Return True
    End Function

    Private Sub m_FluidCol_GetComboItems(sender As Object, e As DataGridViewGetComboItemsEventHandlerArgs) Handles m_FluidCol.GetComboItems
        ' Manifold rows are offered the fluid names from the add-on's fluid list. Any other bound
        ' item type is offered the provider's tube type texts instead.
        If TypeOf (e.DataSourceItem) Is ManifoldGridViewRow Then
            For Each fluidItem As Fluid In LoopCADAddOnBase.Instance.FluidTypeList
                e.Items.Add(fluidItem.Name)
            Next
        Else
            For Each type In LoopCADAddOnBase.RadiantProvider.TubeTypes
                e.Items.Add(type.Text)
            Next
        End If
    End Sub
    ''' <summary>
    ''' One handler serves both ΔT columns, and sender selects the template. Heating uses
    ''' DesignDeltaTUnitTemplate and cooling uses CoolingDesignDeltaTUnitTemplate, so the two lists
    ''' can hold different values.
    ''' </summary>
    Private Sub m_HeatingDeltaTCol_GetComboItems(sender As Object, e As DataGridViewGetComboItemsEventHandlerArgs) Handles m_CoolingDeltaTCol.GetComboItems, m_HeatingDeltaTCol.GetComboItems
        If sender Is Me.m_HeatingDeltaTCol Then
            Dim template = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate

            For Each value As MeasureInputValueItem In template.ValueList
                e.Items.Add(value.Text)
            Next
        End If

        If sender Is Me.m_CoolingDeltaTCol Then
            Dim template = LoopCADAddOnBase.MeasureInputTemplates.CoolingDesignDeltaTUnitTemplate

            For Each value As MeasureInputValueItem In template.ValueList
                e.Items.Add(value.Text)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Runs before editing starts, so the ReadOnly flags it sets decide whether the cell the user
    ''' just entered can be edited.
    ''' </summary>
    Private Sub m_DataGridView_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellEnter
        Dim row As DataGridViewRow = Me.Grid.Rows(e.RowIndex)
        Dim col As DataGridViewColumn = Me.Grid.Columns(e.ColumnIndex)

        If Not (row Is Nothing) AndAlso Not (col Is Nothing) Then
            Dim cell As DataGridViewCell = Me.Grid(e.ColumnIndex, e.RowIndex)

            ' Cooling ΔT is locked unless the row's primary design mode is MinMaxFlow. Heating ΔT
            ' is locked unless the mode is Standard. These two branches only ever set ReadOnly to
            ' True.
            If col Is Me.m_CoolingDeltaTCol Then
                If Me.Grid.CurrentRow.DataBoundItem IsNot Nothing Then
                    Dim mgr As ManifoldGridViewRow = DirectCast(Me.Grid.CurrentRow.DataBoundItem, ManifoldGridViewRow)
                    If mgr.PrimaryDesignMode <> RadiantDesignMode.MinMaxFlow Then
                        cell.ReadOnly = True
                    End If
                End If
            ElseIf col Is Me.m_HeatingDeltaTCol Then
                If Me.Grid.CurrentRow.DataBoundItem IsNot Nothing Then
                    Dim mgr As ManifoldGridViewRow = DirectCast(Me.Grid.CurrentRow.DataBoundItem, ManifoldGridViewRow)
                    If mgr.PrimaryDesignMode <> RadiantDesignMode.Standard Then
                        cell.ReadOnly = True
                    End If
                End If
            ElseIf col Is Me.m_SR_LengthCol Then
                Dim mgr As ManifoldGridViewRow = DirectCast(Me.Grid.CurrentRow.DataBoundItem, ManifoldGridViewRow)
                ' S/R length is locked when the manifold's supply/return piping comes from the
                ' pipe network.
                If mgr IsNot Nothing AndAlso mgr.SR_IsPipeNetworkSR Then
                    cell.ReadOnly = True
                End If
            ElseIf col Is Me.m_SR_TubeTypeCol Then
                Dim mgr As ManifoldGridViewRow = DirectCast(Me.Grid.CurrentRow.DataBoundItem, ManifoldGridViewRow)
                ' The zero is a length measure, so the test does not depend on display units. A
                ' row with 0 ft of S/R piping cannot pick a tube type, while a row with 25 ft (or
                ' its metric equal) can.
                If mgr IsNot Nothing AndAlso mgr.SR_Length > 0.0 * UnitLength.Feet Then
                    cell.ReadOnly = False
                Else
                    cell.ReadOnly = True
                End If
            End If
        End If
    End Sub

    Private Sub m_ManifoldTypeCol_ButtonCustomClick(sender As Object, e As EventArgs) Handles m_ManifoldTypeCol.ButtonCustomClick
        ' The new-row placeholder has no bound manifold to configure.
        If Me.Grid.CurrentRow.IsNewRow Then
            Exit Sub
        End If

        Try
            Dim manifoldRow As ManifoldGridViewRow = DirectCast(Me.Grid.CurrentRow.DataBoundItem, ManifoldGridViewRow)

            If manifoldRow IsNot Nothing Then
                Dim isSnowMelt As Boolean = manifoldRow.IsSnowMelt
                ' The dialog opens on the manifold's current settings and is told whether it is a
                ' snow-melt manifold. Only an OK result changes the settings, and any exception
                ' from the dialog or assignment is swallowed.
                Dim result As ManifoldSelectionDialogResult = LoopCADAddOnBase.RadiantProvider.SelectManifold(manifoldRow.ManifoldSettings, isSnowMelt)
                If result.DialogResult = DialogResult.OK Then
                    manifoldRow.ManifoldSettings = result.Selection
                    ' A new manifold type can change head losses and circuit data, so the whole
                    ' design is recalculated.
                    UpdateCalcs(True)
                End If
            End If
        Catch
        End Try
    End Sub
    Private Sub m_SR_TubeTypeCol_ButtonDropDownClick(sender As Object, e As CancelEventArgs) Handles m_SR_TubeTypeCol.ButtonDropDownClick
        Dim control As SRTubingDropDownControl = DirectCast(Me.m_SR_TubeTypeCol.DropDownControl, SRTubingDropDownControl)
        ' Points the drop-down control at the current row's manifold before it is shown.
        control.Init(DirectCast(Me.Grid.CurrentRow.DataBoundItem, ManifoldGridViewRow))
    End Sub

    Private Sub Grid_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellValueChanged
        ' A row index of -1 means a header cell changed, which has no manifold behind it.
        If e.RowIndex = -1 Then
            Exit Sub
        End If

        ' Every committed cell edit triggers a full design update.
        UpdateCalcs(True)
    End Sub

    ''' <summary>
    ''' When resetMaterials is True, the document and its quotation are both flagged dirty before
    ''' the design is recalculated. Every call in this class passes True. The view is then repainted
    ''' so that derived columns such as flow and head loss show the new results.
    ''' </summary>
    Public Sub UpdateCalcs(ByVal resetMaterials As Boolean)
        If App.AW.CurrentDocument Is Nothing Then
            Exit Sub
        End If

        If resetMaterials Then
            App.AW.CurrentDocument.IsDirty = True
            App.ApplicationWorkspace.CurrentDocument.Quotation.IsDirty = True
        End If

        App.AW.UpdateDesignFull()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Fires when the S/R tube drop-down closes, which is when the tube choice takes effect for the
    ''' design.
    ''' </summary>
    Private Sub m_TubeTypeControl_ControlHidden(sender As Object, e As GridDropDownControlEventArgs) Handles m_TubeTypeControl.ControlHidden
        UpdateCalcs(True)
    End Sub

    Private ReadOnly Property ID As String Implements IViewInterface.ID
        Get
            ' Fixed identifier the host uses for this view.
            Return "MANIFOLDGRID"
        End Get
    End Property
    Private ReadOnly Property Title As String Implements IViewInterface.Title
        Get
            Return "Manifold Design"
        End Get
    End Property
    Private ReadOnly Property Image As Image Implements IViewInterface.Image
        Get
            Return ToolIcons.Table_32
        End Get
    End Property
    Private ReadOnly Property Control As Control Implements IViewInterface.Control
        Get
            Return Me
        End Get
    End Property

    Private ReadOnly Property ToolPalettes As ToolPaletteCollection Implements IViewInterface.ToolPalettes
        Get
            ' A new, empty palette collection is returned on every read, so this view contributes
            ' no tool palettes.
            Return New ToolPaletteCollection
        End Get
    End Property

    Private ReadOnly Property IsVisible As Boolean Implements IViewInterface.IsVisible
        Get
            ' Shown exactly when enabled, so the view is visible only for HVAC documents.
            Return Me.IsEnabled
        End Get
    End Property
    Private ReadOnly Property IsEnabled As Boolean Implements IViewInterface.IsEnabled
        Get
            ' When no document is open, IsEnabled returns False instead of failing.
            If App.AW.CurrentDocument IsNot Nothing AndAlso App.AW.CurrentDocument.DocumentType = Belderio.CAD.Document.DocumentType.HVAC Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Private ReadOnly Property HelpTopicID() As String Implements IViewInterface.HelpTopicID
        Get
            ' An empty string is returned, so no help topic is linked to this view.
            Return String.Empty
        End Get
    End Property
End Class
