' A property panel for one or more selected circuits. Initialize gathers the distinct circuits
' behind the selected entities. RefreshDisplay wraps those circuits in a CircuitView and fills the
' controls from the view and, for a single circuit, from the circuit itself. DoUpdate writes the
' control values back through the same view and regenerates the circuits. _Circuits, _circuitView
' and _Circuit are shared between these methods, and DoUpdate dereferences _circuitView and
' _Circuits, so Initialize (and thus RefreshDisplay) must run before it.
Imports Belderio.CAD
Imports Belderio.CAD.RadiantDesign.Layout
Imports Belderio.CAD.Document.LayoutV3
Imports Belderio.CAD.Tools

Imports Belderio.Units
Imports Belderio.Radiant
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.EnumHelper
Imports DevComponents.DotNetBar
Imports Belderio.UI
Imports Belderio.CAD.Document

Friend Class CircuitProperties
    Implements IEntityPropertyControl

    ''' <summary>
    ''' The caption is the fixed text "Circuit" whether one circuit or several are selected.
    ''' </summary>
    Private ReadOnly Property Title() As String Implements Belderio.CAD.Application.IEntityPropertyControl.Title
        Get
            Return "Circuit"
        End Get
    End Property

    ''' <summary>
    ''' Built fresh over _Circuits by every RefreshDisplay; the colour and spacing controls bind to
    ''' it, and DoUpdate writes the combo and checkbox values into it.
    ''' </summary>
    Private _circuitView As CircuitView
    ''' <summary>
    ''' Holds the circuit only when exactly one is selected and is Nothing otherwise; number editing
    ''' and the per-circuit value labels depend on it.
    ''' </summary>
    Private _Circuit As Circuit
    ''' <summary>
    ''' The distinct circuits collected by Initialize, with no duplicates.
    ''' </summary>
    Private _Circuits As CircuitsCollection


    ''' <summary>
    ''' Pushes the control state into the view, then commits it with ApplyProperties and redraws
    ''' every selected circuit with RegenAll. A combo with no selected item leaves that property as
    ''' it was.
    ''' </summary>
    Sub DoUpdate() Implements Belderio.CAD.Application.IEntityPropertyControl.DoUpdate
        If TubeTypeCombo.SelectedItem IsNot Nothing Then
            _circuitView.TubeType = TubeTypeCombo.SelectedItem
        End If
        If ZoneCombo.SelectedItem IsNot Nothing Then
            _circuitView.Zone = ZoneCombo.SelectedItem
        End If
        ' The number changes only when the text differs from the view's Name, is not empty and is
        ' numeric. For example, typing "7" for a circuit named "5" sets Number from Val("7"),
        ' while "abc" fails IsNumeric and changes nothing. With several circuits _Circuit is
        ' Nothing, so this is skipped. Any exception from the assignment is swallowed.
        If Me.CircuitNameTextBox.Text <> _circuitView.Name And Me.CircuitNameTextBox.Text <> String.Empty _
            AndAlso IsNumeric(CircuitNameTextBox.Text) Then
            Try
                If _Circuit IsNot Nothing Then
                    _Circuit.Number = Val(CircuitNameTextBox.Text)
                End If
            Catch
            End Try
        End If

        ' RefreshDisplay can set this box to Indeterminate from the view, and an Indeterminate box
        ' leaves Actuator untouched, so each circuit keeps its own value.
        Select Case ActuatorCheckBox.CheckState
            Case System.Windows.Forms.CheckState.Unchecked
                _circuitView.Actuator = CheckState.Unchecked
            Case System.Windows.Forms.CheckState.Checked
                _circuitView.Actuator = CheckState.Checked
            Case System.Windows.Forms.CheckState.Indeterminate
                'do nothing
        End Select

        ' Same rule as the actuator box: an Indeterminate state leaves ShowSpacing untouched.
        Select Case DisplaySpacingCheckBox.CheckState
            Case System.Windows.Forms.CheckState.Unchecked
                _circuitView.ShowSpacing = CheckState.Unchecked
            Case System.Windows.Forms.CheckState.Checked
                _circuitView.ShowSpacing = CheckState.Checked
            Case System.Windows.Forms.CheckState.Indeterminate
                'do nothing
        End Select
        ' The view properties must all be set before ApplyProperties commits them, and RegenAll
        ' runs last so the redraw reflects the committed values.
        _circuitView.ApplyProperties()
        _Circuits.RegenAll()
    End Sub

    ''' <summary>
    ''' Wraps the single entity in a collection and uses the collection overload, so both entry
    ''' points share one path.
    ''' </summary>
    Public Sub Initialize(ByVal cadentity As CAD.Document.DrawingEntities.CADEntity) Implements IEntityPropertyControl.Initialize
        'assume a collection
        Dim entityCollection As New EntityCollection
        entityCollection.Add(cadentity)
        Initialize(entityCollection)
    End Sub

    ''' <summary>
    ''' A CircuitVector contributes the Circuit it belongs to, a Circuit contributes itself, and any
    ''' other entity is ignored. The Contains check removes duplicates, so three vectors of one
    ''' circuit plus that circuit still give a Count of 1. An empty selection gives an empty
    ''' collection, which RefreshDisplay treats like a multiple selection.
    ''' </summary>
    Public Sub Initialize(entityCollection As EntityCollection) Implements IEntityPropertyControl.Initialize
        'get the CircuitsCollection:
        Dim circuitsCollection As New CircuitsCollection
        For Each ent In entityCollection
            If TypeOf ent Is CircuitVector Then
                Dim v = CType(ent, CircuitVector)
                If circuitsCollection.Contains(v.Circuit) = False Then
                    circuitsCollection.Add(v.Circuit)
                End If
            ElseIf TypeOf ent Is Circuit Then
                If circuitsCollection.Contains(CType(ent, Circuit)) = False Then
                    circuitsCollection.Add(CType(ent, Circuit))
                End If
            End If
        Next
        _Circuits = circuitsCollection
        Me.RefreshDisplay()
    End Sub

    Public Sub RefreshDisplay() Implements IEntityPropertyControl.RefreshDisplay
        ' A new view is made on every refresh so the bindings below point at the current
        ' selection.
        _circuitView = New CircuitView(_Circuits)
        If _Circuits.Count = 1 Then
            _Circuit = _Circuits.Item(0)
        Else
            _Circuit = Nothing
        End If
        ' Existing bindings are cleared first, because WinForms rejects a second binding to the
        ' same control property.
        Me.ColorPickerButton1.DataBindings.Clear()
        Me.ColorPickerButton1.DataBindings.Add("selectedcolor", _circuitView, "Color")

        'TubeTypeCombo
        With TubeTypeCombo
            .DisplayMember = "Text"
            .ValueMember = "ID"
            .Items.Clear()
            ' Matching is by ID rather than by reference, because the provider's items are
            ' separate objects from the view's TubeType. If nothing matches, no item is selected,
            ' and DoUpdate then keeps the current tube type.
            For Each item In LoopCADAddOnBase.RadiantProvider.TubeTypes
                .Items.Add(item)
                If _circuitView.TubeType IsNot Nothing Then
                    If item.ID = _circuitView.TubeType.ID Then
                        .SelectedItem = item
                    End If
                End If
            Next
        End With
        'Zone combo
        With ZoneCombo
            .Items.Clear()
            .DisplayMember = "Name"
            ' Zones come from the current document and are matched by ID in the same way as tube
            ' types.
            For Each item As Zone In App.AW.CurrentDocument.Zones
                .Items.Add(item)
                If _circuitView.Zone IsNot Nothing Then
                    If item.ID = _circuitView.Zone.ID Then
                        .SelectedItem = item
                    End If
                End If
            Next
        End With
        ' The number is editable only for a single circuit. With several circuits the box is
        ' read-only and its text is not set here.
        If _Circuits.Count = 1 Then
            Me.CircuitNameTextBox.Text = (Val(_Circuit.Number))
            CircuitNameTextBox.IsInputReadOnly = False
        Else
            CircuitNameTextBox.IsInputReadOnly = True
        End If

        ' Only hides the spacing controls; it never shows them. Showing them again is done by
        ' DisplaySpacingCheckBox_CheckedChanged.
        If _circuitView.ShowSpacing = CheckState.Unchecked Then
            DisplaySpacing1Combo.Visible = False
            DisplaySpacing2Combo.Visible = False
            Spacing1Label.Visible = False
            Spacing2Label.Visible = False
        End If

        ActuatorCheckBox.CheckState = _circuitView.Actuator
        DisplaySpacingCheckBox.CheckState = _circuitView.ShowSpacing

        ' Both spacing combos bind to the view, so an edit there reaches the circuits through
        ' ApplyProperties in DoUpdate.
        DisplaySpacing1Combo.BindValue(_circuitView, "DesignSpacing1", LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate)
        DisplaySpacing2Combo.BindValue(_circuitView, "DesignSpacing2", LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate)

        If _Circuits.Count = 1 Then
            ' A circuit with no manifold shows an empty label.
            If _Circuit.Manifold IsNot Nothing Then
                Me.ManifoldLabel.Text = _Circuit.Manifold.Name
            Else
                Me.ManifoldLabel.Text = ""
            End If
            Me.RoomsServedLabel.Text = _Circuit.RoomsServed.Names

            ' Length is bound whether or not the radiant design is valid; the figures below depend
            ' on that validity.
            LengthLabel.BindValue(_Circuit, "Length", LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
            ' When the document's radiant design is invalid, every computed heating and cooling
            ' label is cleared instead of bound.
            If App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid = False Then
                SupplyTempLabel.ClearValue()
                FlowRateLabel.ClearValue()
                HeadLossLabel.ClearValue()
                TempDropLabel.ClearValue()
                MaxTempDropLabel.ClearValue()
                LengthInPanelLabel.ClearValue()
                RadiantOutputLabel.ClearValue()
                AreaCoveredLabel.ClearValue()
                SpacingLabel.ClearValue()

                CoolingSupplyTempLabel.ClearValue()
                CoolingTempDropLabel.ClearValue()
                CoolingMaxTempDropLabel.ClearValue()
                CoolingRadiantOutputLabel.ClearValue()
            Else

                SupplyTempLabel.BindValue(_Circuit, "Heating_SupplyTemperature", LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
                FlowRateLabel.BindValue(_Circuit, "FlowRate", LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate)
                HeadLossLabel.BindValue(_Circuit, "Headloss", LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)
                TempDropLabel.BindValue(_Circuit, "Heating_DesignDeltaT", LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate)
                MaxTempDropLabel.BindValue(_Circuit, "Heating_ActualDeltaT", LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate)
                ' Set once as a value rather than bound, so it does not follow later changes to
                ' the circuit until the next refresh.
                LengthInPanelLabel.SetValue(_Circuit.LengthInPanel, LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
                RadiantOutputLabel.BindValue(_Circuit, "Heating_TotalActualDesignPower", LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)

                AreaCoveredLabel.BindValue(_Circuit, "TotalAreaCovered", LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
                SpacingLabel.BindValue(_Circuit, "AverageSpacing", LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate)
                ' cooling items - only IF there is a cooling system enabled!
                If _Circuit.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                    If _Circuit.IsRadiantCooling Then
                        CoolingSupplyTempLabel.BindValue(_Circuit, "Cooling_SupplyTemperature", LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)

                        CoolingTempDropLabel.BindValue(_Circuit, "Cooling_DesignDeltaT", LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate)
                        CoolingMaxTempDropLabel.BindValue(_Circuit, "Cooling_ActualDeltaT", LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate)

                    Else
                        CoolingSupplyTempLabel.SetValue(Nothing, LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)

                        CoolingTempDropLabel.SetValue(Nothing, LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate)
                        CoolingMaxTempDropLabel.SetValue(Nothing, LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate)
                    End If
                    CoolingRadiantOutputLabel.BindValue(_Circuit, "Cooling_TotalActualDesignPower", LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                Else
                    CoolingSupplyTempLabel.Visible = False

                    CoolingTempDropLabel.Visible = False
                    CoolingMaxTempDropLabel.Visible = False
                    CoolingRadiantOutputLabel.Visible = False
                    CoolingHeaderLabelX.Visible = False
                    HeatingHeaderLabelX.Visible = False
                End If
            End If


        Else
            ' With several circuits (or none), the manifold and room labels show combined names
            ' from the whole collection, and every per-circuit figure is hidden, because there is
            ' no single circuit to bind to.
            Me.ManifoldLabel.Text = _Circuits.Manifolds.Names
            Me.RoomsServedLabel.Text = _Circuits.RoomsServed.Names
            Me.LengthLabel.Visible = False

            SupplyTempLabel.Visible = False
            FlowRateLabel.Visible = False
            HeadLossLabel.Visible = False
            TempDropLabel.Visible = False
            MaxTempDropLabel.Visible = False
            LengthInPanelLabel.Visible = False
            RadiantOutputLabel.Visible = False
            AreaCoveredLabel.Visible = False
            SpacingLabel.Visible = False

            CoolingSupplyTempLabel.Visible = False

            CoolingTempDropLabel.Visible = False
            CoolingMaxTempDropLabel.Visible = False
            CoolingRadiantOutputLabel.Visible = False
            CoolingHeaderLabelX.Visible = False
            HeatingHeaderLabelX.Visible = False

        End If
    End Sub

    Private Sub TubeTypeCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TubeTypeCombo.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Shows or hides the two spacing combos and their labels as the box changes, so an
    ''' Indeterminate state counts as shown.
    ''' </summary>
    Private Sub DisplaySpacingCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles DisplaySpacingCheckBox.CheckedChanged
        If DisplaySpacingCheckBox.CheckState = CheckState.Unchecked Then
            DisplaySpacing1Combo.Visible = False
            DisplaySpacing2Combo.Visible = False
            Spacing1Label.Visible = False
            Spacing2Label.Visible = False
        Else
            DisplaySpacing1Combo.Visible = True
            DisplaySpacing2Combo.Visible = True
            Spacing1Label.Visible = True
            Spacing2Label.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Adds a copy of palette row 1 at index 2, then recolours row 1. Each insert raises
    ''' SubItems.Count by one, so this runs at most 4 minus the starting count times. Row 1 must
    ''' hold at least ten ColorItems (indexes 0 to 9).
    ''' </summary>
    Private Sub ColorPickerButton1_PopupOpen(sender As Object, e As PopupOpenEventArgs) Handles ColorPickerButton1.PopupOpen
        If ColorPickerButton1.SubItems.Count < 4 Then
            ' The clone inserted at index 2 keeps row 1's current colours, so the recolouring
            ' below changes only the original row.
            ColorPickerButton1.SubItems.Insert(2, ColorPickerButton1.SubItems(1).Clone())

            ' Each of the ten items is cast to ColorItem, so a sub-item of any other type throws
            ' InvalidCastException here.
            Dim ci As ColorItem = CType(ColorPickerButton1.SubItems(1).SubItems(0), ColorItem)
            ci.Color = Color.Red
            ci = CType(ColorPickerButton1.SubItems(1).SubItems(1), ColorItem)
            ci.Color = Color.Green
            ci = CType(ColorPickerButton1.SubItems(1).SubItems(2), ColorItem)
            ci.Color = Color.Blue
            ci = CType(ColorPickerButton1.SubItems(1).SubItems(3), ColorItem)
            ci.Color = Color.Yellow
            ci = CType(ColorPickerButton1.SubItems(1).SubItems(4), ColorItem)
            ci.Color = Color.Purple
            ci = CType(ColorPickerButton1.SubItems(1).SubItems(5), ColorItem)
            ci.Color = Color.DarkOrange
            ci = CType(ColorPickerButton1.SubItems(1).SubItems(6), ColorItem)
            ci.Color = Color.DarkGreen
            ci = CType(ColorPickerButton1.SubItems(1).SubItems(7), ColorItem)
            ci.Color = Color.DarkRed
            ci = CType(ColorPickerButton1.SubItems(1).SubItems(8), ColorItem)
            ci.Color = Color.Magenta
            ci = CType(ColorPickerButton1.SubItems(1).SubItems(9), ColorItem)
            ci.Color = Color.DarkSlateBlue
        End If

    End Sub
End Class
