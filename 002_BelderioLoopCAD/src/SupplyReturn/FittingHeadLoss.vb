' Computes a fitting's pressure loss from flow rate in three interchangeable forms: a CV
' coefficient, an equivalent tube length, or a K coefficient. Only the equivalent-length form uses
' temperature and fluid.
Imports Belderio.Radiant
Imports Belderio.Radiant.SupplyReturn
Imports Belderio.Units

Namespace SupplyReturn
Public Class FittingHeadLossCV
    Inherits FittingHeadLoss
    Public Sub New(cvValue As Double)
        Me.CV = cvValue
    End Sub
    Public Property CV As Double
    Public Overrides Function HeadLoss(flowRate As Measure(Of UnitVolumetricFlowRate), temperature As Measure(Of UnitTemperature), fluid As Fluid) As Measure(Of UnitPressure)
        ' Loss in psi is the flow in US gallons per minute squared, divided by CV squared; 10 gpm
        ' with CV 5 gives 100/25 = 4 psi.
        Return CType(flowRate.ConvertTo(UnitVolumetricFlowRate.USGPM) ^ 2 / Me.CV ^ 2 * CType(UnitPressure.Psi, UnitGeneric), Measure(Of UnitPressure))
    End Function
End Class

Public Class FittingHeadLossEquivalentLength
    Inherits FittingHeadLoss
    Public Sub New(tubeType As TubeType, equivalentLength As Measure(Of UnitLength))
        Me.Length = equivalentLength
        Me.TubeType = tubeType
    End Sub
    Public Property TubeType As TubeType
    Public Property Length As Measure(Of UnitLength)
    Public Overrides Function HeadLoss(flowRate As Measure(Of UnitVolumetricFlowRate), temperature As Measure(Of UnitTemperature), fluid As Fluid) As Measure(Of UnitPressure)
        ' Treats the fitting as a straight run of this tube type and length, so its loss follows
        ' the shared pipe calculation.
        Return LoopCADAddOnBase.RadiantCalculations.PipeHeadloss(Me.TubeType, Me.Length, flowRate, temperature, fluid)
    End Function
End Class

Public Class FittingHeadLossK
    Inherits FittingHeadLoss
    Public Sub New(kValue As Double)
        Me.K = kValue
    End Sub
    Public Property K As Double
    Public Overrides Function HeadLoss(flowRate As Measure(Of UnitVolumetricFlowRate), temperature As Measure(Of UnitTemperature), fluid As Fluid) As Measure(Of UnitPressure)
        ' Loss is K times flow in US gallons per minute, in psi; K 0.2 at 10 gpm gives 2 psi.
        Return CType(Me.K * flowRate.ConvertTo(UnitVolumetricFlowRate.USGPM) * CType(UnitPressure.Psi, UnitGeneric), Measure(Of UnitPressure))
    End Function
End Class
End Namespace
