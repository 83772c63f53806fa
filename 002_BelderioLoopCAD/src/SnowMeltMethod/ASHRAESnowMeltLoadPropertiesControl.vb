' A WinForms user control for editing the ASHRAE snow-melt inputs (snow-free area ratio,
' confidence, wind speed multiplier and characteristic length) of one snow-melt area or of a
' collection, and for showing the resulting unit load. An Initialize overload must run first,
' because it creates the PropertyValue wrappers that every later binding and calculation reads.
' InitializeLayout then lays out the label and field rows and binds the input controls to those
' wrappers. Each committed selection or validated input recalculates the load from the current
' document's snow-melt location and raises SnowMeltChanged. UpdateSnowMelt calls UpdateObjects on
' every wrapper.
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss.ASHRAE.SnowMelting
Imports Belderio.LoopCAD.PropertyControls.SnowMeltLoadCalculation
Imports Belderio.Units

Namespace SnowMeltMethod
Public Class ASHRAESnowMeltLoadPropertiesControl
    Implements ISnowMeltUnitLoadProperties

    ''' <summary>
    ''' These wrappers bind to the target objects' properties by name, and they stay Nothing until
    ''' an Initialize overload assigns them.
    ''' </summary>
    Private SnowFreeRatioProperty As Library.PropertyValue(Of SnowFreeAreaRatio)
    Private ConfidenceProperty As Library.PropertyValue(Of SnowMeltConfidence)
    Private CharacteristicLengthProperty As Library.PropertyValue(Of Measure(Of UnitLength))
    Private CalculatedLoadProperty As Library.PropertyValue(Of Measure(Of UnitPowerFlux))
    Private WindSpeedMultiplierProperty As Library.PropertyValue(Of Double)

    ''' <summary>
    ''' This is the width of the label column passed to the positioner, and it defaults to 150.
    ''' </summary>
    Private _labelClumnWidth As Integer = 150

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Setting this property repositions and rebinds all the controls at once, so it relies on
    ''' Initialize having already created the wrappers.
    ''' </summary>
    Public Property LabelColumnWidth As Integer
        Set(value As Integer)
            _labelClumnWidth = value
            InitializeLayout()
        End Set
        Get
            Return _labelClumnWidth
        End Get
    End Property

    ''' <summary>
    ''' UpdateAreaInputs also reads this property, so the result label shows only when this is true
    ''' and the inputs are accepted.
    ''' </summary>
    Public Property DisplayUnitLoadLabel As Boolean
        Set(value As Boolean)
            LabelUnitLoad.Visible = value
            MeasureLabelUnitLoad.Visible = value
        End Set
        Get
            Return LabelUnitLoad.Visible
        End Get
    End Property

    ''' <summary>
    ''' The load is recomputed on each read from the combo selections and the wrapper values, not
    ''' read back from CalculatedLoadProperty.
    ''' </summary>
    Public ReadOnly Property CalculatedLoad As Measure(Of UnitPowerFlux)
        Get
            Return GetUnitLoadForSelections()
        End Get
    End Property
    ''' <summary>
    ''' Both explicit interface members forward to the control's own Enabled and Visible.
    ''' </summary>
    Private Property Enabled2 As Boolean Implements ISnowMeltUnitLoadProperties.Enabled
        Get
            Return Me.Enabled
        End Get
        Set(value As Boolean)
            Me.Enabled = value
        End Set
    End Property

    Private Property Visible2 As Boolean Implements ISnowMeltUnitLoadProperties.Visible
        Get
            Return Me.Visible
        End Get
        Set(value As Boolean)
            Me.Visible = value
        End Set
    End Property

    Public Event SnowMeltChanged As ISnowMeltUnitLoadProperties.SnowMeltChangedEventHandler Implements ISnowMeltUnitLoadProperties.SnowMeltChanged

    ''' <summary>
    ''' A single area is wrapped in a one-element list, so both overloads feed the wrappers a list
    ''' of targets; here the load is bound to the property named CalculatedLoad.
    ''' </summary>
    Public Sub Initialize(snowMelt As QuickSnowMeltArea) Implements ISnowMeltUnitLoadProperties.Initialize
        Dim snowMelts = New List(Of QuickSnowMeltArea)

        snowMelts.Add(snowMelt)

        CalculatedLoadProperty = New Library.PropertyValue(Of Measure(Of UnitPowerFlux))(snowMelts, "CalculatedLoad")
        SnowFreeRatioProperty = New Library.PropertyValue(Of SnowFreeAreaRatio)(snowMelts, "SnowFreeRatio")
        ConfidenceProperty = New Library.PropertyValue(Of SnowMeltConfidence)(snowMelts, "Confidence")
        WindSpeedMultiplierProperty = New Library.PropertyValue(Of Double)(snowMelts, "WindSpeedMultiplier")
        CharacteristicLengthProperty = New Library.PropertyValue(Of Measure(Of UnitLength))(snowMelts, "CharacteristicLength")

        InitializeLayout()
    End Sub

    ''' <summary>
    ''' For a collection, the wrappers target its UnitLoad and WindspeedMultiplier properties,
    ''' together with the three shared names.
    ''' </summary>
    Public Sub Initialize(snowMelts As SnowMeltAreaCollection)
        CalculatedLoadProperty = New Library.PropertyValue(Of Measure(Of UnitPowerFlux))(snowMelts, "UnitLoad")
        SnowFreeRatioProperty = New Library.PropertyValue(Of SnowFreeAreaRatio)(snowMelts, "SnowFreeRatio")
        ConfidenceProperty = New Library.PropertyValue(Of SnowMeltConfidence)(snowMelts, "Confidence")
        WindSpeedMultiplierProperty = New Library.PropertyValue(Of Double)(snowMelts, "WindspeedMultiplier")
        CharacteristicLengthProperty = New Library.PropertyValue(Of Measure(Of UnitLength))(snowMelts, "CharacteristicLength")

        InitializeLayout()
    End Sub

    ''' <summary>
    ''' The controls are positioned first, then bound, and the first load calculation comes last.
    ''' </summary>
    Private Sub InitializeLayout()
        PositionControls()
        UpdateValues()
    End Sub

    Private Sub PositionControls()
        ' This array holds five rows, indices 0 to 4, and each row pairs a label with its single
        ' input or display field.
        Dim controlPositioner = New SnowMeltMethodControlPositioner, controlPositionInfo(4) As SnowMeltMethodUIPositioningControl

        controlPositionInfo(0) = New SnowMeltMethodUIPositioningControl(LabelSnowFreeRatio, {ComboBoxSnowFreeRatio}, 0)
        controlPositionInfo(1) = New SnowMeltMethodUIPositioningControl(LabelConfidence, {ComboBoxConfidence}, 0)
        controlPositionInfo(2) = New SnowMeltMethodUIPositioningControl(LabelWindSpeed, {DoubleWindSpeedMultiplier}, 0)
        controlPositionInfo(3) = New SnowMeltMethodUIPositioningControl(LabelCharacteristicLength, {MeasureInputCharacteristicLength}, 0)
        controlPositionInfo(4) = New SnowMeltMethodUIPositioningControl(LabelUnitLoad, {MeasureLabelUnitLoad}, 0)

        controlPositioner.PositionControls(controlPositionInfo, _labelClumnWidth, SnowMeltLoadMethodControlsSettingsValues.FieldColumnSpacing)
    End Sub

    Private Sub UpdateValues()

        ' Bindings are cleared before they are re-added, so UpdateValues can run again on each
        ' LabelColumnWidth change without stacking duplicate bindings.
        ComboBoxSnowFreeRatio.DataBindings.Clear()
        ' Each EnumToList item exposes Key and Value: Key is the bound SelectedValue and Value is
        ' the shown text.
        ComboBoxSnowFreeRatio.DataSource = Belderio.EnumHelper.EnumHelper.EnumToList(GetType(SnowFreeAreaRatio))
        ComboBoxSnowFreeRatio.DisplayMember = "Value"
        ComboBoxSnowFreeRatio.ValueMember = "Key"
        ComboBoxSnowFreeRatio.DataBindings.Add("SelectedValue", SnowFreeRatioProperty, "Value")

        ComboBoxConfidence.DataBindings.Clear()
        ComboBoxConfidence.DataSource = Belderio.EnumHelper.EnumHelper.EnumToList(GetType(SnowMeltConfidence))
        ComboBoxConfidence.DisplayMember = "Value"
        ComboBoxConfidence.ValueMember = "Key"
        ComboBoxConfidence.DataBindings.Add("SelectedValue", ConfidenceProperty, "Value")

        DoubleWindSpeedMultiplier.DataBindings.Clear()
        DoubleWindSpeedMultiplier.DataBindings.Add("Value", WindSpeedMultiplierProperty, "Value")

        ' The characteristic length binds through BindValue with the generic length template
        ' instead of plain DataBindings.
        MeasureInputCharacteristicLength.BindValue(CharacteristicLengthProperty, "Value", CAD.Application.App.AW.MeasureInputTemplates.GenericLengthTemplate)

        UpdateAreaInputs()
    End Sub

    ''' <summary>
    ''' Combo boxes react only to user-committed selections and the inputs react only after
    ''' Validated, so setting values from code does not trigger a recalculation here.
    ''' </summary>
    Private Sub ComboBoxMelt_SelectionChanged(sender As Object, e As EventArgs) Handles ComboBoxSnowFreeRatio.SelectionChangeCommitted, ComboBoxConfidence.SelectionChangeCommitted,
        MeasureInputCharacteristicLength.Validated, DoubleWindSpeedMultiplier.Validated
        UpdateAreaInputs()
        RaiseEvent SnowMeltChanged(Me, e)
    End Sub

    ''' <summary>
    ''' A recalculation happens only when a characteristic length is set and the document has a
    ''' snow-melt location; otherwise the stored calculated load is left as it was.
    ''' </summary>
    Private Sub UpdateAreaInputs()
        Dim inputsAccepted = AcceptInputs()

        MeasureLabelUnitLoad.Visible = DisplayUnitLoadLabel AndAlso inputsAccepted

        If inputsAccepted Then
            If GetSnowMeltLocation() IsNot Nothing Then
                ' The load is computed twice, once to store it and once to show it in the label.
                CalculatedLoadProperty.Value = GetUnitLoadForSelections()

                MeasureLabelUnitLoad.SetValue(GetUnitLoadForSelections(), LoopCADAddOnBase.MeasureInputTemplates.SnowMeltUnitLoadTemplate)
            End If
        End If
    End Sub

    Private Function GetSnowMeltLocation() As ASHRAESnowMeltLocation
        ' This reads through the active document each time, so the location follows whichever
        ' document is current.
        Return CAD.Application.App.ApplicationWorkspace.CurrentDocument.RadiantDesignDefaults.SnowMeltSettings.SnowMeltLocation
    End Function

    Private Function GetUnitLoadForSelections() As Measure(Of UnitPowerFlux)
        ' Ratio and confidence come from the combo SelectedValue converted with CInt to the enums,
        ' while the wind multiplier and the length come from the wrappers.
        Return GetSnowMeltLocation.Load(CType(CInt(ComboBoxSnowFreeRatio.SelectedValue), SnowFreeAreaRatio), CType(CInt(ComboBoxConfidence.SelectedValue), SnowMeltConfidence), WindSpeedMultiplierProperty.Value, CharacteristicLengthProperty.Value)
    End Function

    ''' <summary>
    ''' The only check is that the characteristic length is not Nothing; the wind multiplier and the
    ''' selections are not validated here.
    ''' </summary>
    Private Function AcceptInputs() As Boolean
        Dim Accept As Boolean = True

        If CharacteristicLengthProperty.Value Is Nothing Then
            Accept = False
        End If

        Return Accept
    End Function

    ''' <summary>
    ''' UpdateObjects is called on each of the five wrappers, starting with the calculated load.
    ''' </summary>
    Public Sub UpdateSnowMelt() Implements ISnowMeltUnitLoadProperties.UpdateSnowMelt
        CalculatedLoadProperty.UpdateObjects()
        SnowFreeRatioProperty.UpdateObjects()
        ConfidenceProperty.UpdateObjects()
        WindSpeedMultiplierProperty.UpdateObjects()
        CharacteristicLengthProperty.UpdateObjects()
    End Sub
End Class
End Namespace
