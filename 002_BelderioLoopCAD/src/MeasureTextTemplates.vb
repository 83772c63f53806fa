Imports Belderio.Units

''' <summary>
''' The templates measures are shown (and typed) in where a view lists measures of many kinds: the
''' program's units for each kind.
''' </summary>
Friend Module MeasureTextTemplates

    ''' <summary>
    ''' The template (a MeasureTemplate or MeasureInputTemplate of the kind) for a measure of
    ''' measureType named name, spacings, offsets and bands in the short length unit; Nothing for a kind
    ''' without one.
    ''' </summary>
    Friend Function TemplateFor(ByVal measureType As Type, ByVal name As String) As Object
        Dim templates = CAD.Application.App.AW.MeasureDisplayTemplates
        Dim inputTemplates = TryCast(CAD.Application.App.AW.MeasureInputTemplates, LoopCADInputTemplates)
        Select Case measureType
            Case GetType(Measure(Of UnitArea)) : Return templates.AreaTemplate
            Case GetType(Measure(Of UnitTemperature)) : Return templates.TemperatureTemplate
            Case GetType(Measure(Of UnitTemperatureDiff)) : Return templates.TemperatureDiffTemplate
            Case GetType(Measure(Of UnitLength)) : Return If(name.Contains("Spacing") OrElse name.Contains("Offset") OrElse name.Contains("Band"), templates.ShortLengthTemplate, templates.LongLengthTemplate)
            Case GetType(Measure(Of UnitPower)) : Return templates.HeatlossTemplate
            Case GetType(Measure(Of UnitPowerFlux)) : Return templates.UnitHeatLossTemplate
            Case GetType(Measure(Of UnitPressure)) : Return templates.PressureTemplate
            Case GetType(Measure(Of UnitRValue)) : Return templates.RValueTemplate
            Case GetType(Measure(Of UnitVolumetricFlowRate)) : Return inputTemplates?.CircuitFlowTemplate
            Case GetType(Measure(Of UnitVelocity)) : Return inputTemplates?.CircuitVelocityTemplate
        End Select
        Return Nothing
    End Function

End Module
