''' <summary>
''' Turns one radiant area into a row of display strings and, for snow-melt areas, into a fixed
''' summary record. ML_RoomSummaryView keeps the area it was built with and reads it again on every
''' property get, so its text follows the area's current values. Each number is formatted through
''' one of the shared measure templates held in its fields. Heating-only and cooling-only columns
''' show "-" when the area does not do that kind of radiant work, and paired properties pass both
''' halves to ReportFunctions.PadValues to fill a combined heating/cooling column.
''' MLSnowmeltAreaSummary instead copies its values once in its constructor, so later changes to the
''' area never reach it.
''' </summary>
Public Class ML_RoomSummaryView

    Private mlradiantArea As Belderio.Radiant.GenericMaterials.MLFramework.MLRadiantArea

    ''' <summary>
    ''' Field initializers run once per view, fetching each template from the shared
    ''' MeasureInputTemplates. The dewpoint field is the one used below to format the required
    ''' supply water temperatures.
    ''' </summary>
    Private flowTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitVolumetricFlowRate) = Belderio.LoopCAD.LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate
    Private roomAreaTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitArea) = Belderio.LoopCAD.LoopCADAddOnBase.MeasureInputTemplates.AreaInputTemplateAllowZero
    Private dewpointTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitTemperature) = Belderio.LoopCAD.LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate
    Private circuitLengthTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitLength) = Belderio.LoopCAD.LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate
    Private minTubeSpacingTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitLength) = Belderio.LoopCAD.LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate
    Private unitLoadTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitPowerFlux) = Belderio.LoopCAD.LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate
    Private heatLossTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitPower) = Belderio.LoopCAD.LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
    Private insulationTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitRValue) = Belderio.LoopCAD.LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate

    ''' <summary>
    ''' The room must not be null, because every property dereferences it without a check.
    ''' </summary>
    Public Sub New(room As Belderio.Radiant.GenericMaterials.MLFramework.MLRadiantArea)
        mlradiantArea = room
    End Sub

    ''' <summary>
    ''' Orders views by zone name first and then by room name, and its signature fits a
    ''' Comparison(Of ML_RoomSummaryView). The zone result is scaled by 100, so as long as the room
    ''' comparison stays within ±99 it only breaks ties. For example, zone -1 and room +1 give -99,
    ''' which still sorts x first. Any exception, such as a missing zone, makes the pair compare
    ''' equal instead of aborting the sort.
    ''' </summary>
    Friend Shared Function SortSummaryViewsAlphanumerically(x As ML_RoomSummaryView, y As ML_RoomSummaryView) As Integer
        Try
            Dim ret As Integer = Belderio.Library.AlphanumComparator.CompareStrings(x.ZoneNumberText, y.ZoneNumberText) * 100
            ret += Belderio.Library.AlphanumComparator.CompareStrings(x.RoomNameText, y.RoomNameText)
            Return ret
        Catch
            Return 0
        End Try
    End Function

    Public ReadOnly Property ZoneNumberText As String
        Get
            Return mlradiantArea.Zone.Name
        End Get
    End Property

    Public ReadOnly Property FloorplanText As String
        Get
            Return mlradiantArea.FloorPlan.Name
        End Get
    End Property

    Public ReadOnly Property ManifoldListText As String
        Get
            ' A missing primary circuit collection and an empty manifold list both show as "n/a".
            If mlradiantArea.PrimaryCircuits Is Nothing Then Return "n/a"
            If mlradiantArea.PrimaryCircuits.Manifolds.Count > 0 Then
                Return mlradiantArea.PrimaryCircuits.Manifolds.ManifoldsString
            Else
                Return "n/a"
            End If
        End Get
    End Property

    Public ReadOnly Property RoomNameText As String
        Get
            Return mlradiantArea.Name
        End Get
    End Property

    Public ReadOnly Property HeatingTypeText As String
        Get
            Dim ht As String = mlradiantArea.HeatingType.ShortName
            ' The supplemental type is added only when supplemental heating is above 0.05 Btu/h
            ' and a type is set. It is skipped when its short name already appears in the primary
            ' name, so the same name is never listed twice.
            If mlradiantArea.Heating_Supplemental > 0.05 * Belderio.Units.UnitPower.Btu_per_Hour And mlradiantArea.SupplementalHeatingType IsNot Nothing Then
                If Not ht.Contains(mlradiantArea.SupplementalHeatingType.ShortName) Then ht &= ", " & mlradiantArea.SupplementalHeatingType.ShortName
            End If
            Return ht
        End Get
    End Property

    Public ReadOnly Property AreaText As String
        Get
            Return roomAreaTemplate.ValueText(mlradiantArea.RoomArea)
        End Get
    End Property

    Public ReadOnly Property HeatedAreaText As String
        Get
            Return roomAreaTemplate.ValueText(mlradiantArea.HeatedArea)
        End Get
    End Property

    Public ReadOnly Property TubeSizeText As String
        Get
            ' An empty tubing summary shows "n/a" instead of a size list.
            If mlradiantArea.PrimaryCircuits.CircuitTubingSummary.Count > 0 Then
                Return mlradiantArea.PrimaryCircuits.CircuitSizeSummary.SizesString
            Else
                Return "n/a"
            End If
        End Get
    End Property

    Public ReadOnly Property RHCircuitsText As String
        Get
            Return CStr(mlradiantArea.PrimaryCircuits.Count)
        End Get
    End Property

    Public ReadOnly Property AvgSpacingText As String
        Get
            ' A multi-spacing layout is shown through its own ToString, which may list several
            ' spacings. Otherwise the single average spacing is formatted.
            If mlradiantArea.MultiSpacing IsNot Nothing Then
                Return mlradiantArea.MultiSpacing.ToString(minTubeSpacingTemplate)
            Else
                Return minTubeSpacingTemplate.ValueText(mlradiantArea.TubeSpacingAverage)
            End If
        End Get
    End Property

    Public ReadOnly Property AvgSpacingTextSingle As String
        Get
            ' Unlike AvgSpacingText, this always yields a single value, reducing a multi-spacing
            ' layout to its average.
            If mlradiantArea.MultiSpacing IsNot Nothing Then
                Return minTubeSpacingTemplate.ValueText(mlradiantArea.MultiSpacing.AverageSpacing)
            Else
                Return minTubeSpacingTemplate.ValueText(mlradiantArea.TubeSpacingAverage)
            End If
        End Get
    End Property

    Public ReadOnly Property SpacingList As String
        Get
            ' Areas without radiant heating show "n/a". Spacings come from the primary circuits,
            ' or from all circuits when there are no primary ones. If that is still empty, the
            ' average spacing becomes a one-item list, so a heating area always lists at least one
            ' spacing.
            If mlradiantArea.IsRadiantHeating Then
                Dim ret As Belderio.Units.MeasureCollection(Of Belderio.Units.UnitLength)
                If mlradiantArea.PrimaryCircuits.Count = 0 Then
                    ret = mlradiantArea.AllCircuits.DisplaySpacings
                Else
                    ret = mlradiantArea.PrimaryCircuits.DisplaySpacings
                End If
                If ret.Count = 0 Then
                    ret = New Belderio.Units.MeasureCollection(Of Belderio.Units.UnitLength)
                    ret.Add(mlradiantArea.TubeSpacingAverage)
                End If
                ' Uses the same generic spacing template that minTubeSpacingTemplate holds and
                ' joins the items with "/".
                Return ret.ListText(Belderio.LoopCAD.LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate, 0.1 * Belderio.Units.UnitLength.Inches, "/")
            Else
                Return "n/a"
            End If
        End Get
    End Property

    Public ReadOnly Property TotalTubingInPanelText As String
        Get
            ' Sums tubing over the area's tubing areas, not over circuits as
            ' TotalCircuitTubingText does.
            Return circuitLengthTemplate.ValueText(mlradiantArea.TubingAreas.TotalTubingLength)
        End Get
    End Property

    Public ReadOnly Property TotalCircuitTubingText As String
        Get
            Return circuitLengthTemplate.ValueText(mlradiantArea.PrimaryCircuits.TotalLength)
        End Get
    End Property

    Public ReadOnly Property FloorCoverRvText As String
        Get
            Return insulationTemplate.ValueText(mlradiantArea.CoveringRv.Rv)
        End Get
    End Property

    Public ReadOnly Property ReqHeatingTempText As String
        Get
            ' Heating shows the highest required water temperature among the primary circuits and
            ' cooling shows the lowest; each shows "-" when its mode is off.
            If mlradiantArea.IsRadiantHeating Then
                Return dewpointTemplate.ValueText(mlradiantArea.PrimaryCircuits.Heating_MaxRequiredTemp)
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property ReqCoolingTempText As String
        Get
            If mlradiantArea.IsRadiantCooling Then
                Return dewpointTemplate.ValueText(mlradiantArea.PrimaryCircuits.Cooling_MinRequiredTemp)
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property ReqHeatCoolTempText As String
        Get
            ' Both halves already return "-" when their mode is off, so PadValues always receives
            ' two texts.
            Return Belderio.LoopCAD.ReportFunctions.PadValues(ReqHeatingTempText, ReqCoolingTempText, 3)
        End Get
    End Property

    Public ReadOnly Property UnitHeatingText As String
        Get
            ' Gives load per heated area; for example, 12000 Btu/h over 400 ft² gives 30
            ' Btu/h·ft². A zero heated area, or any failure in the division or formatting, shows
            ' "-".
            If mlradiantArea.IsRadiantHeating Then
                Try
                    If mlradiantArea.HeatedArea > Belderio.Units.UnitArea.Zero Then
                        Return unitLoadTemplate.ValueText(mlradiantArea.Heating_TotalRadiantLoad / mlradiantArea.HeatedArea)
                    Else
                        Return "-"
                    End If
                Catch
                    Return "-"
                End Try
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property UnitHeatingCapacityText As String
        Get
            ' Follows the same pattern as UnitHeatingText, but divides the actual panel output
            ' instead of the required radiant load.
            If mlradiantArea.IsRadiantHeating Then
                Try
                    If mlradiantArea.HeatedArea > Belderio.Units.UnitArea.Zero Then
                        Return unitLoadTemplate.ValueText(mlradiantArea.Heating_ActualPanelOutput / mlradiantArea.HeatedArea)
                    Else
                        Return "-"
                    End If
                Catch
                    Return "-"
                End Try
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property UnitCoolingCapacityText As String
        Get
            If mlradiantArea.IsRadiantCooling Then
                Try
                    ' Cooling output is also divided by HeatedArea, so a zero heated area hides
                    ' the cooling value even when cooling is enabled.
                    If mlradiantArea.HeatedArea > Belderio.Units.UnitArea.Zero Then
                        Return unitLoadTemplate.ValueText(mlradiantArea.Cooling_ActualPanelOutput / mlradiantArea.HeatedArea)
                    Else
                        Return "-"
                    End If
                Catch
                    Return "-"
                End Try
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property UnitHeatCoolCapacityText As String
        Get
            Return Belderio.LoopCAD.ReportFunctions.PadValues(UnitHeatingCapacityText, UnitCoolingCapacityText, 4)
        End Get
    End Property

    Public ReadOnly Property HeatingLoadText As String
        Get
            If mlradiantArea.IsRadiantHeating Then
                ' Shows the radiant share only; supplemental heat is excluded here and added in
                ' TotalHeatingLoadText.
                Return heatLossTemplate.ValueText(mlradiantArea.Heating_TotalRadiantLoad)
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property CoolingCapacityText As String
        Get
            ' The cooling column shows actual panel output, while its heating counterpart
            ' HeatingLoadText shows the required load.
            If mlradiantArea.IsRadiantCooling Then
                Return heatLossTemplate.ValueText(mlradiantArea.Cooling_ActualPanelOutput)
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property HeatingCapacityText As String
        Get
            If mlradiantArea.IsRadiantHeating Then
                Return heatLossTemplate.ValueText(mlradiantArea.Heating_ActualPanelOutput)
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property HeatCoolCapacityText As String
        Get
            Return Belderio.LoopCAD.ReportFunctions.PadValues(HeatingCapacityText, CoolingCapacityText, 6)
        End Get
    End Property

    Public ReadOnly Property TotalHeatingLoadText As String
        Get
            ' This value is not gated on radiant heating. It adds the radiant and supplemental
            ' loads, so 8000 + 2000 Btu/h shows 10000 Btu/h, and a room with no radiant heating
            ' still reports its supplemental part.
            Return heatLossTemplate.ValueText(mlradiantArea.Heating_TotalRadiantLoad + mlradiantArea.Heating_Supplemental)
        End Get
    End Property

    Public ReadOnly Property TotalCoolingLoadText As String
        Get
            ' Unlike the heating total, the cooling total appears only for radiant-cooling areas.
            If mlradiantArea.IsRadiantCooling Then
                Return heatLossTemplate.ValueText(mlradiantArea.Cooling_TotalRadiantLoad + mlradiantArea.Cooling_Supplemental)
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property TotalHeatCoolLoadText As String
        Get
            Return Belderio.LoopCAD.ReportFunctions.PadValues(TotalHeatingLoadText, TotalCoolingLoadText, 6)
        End Get
    End Property

    Public ReadOnly Property SupplementalHeatingText As String
        Get
            ' Like the heating total, this is shown whether or not the area does radiant heating.
            Return heatLossTemplate.ValueText(mlradiantArea.Heating_Supplemental)
        End Get
    End Property

    Public ReadOnly Property SupplementalCoolingText As String
        Get
            If mlradiantArea.IsRadiantCooling Then
                Return heatLossTemplate.ValueText(mlradiantArea.Cooling_Supplemental)
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property SupplementalHeatCoolText As String
        Get
            Return Belderio.LoopCAD.ReportFunctions.PadValues(SupplementalHeatingText, SupplementalCoolingText, 6)
        End Get
    End Property

    Public ReadOnly Property HeatingSurfaceTempText As String
        Get
            ' Surface temperatures use the small surface template rather than one of the template
            ' fields.
            If mlradiantArea.IsRadiantHeating Then
                Return Belderio.LoopCAD.LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplateSmall.ValueText(mlradiantArea.Heating_SurfaceTemp)
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property CoolingSurfaceTempText As String
        Get
            If mlradiantArea.IsRadiantCooling Then
                Return Belderio.LoopCAD.LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplateSmall.ValueText(mlradiantArea.Cooling_SurfaceTemp)
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property HeatingCoolingSurfaceTempText As String
        Get
            Return Belderio.LoopCAD.ReportFunctions.PadValues(HeatingSurfaceTempText, CoolingSurfaceTempText, 4)
        End Get
    End Property

End Class

Public Class MLSnowmeltAreaSummary
    ''' <summary>
    ''' Copied from the snow-melt area in the constructor and exposed read-only through Settings.
    ''' </summary>
    Private snowMeltSettings As Belderio.Units.ReportItemCollection
    Public ReadOnly Property Settings As Belderio.Units.ReportItemCollection
        Get
            Return snowMeltSettings
        End Get
    End Property

    Public ReadOnly Property TotalArea As Belderio.Units.Measure(Of Belderio.Units.UnitArea)
    Public ReadOnly Property HeatedArea As Belderio.Units.Measure(Of Belderio.Units.UnitArea)
    Public ReadOnly Property Construction As String
    Public ReadOnly Property SlabDepth As Belderio.Units.Measure(Of Belderio.Units.UnitLength)
    Public ReadOnly Property CharacteristicLength As Belderio.Units.Measure(Of Belderio.Units.UnitLength)
    Public ReadOnly Property WindVelocityMult As String
    Public ReadOnly Property Confidence As String
    Public ReadOnly Property SnowFreeAreaRatio As String
    Public ReadOnly Property Tubing As String
    Public ReadOnly Property TotalCircuits As String
    Public ReadOnly Property TotalLength As Belderio.Units.Measure(Of Belderio.Units.UnitLength)
    Public ReadOnly Property AvgCircuitLength As Belderio.Units.Measure(Of Belderio.Units.UnitLength)
    Public ReadOnly Property AvgTubeSpacing As Belderio.Units.Measure(Of Belderio.Units.UnitLength)
    Public ReadOnly Property SuppyWaterTemp As Belderio.Units.Measure(Of Belderio.Units.UnitTemperature)
    Public ReadOnly Property FlowRate As Belderio.Units.Measure(Of Belderio.Units.UnitVolumetricFlowRate)
    Public ReadOnly Property HeadLoss As Belderio.Units.Measure(Of Belderio.Units.UnitPressure)
    ''' <summary>
    ''' DesignLoad holds the required panel output and DownwardLoss the backloss. TotalHeatLoad
    ''' takes the area's total radiant load as it is, rather than summing those two.
    ''' </summary>
    Public ReadOnly Property DesignLoad As Belderio.Units.Measure(Of Belderio.Units.UnitPower)
    Public ReadOnly Property DownwardLoss As Belderio.Units.Measure(Of Belderio.Units.UnitPower)
    Public ReadOnly Property TotalHeatLoad As Belderio.Units.Measure(Of Belderio.Units.UnitPower)
    Public ReadOnly Property DesignLoadPerSquareFoot As Belderio.Units.Measure(Of Belderio.Units.UnitPowerFlux)
    Public ReadOnly Property DownwardLossPerSquareFoot As Belderio.Units.Measure(Of Belderio.Units.UnitPowerFlux)
    Public ReadOnly Property TotalHeatLoadPerSquareFoot As Belderio.Units.Measure(Of Belderio.Units.UnitPowerFlux)
    ''' <summary>
    ''' Takes a one-time snapshot. Circuit count, flow and head loss come from the snow-melt subset
    ''' of the primary circuits, but AvgCircuitLength averages all primary circuits.
    ''' </summary>
    Public Sub New(snowmelt As Belderio.Radiant.GenericMaterials.MLFramework.MLRadiantArea)
        With snowmelt

            TotalHeatLoad = .Heating_TotalRadiantLoad
            TotalArea = .RoomArea
            HeatedArea = .HeatedArea
            Construction = .PanelStructure.Name
            SlabDepth = .PanelStructure.TubingLayer.Thickness

            ' The area must actually be an MLSnowMeltArea, because this assignment narrows the
            ' type and throws InvalidCastException for any other radiant area.
            Dim ss As Belderio.Radiant.GenericMaterials.MLFramework.MLSnowMeltArea = snowmelt
            snowMeltSettings = ss.SnowMeltSettings

            ' With no tubing summary entries, Tubing stays unassigned.
            If .PrimaryCircuits.SnowMeltCircuits.CircuitTubingSummary.Count > 0 Then
                Tubing = .PrimaryCircuits.SnowMeltCircuits.CircuitTubingSummary.TubeTypesString
            End If
            TotalCircuits = CStr(.PrimaryCircuits.SnowMeltCircuits.Count)

            TotalLength = .TubingAreas.TotalTubingLength
            AvgTubeSpacing = .TubeSpacingAverage
            AvgCircuitLength = .PrimaryCircuits.AverageLength

            ' The supply temperature is read only when the snow-melt circuits have a manifold;
            ' otherwise it stays unassigned.
            If .PrimaryCircuits.SnowMeltCircuits.Manifolds.Count > 0 Then
                SuppyWaterTemp = .PrimaryCircuits.SnowMeltCircuits.Heating_MaxRequiredTemp
            End If
            FlowRate = .PrimaryCircuits.SnowMeltCircuits.TotalFlow
            HeadLoss = .PrimaryCircuits.SnowMeltCircuits.MaxHeadLoss
            DesignLoad = .Heating_RequiredPanelOutput
            DownwardLoss = .Heating_Backloss
            ' Per-area values divide by the total area, not the heated area. Example: 30000 Btu/h
            ' over 600 ft² gives 50 Btu/h·ft².
            ' A zero total area leaves the per-area values unassigned.
            If .RoomArea > Belderio.Units.UnitArea.Zero Then
                DesignLoadPerSquareFoot = .Heating_RequiredPanelOutput / .RoomArea
                DownwardLossPerSquareFoot = .Heating_Backloss / .RoomArea
                TotalHeatLoadPerSquareFoot = .Heating_TotalRadiantLoad / .RoomArea
            End If
        End With
    End Sub

End Class
