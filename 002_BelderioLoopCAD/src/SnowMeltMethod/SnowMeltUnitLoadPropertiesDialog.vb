' A modal dialog that hosts a method-specific field control above read-only results for
' snow-melting load and average water temperature. Initialize must run before the dialog is shown.
' It stores the area, lets the control initialize from it and adds the control to the form. It
' then stacks the static-field panel and the command panel below the control. Each SnowMeltChanged
' event from the control recomputes the read-only values. After OK, the caller calls
' CommitChangesToSnowMelt to write the edits into the area.
Imports Belderio.CAD.Document
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Units

Namespace SnowMeltMethod
Public Class SnowMeltUnitLoadPropertiesDialog
    Private m_snowmelt As QuickSnowMeltArea
    Private WithEvents m_methodSpecificFieldControl As ISnowMeltUnitLoadProperties

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The area must be stored first, because both InitializeUI and RefreshReadOnlyFields read
    ''' m_snowmelt.
    ''' </summary>
    Public Sub Initialize(snowmelt As QuickSnowMeltArea, methodSpecificFieldControl As ISnowMeltUnitLoadProperties)
        m_snowmelt = snowmelt
        Me.m_methodSpecificFieldControl = methodSpecificFieldControl
        InitializeUI()
        RefreshReadOnlyFields()
    End Sub

    Public Sub InitializeUI()
        m_methodSpecificFieldControl.Initialize(m_snowmelt)
        ' The interface is cast to Control, so every implementation must be a
        ' Control or this cast fails at run time.
        Me.Controls.Add(CType(m_methodSpecificFieldControl, Control))
        PositionMethodSpecificControl(CType(m_methodSpecificFieldControl, Control))
        PositionRoomFields(CType(m_methodSpecificFieldControl, Control))
        PositionDialogCommands()
    End Sub

    Private Sub PositionMethodSpecificControl(control As Control)
        control.Location = New Point(20, 15)
    End Sub

    Private Sub PositionRoomFields(control As Control)
        Dim roomPositioner As New PropertyControls.SnowMeltLoadCalculation.SnowMeltMethodControlPositioner
        Dim roomControls As PropertyControls.SnowMeltLoadCalculation.SnowMeltMethodUIPositioningControl() = {
            New PropertyControls.SnowMeltLoadCalculation.SnowMeltMethodUIPositioningControl(LabelSnowMeltingLoad, New Control() {MeasureLabelSnowMeltingLoad}, 0),
            New PropertyControls.SnowMeltLoadCalculation.SnowMeltMethodUIPositioningControl(LabelAvWaterTemp, New Control() {MeasureLabelAvWaterTemp}, 0)}
        roomPositioner.PositionControls(roomControls, 150, PropertyControls.SnowMeltLoadCalculation.SnowMeltLoadMethodControlsSettingsValues.FieldColumnSpacing)
        ' The static panel starts below the control's bottom edge plus two column spacings; with
        ' the control at Y = 15 and height 200, it lands at 215 + 2 × FieldColumnSpacing, so a
        ' taller control pushes it down.
        PanelStaticFields.Location = New Point(20, control.Location.Y + control.Height + PropertyControls.SnowMeltLoadCalculation.SnowMeltLoadMethodControlsSettingsValues.FieldColumnSpacing * 2)
    End Sub

    ''' <summary>
    ''' Depends on PositionRoomFields having placed PanelStaticFields, since the command panel sits
    ''' directly beneath it at the same width.
    ''' </summary>
    Private Sub PositionDialogCommands()
        PanelDialogCommands.Width = PanelStaticFields.Width
        PanelDialogCommands.Location = New Point(PanelStaticFields.Location.X, PanelStaticFields.Location.Y + PanelStaticFields.Height)
    End Sub

    Private Sub RefreshReadOnlyFields()
        MeasureLabelSnowMeltingLoad.SetValue(m_snowmelt.SnowMeltLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
        MeasureLabelAvWaterTemp.SetValue(CalcAveWaterTemp(), LoopCADAddOnBase.MeasureInputTemplates.HeadlossWaterTemperatureTemplate)
    End Sub

    ''' <summary>
    ''' The mean water temperature is derived from the panel structure, the tube type looked up by
    ''' its ID, the tube spacing, the calculated load and the design surface temperature, using the
    ''' document's snow-melt method.
    ''' </summary>
    Private Function CalcAveWaterTemp() As Measure(Of UnitTemperature)
        Dim snowMeltMethod = LoopCADAddOnBase.Instance().SafeGetSnowMeltMethod(m_snowmelt.Document)
        Dim provider As IProviderData = LoopCADAddOnBase.RadiantProvider
        Return snowMeltMethod.SnowMeltCalcs.TempWaterMeanSnowMelt(m_snowmelt.FloorHeatingPanel.RadiantPanel.PanelStructure,
                                                       provider.SafeGetTubeType(m_snowmelt.FloorHeatingPanel.TubeTypeID),
                                                       m_snowmelt.FloorHeatingPanel.Spacing,
                                                       m_snowmelt.CalculatedLoad,
                                                       m_snowmelt.DesignSurfaceTemperature)
    End Function

    ''' <summary>
    ''' Recomputing on each reported change keeps the read-only values in step with the edits while
    ''' the dialog is open.
    ''' </summary>
    Private Sub m_methodSpecificFieldControl_SnowMeltChanged(sender As Object, e As EventArgs) Handles m_methodSpecificFieldControl.SnowMeltChanged
        RefreshReadOnlyFields()
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The manual heat-loss flag is cleared before the control writes its values into the area.
    ''' </summary>
    Public Sub CommitChangesToSnowMelt()
        m_snowmelt.IsManualHeatloss = False
        m_methodSpecificFieldControl.UpdateSnowMelt()
    End Sub
End Class
End Namespace
