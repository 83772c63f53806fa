' Plain numbers stay static: there is no state, and a value is converted only where it is read.
' The Rsi overload for a construction differs from the others, because it throws instead of
' returning zero. Power and Temp turn results back into measures in watts and degrees Celsius.
Imports Belderio.Units

Namespace Belderio.HeatLoss
    ''' <summary>
    ''' Reads measures as SI numbers and makes measures from them, so the calculations work on
    ''' plain numbers in one system. A missing measure reads as zero.
    ''' </summary>
    Friend NotInheritable Class SI
        ''' <summary>
        ''' The private constructor keeps the class from being created; all members are Shared.
        ''' </summary>
        Private Sub New()
        End Sub

        Public Shared Function M(value As Measure(Of UnitLength)) As Double
            If value Is Nothing Then Return 0
            Return value.ConvertTo(UnitLength.Meters)
        End Function

        Public Shared Function M2(value As Measure(Of UnitArea)) As Double
            If value Is Nothing Then Return 0
            Return value.ConvertTo(UnitArea.Meters2)
        End Function

        ''' <summary>
        ''' A missing temperature reads as 0 °C, which is a real temperature, so the calculations
        ''' cannot tell it apart from one that was entered.
        ''' </summary>
        Public Shared Function C(value As Measure(Of UnitTemperature)) As Double
            If value Is Nothing Then Return 0
            Return value.ConvertTo(UnitTemperature.Celcius)
        End Function

        Public Shared Function K(value As Measure(Of UnitTemperatureDiff)) As Double
            If value Is Nothing Then Return 0
            Return value.ConvertTo(UnitTemperatureDiff.Celcius)
        End Function

        Public Shared Function Rsi(value As Measure(Of UnitRValue)) As Double
            If value Is Nothing Then Return 0
            Return value.ConvertTo(UnitRValue.RSI)
        End Function

        ''' <summary>
        ''' A missing construction, or one whose R value is missing, zero or negative, throws. A
        ''' result from here is therefore always positive and can safely be divided by.
        ''' </summary>
        Public Shared Function Rsi(construction As IBuildingConstruction) As Double
            If construction Is Nothing Then Throw New InvalidOperationException("A surface has no construction.")
            Dim r = Rsi(construction.Rv)
            If r <= 0 Then Throw New InvalidOperationException("Construction '" & construction.Name & "' has no R value.")
            Return r
        End Function

        Public Shared Function W(value As Measure(Of UnitPower)) As Double
            If value Is Nothing Then Return 0
            Return value.ConvertTo(UnitPower.Watts)
        End Function

        Public Shared Function Ls(value As Measure(Of UnitVolumetricFlowRate)) As Double
            If value Is Nothing Then Return 0
            Return value.ConvertTo(UnitVolumetricFlowRate.Liters_Per_s)
        End Function

        Public Shared Function Power(watts As Double) As Measure(Of UnitPower)
            Return watts * UnitPower.Watts
        End Function

        Public Shared Function Temp(celsius As Double) As Measure(Of UnitTemperature)
            Return celsius * UnitTemperature.Celcius
        End Function

        ''' <summary>Conduction A·ΔT/R in watts; zero for no area or no (or negative) ΔT.</summary>
        Public Shared Function Conduction(areaM2 As Double, deltaK As Double, rsiValue As Double) As Double
            ' For example, 10 m² at a ΔT of 20 K through RSI 2.5 gives 10·20/2.5 = 80 W. A
            ' negative ΔT returns 0 and counts no gain. rsiValue is not checked here, so callers
            ' pass a positive one.
            If areaM2 <= 0 OrElse deltaK <= 0 Then Return 0
            Return areaM2 * deltaK / rsiValue
        End Function
    End Class
End Namespace
