' Describes a design-error solution that suggests shortening a circuit whose head loss exceeds a
' limit, and computes the longest length that would meet that limit. The description runs a
' bisection search over circuit length that reuses the circuit's tube type, flow rate, fluid and
' head-loss temperature, so only length varies. When no length is found, the description falls
' back to generic text.
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Radiant
Imports Belderio.Units

Public Class DecreaseCircuitLengthSolution
    Implements IDesignErrorSolution

    Protected m_Circuit As Circuit
    Protected m_MaxHeadloss As Measure(Of UnitPressure)

    Public Sub New(circuit As Circuit, maxHeadloss As Measure(Of UnitPressure))
        m_Circuit = circuit
        m_MaxHeadloss = maxHeadloss
    End Sub

    Private ReadOnly Property Description As String Implements IDesignErrorSolution.Description
        Get
            Try
                ' Any exception from the search, such as from the tube-type lookup or a head-loss
                ' calculation, is caught below and yields the generic text.
                Dim targetLength = GetTargetLength()
                If targetLength IsNot Nothing Then
                    Return "The head loss of the circuit can be decreased by decreasing the length of the circuit to at most " & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(targetLength) & "."

                End If
                Return "The head loss of the circuit can be decreased by decreasing the length of the circuit."
            Catch
                Return "The head loss of the circuit can be decreased by decreasing the length of the circuit."

            End Try
        End Get
    End Property

    ''' <summary>
    ''' Bisects between 1 inch and the current circuit length, relying on head loss rising with
    ''' length. Returns Nothing when even 1 inch exceeds the limit or after more than 100000 rounds.
    ''' Otherwise it returns a length whose head loss is within 0.0001 ft of water of the limit.
    ''' </summary>
    Protected Function GetTargetLength() As Measure(Of UnitLength)
        Dim cntr = 0
        Dim maxCntr = 100000
        Dim tubeTypeDef = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(m_Circuit.TubeTypeID)
        Dim lowerLimit = m_Circuit.Length
        Dim upperLimit = m_Circuit.Headloss
        Dim zeroLength As Measure(Of UnitLength) = 1 * UnitLength.Inches
        Dim zeroLengthHeadloss = LoopCADAddOnBase.RadiantCalculations.PipeHeadloss(tubeTypeDef, zeroLength, m_Circuit.FlowRate, m_Circuit.HeadLossCalculationTemp, m_Circuit.Fluid)
        If zeroLengthHeadloss > m_MaxHeadloss Then
            Return Nothing
        End If
        ' For a 100 m circuit the first probe is 0.0254 + (100 − 0.0254) / 2 ≈ 50.01 m.
        Dim m1 As Measure(Of UnitLength) = zeroLength + (lowerLimit - zeroLength) / 2
        Dim m1Headloss = LoopCADAddOnBase.RadiantCalculations.PipeHeadloss(tubeTypeDef, m1, m_Circuit.FlowRate, m_Circuit.HeadLossCalculationTemp, m_Circuit.Fluid)
        Do
            ' Too much head loss moves the long end (lowerLimit) down to the probe; otherwise the
            ' short end (zeroLength) moves up, so the interval halves each round.
            If m1Headloss > m_MaxHeadloss Then
                lowerLimit = m1
                upperLimit = LoopCADAddOnBase.RadiantCalculations.PipeHeadloss(tubeTypeDef, lowerLimit, m_Circuit.FlowRate, m_Circuit.HeadLossCalculationTemp, m_Circuit.Fluid)
            Else
                zeroLength = m1
                zeroLengthHeadloss = LoopCADAddOnBase.RadiantCalculations.PipeHeadloss(tubeTypeDef, zeroLength, m_Circuit.FlowRate, m_Circuit.HeadLossCalculationTemp, m_Circuit.Fluid)
            End If
            m1 = zeroLength + (lowerLimit - zeroLength) / 2
            m1Headloss = LoopCADAddOnBase.RadiantCalculations.PipeHeadloss(tubeTypeDef, m1, m_Circuit.FlowRate, m_Circuit.HeadLossCalculationTemp, m_Circuit.Fluid)
            cntr += 1
        Loop Until Math.Abs(m1Headloss.ConvertTo(UnitPressure.Ft_Water) - m_MaxHeadloss.ConvertTo(UnitPressure.Ft_Water)) <= 0.0001 Or (cntr > maxCntr)

        If cntr > maxCntr Then
            Return Nothing
        End If
        Return m1
    End Function


    Public Sub Execute() Implements IDesignErrorSolution.Execute

    End Sub

    Private ReadOnly Property IsExecutable As Boolean Implements IDesignErrorSolution.IsExecutable
        Get
            Return False
        End Get
    End Property

    Private ReadOnly Property Name As String Implements IDesignErrorSolution.Name
        Get
            Return "Decrease Circuit Length"
        End Get
    End Property
End Class
