' Runs a modal dialog for editing the quick circuits of one panel or snow-melt area in a grid,
' with optional two-spacing circuits. Init clones the caller's circuits and copies the
' multi-spacing settings into OutputData, so all edits land on those copies and the caller's
' objects stay untouched until it reads Output_Data. Grid edits, circuit-count changes, Reset and
' the multiple-spacing dialog all change OutputData.Circuits and then go through _Setup_Data and
' UpdateAreaMeasure. UpdateAreaMeasure recomputes the unheated area and pushes it through the
' nested Binder to the bound labels. The _internalUpdate flag must be set around any code that
' writes the circuit-count control, or its ValueChanged handler rebuilds the circuits. OK checks
' the circuit area total against the room area before it sets DialogResult and hides the form.
Imports System.ComponentModel
Imports Belderio.Radiant
Imports Belderio.UI
Imports Belderio.UI.DataGridViewColumns
Imports Belderio.CAD.Document
Imports Belderio.Units
Imports System.Drawing.Drawing2D
Imports DevComponents.Editors.DateTimeAdv
Imports Belderio.CAD.Application
Imports System.ComponentModel.Design

''' <summary>
''' Callers must call Init before showing the dialog, and read Output_Data only after DialogResult
''' comes back OK.
''' </summary>
Public Class SSModeLoopEditor

    Sub New()
        Me.InitializeComponent()

        ' OutputData's constructor already creates an empty circuit collection; Init replaces it
        ' with a clone of the caller's collection.
        _outputData = New OutputData

    End Sub

#Region "Grid Columns"
    Dim WithEvents _TotalAreaCol As MeasureDataViewColumn
    Dim WithEvents _PrimaryAreaCol As MeasureDataViewColumn
    Dim WithEvents _PrimarySpacingCol As DataGridViewMeasureComboColumn
    Dim WithEvents _SecondaryAreaCol As MeasureDataViewColumn
    Dim WithEvents _SecondarySpacingCol As DataGridViewMeasureComboColumn
    Dim WithEvents _TotalLengthInPanelLengthCol As MeasureDataViewColumn
    Dim WithEvents _AvgSpacingCol As MeasureDataViewColumn

