Imports Belderio.CAD.Application
Imports Belderio.Library
Imports Belderio.HeatLoss
Imports Belderio.Units

Partial Public Class HeatlossSummaryControl

    ''' <summary>
    ''' Shows summary: the area and volume, each heat loss part with its loss per load area, the
    ''' recovered and panel back losses and the totals. additionalLoss, when given, is the
    ''' additional loss the user may type in (read only when isReadOnly, or when it is not given:
    ''' the summary's own additional loss is shown then). manualLossFlux and manualLossEnabled, when
    ''' both are given, show the manual unit load of the rooms; otherwise the manual row stays blank.
    ''' </summary>
    Public Sub Initialize(ByVal summary As HeatlossSummary, ByVal additionalLoss As PropertyValue(Of Measure(Of UnitPower)), ByVal manualLossFlux As PropertyValue(Of Measure(Of UnitPowerFlux)), ByVal manualLossEnabled As PropertyValue(Of Boolean), ByVal isReadOnly As Boolean)
        summaryData = If(summary, New HeatlossSummary)
        ' Without a value to edit, the additional loss of the summary is shown, read only, through
        ' a property value over the summary itself.
        additionalLossValue = If(additionalLoss, New PropertyValue(Of Measure(Of UnitPower))(New HeatlossSummary() {summaryData}, "AdditionalLoss"))
        manualLossFluxValue = manualLossFlux
        manualLossEnabledValue = If(manualLossFlux Is Nothing, Nothing, manualLossEnabled)
        propertyValues = New PropertyValueCollection
        propertyValues.Add(additionalLossValue)
        If manualLossFluxValue IsNot Nothing Then propertyValues.Add(manualLossFluxValue)
        If manualLossEnabledValue IsNot Nothing Then propertyValues.Add(manualLossEnabledValue)
        totalsBinder = New HeatLossTotalsBinder(Me)

        Dim templates = App.AW.MeasureInputTemplates
        Dim power = templates.HeatLossTemplate
        Dim flux = templates.UnitLoadTemplate
        GrossRoomAreaMeasureLabel.BindValue(summaryData, "Area", templates.RoomAreaInputTemplate)
        IntRoomAreaMeasureLabel.BindValue(summaryData, "InteriorArea", templates.RoomAreaInputTemplate)
        IntRoomAreaMeasureLabel.Visible = ShowInteriorArea
        IntRoomAreaLabelX.Visible = ShowInteriorArea
        VolumeMeasureLabel.BindValue(summaryData, "Volume", templates.RoomVolumeInputTemplate)

        FloorLossesMeasureLabel.BindValue(summaryData, "FloorLoss", power)
        FloorLossesUnitMeasureLabel.SetValue(UnitOf(summaryData.FloorLoss), flux)
        CeilingLossesMeasureLabel.BindValue(summaryData, "CeilingLoss", power)
        CeilingLossesUnitMeasureLabel.BindValue(summaryData, "CeilingLossUnit", flux)
        WallLossesMeasureLabel.BindValue(summaryData, "WallLoss", power)
        WallLossesUnitMeasureLabel.BindValue(summaryData, "WallLossUnit", flux)
        WindowLossesMeasureLabel.BindValue(summaryData, "WindowLoss", power)
        WindowLossesUnitMeasureLabel.BindValue(summaryData, "WindowLossUnit", flux)
        DoorLossesMeasureLabel.BindValue(summaryData, "DoorLoss", power)
        DoorLossesUnitMeasureLabel.BindValue(summaryData, "DoorLossUnit", flux)
        SkylightLossesMeasureLabel.BindValue(summaryData, "SkylightLoss", power)
        SkylightLossesUnitMeasureLabel.BindValue(summaryData, "SkylightLossUnit", flux)
        InfiltrationMeasureLabel.BindValue(summaryData, "InfiltrationLoss", power)
        InfiltrationLossesUnitMeasureLabel.BindValue(summaryData, "InfiltrationLossUnit", flux)
        RecoveredBackLossMeasureLabel.BindValue(summaryData, "RecoveredPanelLoss", power)
        RecoveredBackLossUnitMeasureLabel.BindValue(summaryData, "RecoveredPanelLossUnit", flux)
        PanelBackLossMeasureLabel.BindValue(summaryData, "FloorPanelLoss", power)
        PanelBackLossUnitMeasureLabel.SetValue(UnitOf(summaryData.FloorPanelLoss), flux)

        ' The additional loss: typed in when it may be edited, else shown.
        Dim additionalBinder As New AdditionalLossBinder(Me)
        Dim editable = additionalLoss IsNot Nothing And Not isReadOnly
        AdditionalLossesMeasureInputTextBox.Visible = editable
        AdditionalMeasureLabel.Visible = Not editable
        AdditionalReadOnlyLossesLabelX.Visible = Not editable
        If editable Then
            AdditionalLossesMeasureInputTextBox.BindValue(additionalBinder, "AdditionalLosses", power)
        Else
            AdditionalMeasureLabel.BindValue(additionalBinder, "AdditionalLosses", power)
        End If
        AdditionalUnitMeasureLabel.BindValue(additionalBinder, "AdditionalLossesUnit", flux)
        AdditionalUserUnitMeasureLabel.Visible = False

        ' The manual unit load of the rooms, when the caller gave it.
        Dim manualBinder As New ManualLossBinder(Me)
        Dim showManual = manualLossEnabledValue IsNot Nothing
        ManualLossMeasureLabel.Visible = showManual
        ManualLossUnitMeasureLabel.Visible = showManual
        ManualHLNoteLabelX.Visible = showManual
        If showManual Then
            ManualLossMeasureLabel.BindValue(manualBinder, "ManualLoss", power)
            ManualLossUnitMeasureLabel.BindValue(manualBinder, "ManualLossUnit", flux)
        End If

        TotalHeatlossMeasureLabel.BindValue(totalsBinder, "TotalHeatLoss", power)
        TotalHeatlossUnitMeasureLabel.BindValue(totalsBinder, "TotalHeatLossUnit", flux)
        NetHeatLossMeasureLabel.BindValue(totalsBinder, "NetHeatLoss", power)
        NetHeatLossUnitMeasureLabel.BindValue(totalsBinder, "NetHeatLossUnit", flux)
    End Sub

    ''' <summary>A loss of the summary per its load area (zero under 1 ft² of area or without the loss).</summary>
    Private Function UnitOf(ByVal loss As Measure(Of UnitPower)) As Measure(Of UnitPowerFlux)
        If loss Is Nothing OrElse summaryData.UnitLoadArea Is Nothing OrElse summaryData.UnitLoadArea < 1 * UnitArea.Feet2 Then Return 0 * UnitPowerFlux.Btu_per_Hour_per_ft2
        Return loss / summaryData.UnitLoadArea
    End Function

End Class
