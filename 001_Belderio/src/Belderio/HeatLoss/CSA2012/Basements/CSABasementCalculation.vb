Imports Belderio.Units

Namespace Belderio.HeatLoss.CSA2012.Basements
    ''' <summary>The heat loss of a basement foundation: its walls and its floor.</summary>
    Public Class CSAFoundationHeatLoad
        ''' <summary>Loss through the walls, below grade into the soil and above grade to outdoors.</summary>
        Public Property WallLoss As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Loss through the floor into the soil.</summary>
        Public Property FloorLoss As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>Walls plus floor.</summary>
        Public ReadOnly Property HeatLoad As Measure(Of UnitPower)
            Get
                Return SI.Power(SI.W(WallLoss) + SI.W(FloorLoss))
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A basement's foundation loss from its measures, along the ground heat paths of
    ''' <see cref="Calculations.BelowGradeWallU"/> and <see cref="Calculations.BasementFloorU"/>.
    ''' </summary>
    Public NotInheritable Class CSABasementCalculation
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The walls lose below grade (from grade to the insulation's depth insulated, bare below)
        ''' to the soil at <paramref name="meanSoilTemp"/> (the outdoor design temperature where none
        ''' is given) and above grade, less the windows' and doors' area, to outdoors. The floor, of
        ''' width 4 × area / total perimeter, loses from the slab temperature (the room's where none
        ''' is given) to the soil; a water table no deeper than the shallow one's wets the soil under
        ''' it (high conductivity).
        ''' </summary>
        Public Shared Function CalculateFoundationHeating(location As DesignLocation, settings As CSAFoundationSettings, meanSoilTemp As Measure(Of UnitTemperature),
                                                          soilK As Measure(Of UnitThermalConductivity), waterTableDepth As Measure(Of UnitLength), area As Measure(Of UnitArea),
                                                          exposedLength As Measure(Of UnitLength), totalPerimeter As Measure(Of UnitLength), depthBelowGrade As Measure(Of UnitLength),
                                                          totalHeight As Measure(Of UnitLength), windowArea As Measure(Of UnitArea), doorArea As Measure(Of UnitArea),
                                                          slabTemp As Measure(Of UnitTemperature), roomTemp As Measure(Of UnitTemperature)) As CSAFoundationHeatLoad
            Dim result As New CSAFoundationHeatLoad
            Dim a = SI.M2(area)
            If a <= 0 Then Return result
            Dim ti = SI.C(roomTemp), tOut = SI.C(location.OutdoorHeatingDesignTemp)
            Dim tSoil = If(meanSoilTemp Is Nothing, tOut, SI.C(meanSoilTemp))
            Dim k = soilK.ConvertTo(UnitThermalConductivity.k_SI)
            Dim depth = Math.Max(0, SI.M(depthBelowGrade)), p = SI.M(exposedLength)
            Dim aboveGrade = Math.Max(0, SI.M(totalHeight) - depth)

            Dim wallRsi = If(settings Is Nothing, 0, SI.Rsi(settings.WallInsulation)) + Calculations.ConcreteWallRsi + Calculations.InsideFilmRsi
            Dim bareRsi = Calculations.ConcreteWallRsi + Calculations.InsideFilmRsi
            Dim insulatedTo = If(settings Is Nothing OrElse settings.InsulationDepth Is Nothing, depth, Math.Min(depth, Math.Max(0, SI.M(settings.InsulationDepth))))
            Dim belowW = (Calculations.BelowGradeWallU(0, insulatedTo, k, wallRsi) * insulatedTo + Calculations.BelowGradeWallU(insulatedTo, depth, k, bareRsi) * (depth - insulatedTo)) * p * Math.Max(0, ti - tSoil)
            Dim openings = If(windowArea Is Nothing, 0, SI.M2(windowArea)) + If(doorArea Is Nothing, 0, SI.M2(doorArea))
            Dim aboveW = SI.Conduction(Math.Max(0, p * aboveGrade - openings), ti - tOut, wallRsi + Calculations.OutsideFilmRsi)
            result.WallLoss = SI.Power(belowW + aboveW)

            Dim wet = waterTableDepth IsNot Nothing AndAlso SI.M(waterTableDepth) <= SI.M(Calculations.GetWaterTableDepth(WaterTableType.Shallow))
            Dim floorK = If(wet, Calculations.SoilConductivity(SoilType.HighConductivity), k)
            Dim perimeter = If(totalPerimeter Is Nothing, 0, SI.M(totalPerimeter))
            Dim width = If(perimeter > 0, 4 * a / perimeter, Math.Sqrt(a))
            Dim floorRsi = If(settings Is Nothing, 0, SI.Rsi(settings.FloorInsulation)) + Calculations.ConcreteFloorRsi
            Dim tFloor = If(slabTemp Is Nothing, ti, SI.C(slabTemp))
            result.FloorLoss = SI.Power(Calculations.BasementFloorU(width, depth, floorK, floorRsi) * a * Math.Max(0, tFloor - tSoil))
            Return result
        End Function
    End Class
End Namespace