#End Region

    ''' <summary>
    ''' WithEvents binder whose properties expose _areaMeasure and the circuit area total to the
    ''' bound labels.
    ''' </summary>
    Dim WithEvents _binder As Binder
    ''' <summary>
    ''' Room area minus total circuit area, recomputed in UpdateAreaMeasure; positive means unheated
    ''' area remains, negative means the circuits claim more than the room.
    ''' </summary>
    Dim _areaMeasure As Measure(Of UnitArea)
    ''' <summary>
    ''' While True, NumberOfCircuitsIntegerInput_ValueChanged returns at once, so programmatic
    ''' writes to the count control don't rebuild the circuits.
    ''' </summary>
    Dim _internalUpdate As Boolean = False
    Dim _inputData As InputData
    Dim _outputData As OutputData
    Dim _updatingNumCircuits As Boolean = False

    ''' <summary>
    ''' Drives which grid columns are visible; it is kept in step with the checkbox and with the
    ''' multi-spacing settings.
    ''' </summary>
    Private Property IsMultiSpacing As Boolean = False

    Public ReadOnly Property Input_Data As InputData
        Get
            Return _inputData
        End Get
    End Property

    Public ReadOnly Property Output_Data As OutputData
        Get
            Return _outputData
        End Get
    End Property

    Public Sub Init(circuits As QuickCircuitsCollection, inputs As InputData)

        ' Set before the count control is written, so the write does not rebuild the circuits just
        ' cloned.
        _internalUpdate = True

        _inputData = inputs

        If String.IsNullOrWhiteSpace(_inputData.AreaName) Then
            Me.DialogTitleLabelX.Text = "<b>Customize Circuits</b>"
        Else
            Me.DialogTitleLabelX.Text = String.Format("<b>Customize Circuits for {0}</b>", _inputData.AreaName)
        End If

        ' Edits go to this clone only, so Cancel leaves the caller's collection as it was.
        _outputData.Circuits = circuits.Clone

        _updatingNumCircuits = False

        'Copy the multi spacing settings into the output.  These settings can be modified in this dialog
        If _inputData.MultiSpacingSettings IsNot Nothing Then
            _outputData.MultiSpacingSettings = New MultipleSpacingSettings()
            ' The save/restore round trip gives the output its own settings object, so the spacing
            ' dialog never writes into the input's settings.
            _outputData.MultiSpacingSettings.RestoreState(_inputData.MultiSpacingSettings.SaveState())
        End If

        ' The binder must exist before UpdateAreaMeasure raises change events on it and before the
        ' labels bind to it.
        _binder = New Binder(Me)

        ' With no input settings, default single-spacing settings are built from the panel spacing
        ' so the spacing dialog always has an object to edit.
        If _outputData.MultiSpacingSettings Is Nothing Then
            _outputData.MultiSpacingSettings = New MultipleSpacingSettings(_inputData.PanelSpacing)
        End If

        IsMultiSpacing = _outputData.Circuits.IsMultiSpacing
        Me.IsMultiSpacingCheckBoxX.Checked = IsMultiSpacing

        ' Guarded by _internalUpdate, so this only displays the count and does not call
        ' SetupPanel.
        Me.NumberOfCircuitsIntegerInput.Value = _outputData.Circuits.Count

        Me.RoomAreaMeasureLabel.BindValue(_inputData, "RoomArea", LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)

        ' The covered area is copied to the output and bound there, so typing in the textbox
        ' changes only the output value.
        _outputData.PanelCoveredArea = _inputData.PanelCoveredArea
        Me.CoveredAreaMeasureInputTextBox.BindValue(_outputData, "PanelCoveredArea", LoopCADAddOnBase.MeasureInputTemplates.AreaInputTemplateAllowZero)

        ' Must run before the unheated-area label binds, so _areaMeasure already holds room area
        ' minus circuit area.
        UpdateAreaMeasure()

        Me.UnheatedAreaMeasureLabel.BindValue(_binder, "UnheatedArea", LoopCADAddOnBase.MeasureInputTemplates.AreaInputTemplateAllowZero)

        Me.CircuitAreaMeasureLabel.BindValue(_binder, "TotalCircuitArea", LoopCADAddOnBase.MeasureInputTemplates.AreaInputTemplateAllowZero)

        Me.setupGrid()

        ' Defaults to Cancel, so closing the form any way other than a successful OK reports
        ' Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        ' Snow-melt areas hide the covered-area input because the whole area has to be circuited.
        Me.CoveredAreaLabelX.Visible = Not _inputData.IsSnowMelt
        Me.CoveredAreaMeasureInputTextBox.Visible = Not _inputData.IsSnowMelt
        Me.CoveredAreaNoteLabelX.Visible = Not _inputData.IsSnowMelt

        If _inputData.IsSnowMelt Then
            Me.RoomAreaLabelX.Text = "Snow Melt Area:"
        End If

        _internalUpdate = False

    End Sub

    ''' <summary>
    ''' Builds every grid column by hand and binds the grid to the output circuits; Init calls it
    ''' after _inputData is set, because the spacing columns take their template from it.
    ''' </summary>
    Private Sub setupGrid()

        Dim RightAlign As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleCenter

        ' Clearing first keeps repeated calls from adding duplicate columns.
        Grid.Columns.Clear()

        ' Only the columns added below appear; without this the grid would add a column for every
        ' public property of the circuit.
        Grid.AutoGenerateColumns = False
        ' EditOnEnter opens the spacing combo cells as soon as they are entered, with no extra
        ' click.
        Grid.EditMode = DataGridViewEditMode.EditOnEnter

        'Create the columns

        Dim nameColumn As New DataGridViewTextBoxColumn
        nameColumn.HeaderText = "Name"
        nameColumn.DataPropertyName = "Name"
        nameColumn.Width = 100
        nameColumn.Visible = True
        nameColumn.Frozen = True
        nameColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        nameColumn.ReadOnly = True
        Grid.Columns.Add(nameColumn)

        _PrimaryAreaCol = New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
        With _PrimaryAreaCol
            .HeaderText = "Primary Area"
            .DataPropertyName = "Area1"
            .Width = 120
            .Visible = True
            .Frozen = False
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .MinimumWidth = 60
        End With
        Grid.Columns.Add(_PrimaryAreaCol)

        ' Spacing cells are combo columns fed by the caller's spacing template, so the choices
        ' match the spacing rules of the calling area.
        _PrimarySpacingCol = New DataGridViewMeasureComboColumn(_inputData.SpacingInputTemplate)
        With _PrimarySpacingCol
            .HeaderText = "Primary Spacing"
            .DataPropertyName = "Spacing1"
            .Width = 100
            .Visible = True
            .Frozen = False
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .MinimumWidth = 60
        End With
        Grid.Columns.Add(_PrimarySpacingCol)

        ' Secondary area uses the zero-allowing template because single-spacing circuits keep
        ' Area2 at zero (see the checkbox handler and new circuits).
        _SecondaryAreaCol = New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.AreaInputTemplateAllowZero)
        With _SecondaryAreaCol
            .HeaderText = "Secondary Area"
            .DataPropertyName = "Area2"
            .Width = 100
            .Visible = True
            .Frozen = False
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .MinimumWidth = 60
        End With
        Grid.Columns.Add(_SecondaryAreaCol)

        _SecondarySpacingCol = New DataGridViewMeasureComboColumn(_inputData.SpacingInputTemplate)
        With _SecondarySpacingCol
            .HeaderText = "Secondary Spacing"
            .DataPropertyName = "Spacing2"
            .Width = 100
            .Visible = True
            .Frozen = False
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .MinimumWidth = 60
        End With
        Grid.Columns.Add(_SecondarySpacingCol)

        _TotalLengthInPanelLengthCol = New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
        With _TotalLengthInPanelLengthCol
            .HeaderText = "Total Length in Panel"
            .DataPropertyName = "TotalLengthInPanel"
            .Width = 100
            .Visible = True
            .Frozen = False
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .MinimumWidth = 60
        End With
        Grid.Columns.Add(_TotalLengthInPanelLengthCol)

        Dim leaderLengthCol As New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.CircuitLeaderLengthTemplate)
        With leaderLengthCol
            ' The asterisk ties this header to the tooltip text in CircuitLengthLabel_Tooltip,
            ' which says the leader counts one way and twice its value is added to circuit length.
            .HeaderText = "*Leader Length"
            .DataPropertyName = "LeaderLength"
            .Width = 100
            .Visible = True
            .Frozen = False
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .MinimumWidth = 60
        End With
        Grid.Columns.Add(leaderLengthCol)

        Dim lengthAdjustmentCol As New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthAdjustmentTemplate)
        With lengthAdjustmentCol
            .HeaderText = "Length Adjustment"
            .DataPropertyName = "LengthAdjustment"
            .Width = 100
            .Visible = True
            .Frozen = False
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .MinimumWidth = 60
        End With
        Grid.Columns.Add(lengthAdjustmentCol)

        Dim totalLengthCol As New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
        With totalLengthCol
            .HeaderText = "Total Length"
            .DataPropertyName = "TotalLength"
            .Width = 100
            .Visible = True
            .Frozen = False
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .MinimumWidth = 60
        End With
        Grid.Columns.Add(totalLengthCol)

        ' Average spacing is read-only, so it shows the collection's derived value and cannot be
        ' typed in.
        _AvgSpacingCol = New MeasureDataViewColumn(_inputData.SpacingInputTemplate)
        With _AvgSpacingCol
            .HeaderText = "Average Spacing"
            .DataPropertyName = "AverageSpacing"
            .Width = 100
            .Visible = True
            .Frozen = False
            .ReadOnly = True
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .MinimumWidth = 60
        End With
        Grid.Columns.Add(_AvgSpacingCol)

        _TotalAreaCol = New MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
        With _TotalAreaCol
            .HeaderText = "Total Area"
            .DataPropertyName = "TotalArea"
            .Width = 100
            .Visible = True
            .Frozen = False
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .MinimumWidth = 60
        End With
        Grid.Columns.Add(_TotalAreaCol)

        ' The manifold column is added only in prototype mode, so in other modes the grid has no
        ' column for CustomManifoldID.
        If App.AW.PrototypeMode Then

            'Manifold Column
            Dim manifoldCol As New DataGridViewTextBoxColumn
            manifoldCol.HeaderText = "Manifold"
            manifoldCol.DataPropertyName = "CustomManifoldID"
            manifoldCol.Width = 60
            manifoldCol.Visible = True
            manifoldCol.Frozen = False
            manifoldCol.HeaderCell.Style.Alignment = RightAlign
            manifoldCol.CellTemplate.Style.Alignment = RightAlign
            manifoldCol.ReadOnly = False
            manifoldCol.FillWeight = 80
            manifoldCol.MinimumWidth = 60
            Grid.Columns.Add(manifoldCol)

        End If

        ' Must follow column creation because it sets visibility on the column fields created
        ' above.
        Me.UpdateColumnsForMultiSpacing()

        ' The data source is assigned last so binding uses the columns defined above.
        If _outputData.Circuits IsNot Nothing Then
            Grid.DataSource = _outputData.Circuits
        End If

    End Sub

    ''' <summary>
    ''' Set the visibility of columns based on whether multispacing is enabled or not.
    ''' </summary>
    Private Sub UpdateColumnsForMultiSpacing()

        ' In single-spacing mode the secondary, average and total columns are hidden and the
        ' primary headers lose the "Primary" prefix, because Area1 and Spacing1 then describe the
        ' whole circuit.
        If IsMultiSpacing Then
            _TotalAreaCol.Visible = True
            _SecondaryAreaCol.Visible = True
            _SecondarySpacingCol.Visible = True
            _AvgSpacingCol.Visible = True
            _PrimaryAreaCol.HeaderText = "Primary Area"
            _PrimarySpacingCol.HeaderText = "Primary Spacing"
        Else
            _TotalAreaCol.Visible = False
            _SecondaryAreaCol.Visible = False
            _SecondarySpacingCol.Visible = False
            _AvgSpacingCol.Visible = False
            _PrimaryAreaCol.HeaderText = "Area"
            _PrimarySpacingCol.HeaderText = "Spacing"
        End If

    End Sub

    ''' <summary>
    ''' Turning multi-spacing off when circuits already use two spacings flattens every circuit to
    ''' one uniform spacing after the user confirms; turning it on only shows the extra columns.
    ''' </summary>
    Private Sub Me_IsMultiSpacingCheckBoxX_CheckedChanged(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles IsMultiSpacingCheckBoxX.CheckedChangedEx

        ' Ignores changes made from code, such as Init and _Setup_Data setting Checked, so only
        ' user clicks reach the prompt and the flattening.
        If e.EventSource = DevComponents.DotNetBar.eEventSource.Code Then Exit Sub

        If e.NewChecked.Checked = False And _outputData.Circuits.IsMultiSpacing Then

            Dim message As String
            message = "The circuits have multiple spacings.  Continuing will clear all multiple spacing settings." & vbNewLine & vbNewLine & _
                "Do you want to continue?"

            If MessageBox.Show(Me, message, "Circuit spacings will be lost!", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                ' Cancelling the event leaves the checkbox checked and the circuits unchanged.
                e.Cancel = True
                Exit Sub
            End If

            ' One spacing for all circuits from total area over total in-panel length; for example
            ' 200 ft² over 400 ft of tube gives 0.5 ft, i.e. 6 in.
            Dim newSpacing As Measure(Of UnitLength) = _outputData.Circuits.TotalCircuitArea / _outputData.Circuits.TotalLengthInPanel

            'Set the areas and spacing so that the spacing is uniform.
            For Each circuit In _outputData.Circuits
                ' Each circuit keeps its total area but puts it all in Area1 with Area2 zero, and
                ' both spacings get the same value, so the circuit is single-spacing from then on.
                circuit.Area1 = circuit.TotalArea
                circuit.Area2 = UnitArea.Zero
                circuit.Spacing1 = newSpacing
                circuit.Spacing2 = newSpacing
            Next

            'clear the multi spacing settings so that round trip spacing will be uniform
            _outputData.MultiSpacingSettings = Nothing

        End If

        IsMultiSpacing = e.NewChecked.Checked

        ' Clearing and reassigning the data source makes the grid reread every row after the bulk
        ' edit above.
        Me.Grid.DataSource = Nothing
        Me.Grid.DataSource = _outputData.Circuits

        UpdateColumnsForMultiSpacing()

        Grid.Refresh()

        Me.UpdateAreaMeasure()

    End Sub

    ''' <summary>
    ''' Recomputes unheated area, notifies the bound labels and colors the unheated figures red when
    ''' the circuit total is out of range.
    ''' </summary>
    Private Sub UpdateAreaMeasure()

        _areaMeasure = _inputData.RoomArea - _outputData.Circuits.TotalCircuitArea

        _binder.RaisePropertyChanged()

        ' Too much circuit area is always an error. Too little is an error only for snow melt,
        ' where no unheated part is allowed; for example a 500 ft² room with 480 ft² of circuits
        ' is red only in snow-melt mode.
        If CircuitAreaOverSpecified() Or (_inputData.IsSnowMelt And CircuitAreaUnderSpecified()) Then

            UnheatedAreaMeasureLabel.ForeColor = Color.Red
            UnheatedAreaLabelX.ForeColor = Color.Red
            UnheatedAreaMeasureLabel.ForeColor = Color.Red

        Else

            ' Restores the normal color by copying the room-area label's color, so no color is
            ' hard-coded for the valid state.
            UnheatedAreaMeasureLabel.ForeColor = RoomAreaMeasureLabel.ForeColor
            UnheatedAreaLabelX.ForeColor = RoomAreaMeasureLabel.ForeColor

        End If

    End Sub

    Private Property ShowOverspecifiedArea As Object

    Private Sub Circuit_ValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellValueChanged

        ' Row index -1 is the header row, so header changes don't count as circuit edits.
        If e.RowIndex >= 0 Then

            'mark that the circuits are customized and no longer default
            _outputData.Circuits.IsCircuitsCustomized = True

            UpdateAreaMeasure()
            Me.Refresh()

        End If

    End Sub

    Private Sub Me_CancelButton_Click(sender As System.Object, e As System.EventArgs) Handles CancelButton.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()

    End Sub

    Private Sub Me_OKButton_Click(sender As System.Object, e As System.EventArgs) Handles OKButton.Click

        ' Set before validation, so the flag is already True even if validation keeps the dialog
        ' open.
        _outputData.Circuits.IsCircuitsCustomized = True

        If _inputData.IsSnowMelt Then

            ' For snow melt, too little circuit area can still be accepted: OK in the box closes
            ' with DialogResult.OK and nothing is changed here, while Cancel keeps the dialog open
            ' for editing.
            If CircuitAreaUnderSpecified() Then
                Dim info As String
                info = "The total circuit area is less than the snow melt area.  The circuit area must be equal to the room area. " & vbNewLine & vbNewLine & _
                    "Click 'OK' to set the snow melt area equal to the circuit area, or 'Cancel' to edit the circuit areas manually."
                If MsgBox(info, MsgBoxStyle.Exclamation + vbOKCancel, "Circuit Area Underspecified!") = MsgBoxResult.Cancel Then Exit Sub
                Me.DialogResult = Windows.Forms.DialogResult.OK
            ElseIf CircuitAreaOverSpecified() Then
                ' Too much area for snow melt blocks closing; the user has to reduce circuit areas
                ' first.
                MsgBox("The area has been overspecified.  The total circuit area must be equal To the snow melt area.", MsgBoxStyle.Exclamation, "Circuit Area Overspecified!")
                Exit Sub
            Else
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else

            ' Outside snow melt only too much area blocks OK; a shortfall is accepted as unheated
            ' area.
            If CircuitAreaOverSpecified() Then
                MsgBox("The area has been overspecified.  The total circuit area must be less than Or equal To the room area.", MsgBoxStyle.Exclamation, "Circuit Area Overspecified!")
                Exit Sub
            Else
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If

        Me.Hide()

    End Sub

    ''' <summary>
    ''' Shades read-only cells light gray so it is clear which cells can't be edited.
    ''' </summary>
    Private Sub grid_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles Grid.CellFormatting

        Try

            Dim column As DataGridViewColumn
            Dim row As DataGridViewRow

            ' Header cells come in with negative indices, which make these indexers throw; the
            ' empty Catch then leaves the style as it was.
            column = Grid.Columns(e.ColumnIndex)
            row = Grid.Rows(e.RowIndex)

            If row.Cells(e.ColumnIndex).ReadOnly Then
                e.CellStyle.BackColor = Color.FromArgb(255, 230, 230, 230)
            End If

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Opens the multiple-spacing dialog on the output settings and, if the user accepts a positive
    ''' average spacing, regenerates the panel's circuits with two spacings.
    ''' </summary>
    Private Sub Me_SetPanelSpacingLinkLabel_Click(sender As System.Object, e As System.EventArgs) Handles SetPanelSpacingLinkLabel.Click

        ' The spacing dialog needs a settings object; it may be Nothing after the checkbox was
        ' cleared or Reset was used.
        If _outputData.MultiSpacingSettings Is Nothing Then
            _outputData.MultiSpacingSettings = New MultipleSpacingSettings(_inputData.PanelSpacing)
        End If

        Using editSpacingDialog As New MultiTubeSpacingDialog(_inputData.PanelArea, _inputData.PanelSpacing, _outputData.MultiSpacingSettings, _inputData.SpacingInputTemplate)

        editSpacingDialog.Text = "Edit Multiple Spacing"
        ' The circuit count comes from the count control rather than the collection, though the
        ' guarded writes elsewhere keep the two equal.
        editSpacingDialog.NumCircuits = Me.NumberOfCircuitsIntegerInput.Value

        If editSpacingDialog.NumCircuits > 0 Then

            If editSpacingDialog.ShowDialog() = DialogResult.OK Then
                ' A zero average spacing counts as no usable result, and the existing circuits and
                ' settings stay as they are.
                If editSpacingDialog.MultiSpacing.SpacingAverage > UnitLength.Zero Then

                    ' Update the output data
                    _outputData.MultiSpacingSettings.RestoreState(editSpacingDialog.MultiSpacing.SpacingSettings.SaveState())

                    'setup the panel with multiple spacing
                    Dim area As Measure(Of UnitArea) = editSpacingDialog.MultiSpacing.TotalArea
                    ' Area1 is the settings' Area1 fraction times the dialog's total area; for
                    ' example 400 ft² with a fraction of 0.25 gives a primary area of 100 ft² and
                    ' leaves 300 ft² at the secondary spacing.
                    _outputData.Circuits.SetupPanel(editSpacingDialog.NumCircuits, area, _outputData.MultiSpacingSettings.Area1Fraction * area, _
                                                    _outputData.MultiSpacingSettings.Spacing1, _outputData.MultiSpacingSettings.Spacing2, _inputData.PanelLeaderLength)

                    IsMultiSpacing = _outputData.MultiSpacingSettings.IsMultiSpacing

                    ' Guards the count write so the ValueChanged handler doesn't regenerate the
                    ' circuits just built.
                    _internalUpdate = True
                    Me.NumberOfCircuitsIntegerInput.Value = _outputData.Circuits.Count
                    _internalUpdate = False

                    _outputData.Circuits.IsCircuitsCustomized = True

                    ' Rebinds, renumbers and syncs the checkbox with the IsMultiSpacing value read
                    ' back from the settings.
                    _Setup_Data()

                End If
            End If
        Else
            ' With a count of zero the dialog is not shown and nothing changes.
            MsgBox("There are no circuits defined.  Please create at least one circuit.", MsgBoxStyle.Exclamation, "No Circuits!")
        End If
        End Using

    End Sub

    ''' <summary>
    ''' Regenerates default single-spacing circuits for the whole room area from the target length
    ''' and default spacing, and drops any multiple-spacing settings.
    ''' </summary>
    Private Sub Reset_LinkLabel_Click(sender As Object, e As System.EventArgs) Handles ResetLinkLabel.Click

        ' This SetupPanel call decides the number of circuits itself, so the count control is
        ' updated from the resulting collection.
        _outputData.Circuits.SetupPanel(_inputData.PanelTargetLength, _inputData.RoomArea, _inputData.DefaultSpacing, _inputData.PanelLeaderLength)

        _internalUpdate = True
        Me.NumberOfCircuitsIntegerInput.Value = _outputData.Circuits.Count
        _internalUpdate = False

        ' Clearing the settings makes the spacing link start again from the panel spacing next
        ' time.
        _outputData.MultiSpacingSettings = Nothing

        IsMultiSpacing = False

        _Setup_Data()
    End Sub


    ''' <summary>
    ''' Refresh all data on the dialog and the grid
    ''' </summary>
    Private Sub _Setup_Data()


        'REFRESH
        Me.Grid.DataSource = Nothing
        ' Reassigning the data source makes the grid rebind to the current collection after bulk
        ' changes.
        Me.Grid.DataSource = _outputData.Circuits

        'renumber
        Me._outputData.Circuits.RenumberCircuits("Circuit", " ", 1)

        UpdateColumnsForMultiSpacing()

        Me.Grid.Refresh()

        ' This programmatic Checked write raises the change event with a code source, which the
        ' checkbox handler ignores, so no prompt appears.
        Me.IsMultiSpacingCheckBoxX.Checked = IsMultiSpacing

        Me.UpdateAreaMeasure()

    End Sub

    ''' <summary>
    ''' Changing the circuit count either keeps user edits and adds or trims at the end, or
    ''' regenerates an even split of the panel when nothing has been customized.
    ''' </summary>
    Private Sub NumberOfCircuitsIntegerInput_ValueChanged(sender As Object, e As EventArgs) Handles NumberOfCircuitsIntegerInput.ValueChanged

        If _internalUpdate Then Exit Sub

        Dim numcircuits As Integer = NumberOfCircuitsIntegerInput.Value

        If _outputData.Circuits.IsCircuitsCustomized Then

            'if the grid data has been customized, add new circuits with max area or delete circuits from the end of the list

            'add circuits
            If _outputData.Circuits.Count < numcircuits Then

                ' New circuits get the panel area divided by the new total; going from 3 to 5
                ' circuits on 500 ft² adds two circuits of 100 ft² each and leaves the first three
                ' unchanged, so the area check may then flag too much area.
                Dim newCircuitCount As Integer = numcircuits - _outputData.Circuits.Count

                For i As Integer = 1 To newCircuitCount
                    Dim newCircuit As New QuickCircuit
                    newCircuit.Area1 = _inputData.PanelArea / numcircuits
                    newCircuit.Spacing1 = _inputData.PanelSpacing
                    newCircuit.Area2 = UnitArea.Zero
                    newCircuit.Spacing2 = _inputData.PanelSpacing
                    _outputData.Circuits.Add(newCircuit)
                Next

            ElseIf _outputData.Circuits.Count > numcircuits Then
                ' remove circuits
                Dim removeNum As Integer = _outputData.Circuits.Count - numcircuits

                ' Always removes from the end, so the earlier circuits keep their edits.
                For i As Integer = 1 To removeNum
                    _outputData.Circuits.RemoveAt(_outputData.Circuits.Count - 1)
                Next
            End If

        Else
            ' With uncustomized circuits the panel is rebuilt from scratch across the full panel
            ' area at the panel spacing.
            _outputData.Circuits.SetupPanel(numcircuits, _inputData.PanelArea, _inputData.PanelSpacing, _inputData.PanelLeaderLength)

            _updatingNumCircuits = True

        End If

        _Setup_Data()

    End Sub

    ''' <summary>
    ''' Reports grid conversion or validation failures in a message box titled with the column
    ''' header instead of the grid's default error dialog.
    ''' </summary>
    Private Sub Circuits_Grid_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles Grid.DataError

        ' Display-context errors occur while painting combo cells whose value isn't in the list,
        ' so they are not shown.
        If e.Context = DataGridViewDataErrorContexts.Display Then Exit Sub 'Cancels data errors when using a combo box 
        If e.ColumnIndex < 0 Then Exit Sub

        Dim header As String = Grid.Columns(e.ColumnIndex).HeaderText
        Dim msg As String

        ' For an out-of-range argument only its ParamName is shown as the message; any other
        ' exception is shown in full with ToString.
        If TypeOf e.Exception Is ArgumentOutOfRangeException Then
            Dim argException As ArgumentOutOfRangeException = DirectCast(e.Exception, ArgumentOutOfRangeException)
            msg = argException.ParamName
        Else
            msg = e.Exception.ToString
        End If
        MsgBox(msg, MsgBoxStyle.OkOnly, header)

    End Sub

    ''' <summary>
    ''' Allows a 1 ft² tolerance, so a difference between -1 and +1 ft² counts as balanced in both
    ''' checks; 1.5 ft² left over is under-specified.
    ''' </summary>
    Private Function CircuitAreaUnderSpecified() As Boolean

        If _areaMeasure > 1 * UnitArea.Feet2 Then Return True
        Return False

    End Function

    ''' <summary>
    ''' True when the circuits exceed the room area by more than 1 ft²; for example a 500 ft² room
    ''' with 502 ft² of circuits gives -2 ft².
    ''' </summary>
    Private Function CircuitAreaOverSpecified() As Boolean

        If _areaMeasure < -1 * UnitArea.Feet2 Then Return True
        Return False

    End Function

    Private Function CircuitLengthLabel_Tooltip() As Object

        Dim text As String = "*<b>Leader Length</b> accounts For only one way piping.  " & _
            "To account for the supply And return sides Of the leader, 2X this value will be added to the circuit lengths."
        Return text

    End Function

    ''' <summary>
    ''' Adapter that exposes the editor's private computed values as bindable properties; as a
    ''' nested class it can read the editor's private fields directly.
    ''' </summary>
    Private Class Binder
        Implements INotifyPropertyChanged

        Private _editor As SSModeLoopEditor

        Sub New(editor As SSModeLoopEditor)
            _editor = editor
        End Sub

        Public ReadOnly Property UnheatedArea As Measure(Of UnitArea)
            Get
                Return _editor._areaMeasure
            End Get
        End Property

        Public ReadOnly Property TotalCircuitArea As Measure(Of UnitArea)
            Get
                Return _editor._outputData.Circuits.TotalCircuitArea
            End Get
        End Property

        ''' <summary>
        ''' Both properties are computed on read, so the bound labels only update when this is
        ''' called; UpdateAreaMeasure calls it after recomputing _areaMeasure.
        ''' </summary>
        Public Sub RaisePropertyChanged()
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("UnheatedArea"))
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("TotalCircuitArea"))
        End Sub

        Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    End Class

    ''' <summary>
    ''' Input data for the loop editor
    ''' </summary>
    Public Class InputData

        ''' <summary>
        ''' Portion of area covered by an object like a column. 
        ''' </summary>
        ''' <remarks>This area is a parameter of the InputData because the editor should not change it, only restore it when the user commits changes</remarks>
        Public Property PanelCoveredArea As Measure(Of UnitArea) = UnitArea.Zero

        ''' <summary>
        ''' Input Area of the panel (not adjusting for coverage)
        ''' </summary>
        Public Property RoomArea As Measure(Of UnitArea)

        ''' <summary>
        ''' Area name displayed in the dialog
        ''' </summary>
        Public Property AreaName As String

        ''' <summary>
        ''' Input template for editing tube spacing
        ''' </summary>
        Public Property SpacingInputTemplate As MeasureInputTemplate(Of UnitLength)

        ''' <summary>
        ''' Initial value for the special multi-spacing settings (if any) 
        ''' that are killed when an individual spacing is changed by the user
        ''' </summary>
        Public Property MultiSpacingSettings As MultipleSpacingSettings

        ''' <summary>
        ''' Total area of the panel (including coverage)
        ''' </summary>
        Public Property PanelArea As Measure(Of UnitArea)

        ''' <summary>
        ''' Leader length given to every SetupPanel call that regenerates circuits.
        ''' </summary>
        Public Property PanelLeaderLength As Measure(Of UnitLength)
        ''' <summary>
        ''' Spacing used for default multi-spacing settings and for circuits added or regenerated
        ''' through the count control.
        ''' </summary>
        Public Property PanelSpacing As Measure(Of UnitLength)
        Public Property PanelLoopLength As Measure(Of UnitLength)

        ''' <summary>
        ''' Snow melt areas must all be the same as the overall snow melt area.  There is no unheated part of a SM area.
        ''' </summary>
        Public Property IsSnowMelt As Boolean

        ''' <summary>
        ''' Target length to use for adding new circuits 
        ''' </summary>
        Public Property PanelTargetLength As Measure(Of UnitLength)

        ''' <summary>
        ''' Default circuit spacing for adding new circuits
        ''' </summary>
        ''' <remarks>Often the same as PanelSpacing, or PanelSpacing rounded to a unit spacing for SM areas</remarks>
        Public Property DefaultSpacing As Measure(Of UnitLength)

    End Class

    ''' <summary>
    ''' Result of the dialog; after Init it holds the cloned circuits, the copied multi-spacing
    ''' settings and the covered area.
    ''' </summary>
    Public Class OutputData

        ''' <summary>
        ''' Starts with an empty collection and zero covered area, so the bindings and area math
        ''' have values before Init.
        ''' </summary>
        Public Sub New()
            Me.Circuits = New QuickCircuitsCollection
            Me.PanelCoveredArea = UnitArea.Zero
        End Sub

        ''' <summary>
        ''' May be Nothing after the multi-spacing checkbox is cleared or Reset is used.
        ''' </summary>
        Public Property MultiSpacingSettings As MultipleSpacingSettings

        Public Property Circuits As QuickCircuitsCollection

        ''' <summary>
        ''' Portion of area covered by an object like a column. 
        ''' </summary>
        ''' <remarks>This property is not really part of the OutputData for this dialog, it is here as a convenient replacement for a Tuple </remarks>
        Public Property PanelCoveredArea As Measure(Of UnitArea)

    End Class

End Class
