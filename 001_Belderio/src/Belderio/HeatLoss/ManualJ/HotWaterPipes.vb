Imports System.ComponentModel
Imports Belderio.Units

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>Nominal size of a hot water pipe run through unconditioned space.</summary>
    Public Enum JHotWaterPipeType
        <Description("1/2 in")> HalfInch = 0
        <Description("3/4 in")> ThreeQuarterInch = 1
        <Description("1 in")> OneInch = 2
        <Description("1-1/4 in")> OneAndQuarterInch = 3
    End Enum

    ''' <summary>
    ''' A hot water pipe run outside the conditioned space. Its loss is ΔT over the resistance of
    ''' 1/2 in of insulation (k 0.25 Btu·in/h·ft²·°F, where insulated) and the outer surface film
    ''' (1.65 Btu/h·ft²·°F, convection and radiation), per foot of pipe.
    ''' </summary>
    Public Class JHotWaterPipe
        Private m_Name As String = ""
        Private m_PipeType As JHotWaterPipeType = JHotWaterPipeType.ThreeQuarterInch
        Private m_Length As Measure(Of UnitLength) = UnitLength.Zero
        Private m_Insulated As Boolean = True
        Private m_FluidTemp As Measure(Of UnitTemperature) = 140.0 * UnitTemperature.Fahernheit
        Private m_AmbientTemp As Measure(Of UnitTemperature) = 40.0 * UnitTemperature.Fahernheit

        ''' <summary>Name of the run.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>Nominal size.</summary>
        Public Property PipeType As JHotWaterPipeType
            Get
                Return m_PipeType
            End Get
            Set(value As JHotWaterPipeType)
                m_PipeType = value
            End Set
        End Property

        ''' <summary>Length of the run.</summary>
        Public Property Length As Measure(Of UnitLength)
            Get
                Return m_Length
            End Get
            Set(value As Measure(Of UnitLength))
                m_Length = value
            End Set
        End Property

        ''' <summary>True where the pipe has 1/2 in of insulation.</summary>
        Public Property Insulated As Boolean
            Get
                Return m_Insulated
            End Get
            Set(value As Boolean)
                m_Insulated = value
            End Set
        End Property

        ''' <summary>Water temperature.</summary>
        Public Property FluidTemp As Measure(Of UnitTemperature)
            Get
                Return m_FluidTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_FluidTemp = value
            End Set
        End Property

        ''' <summary>Temperature around the pipe.</summary>
        Public Property AmbientTemp As Measure(Of UnitTemperature)
            Get
                Return m_AmbientTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_AmbientTemp = value
            End Set
        End Property

        ''' <summary>Outside diameter of copper tube of the size, inches (nominal + 1/8 in).</summary>
        Public ReadOnly Property OutsideDiameter As Double
            Get
                Dim od() As Double = {0.625, 0.875, 1.125, 1.375}
                Return od(CInt(m_PipeType))
            End Get
        End Property

        ''' <summary>Heat lost by the run.</summary>
        Public ReadOnly Property HeatLoss As Measure(Of UnitPower)
            Get
                Dim dt = m_FluidTemp.ConvertTo(UnitTemperature.Fahernheit) - m_AmbientTemp.ConvertTo(UnitTemperature.Fahernheit)
                If dt <= 0 Then Return UnitPower.Zero
                Dim r1 = OutsideDiameter / 2 / 12.0                ' ft
                Dim r2 = r1 + If(m_Insulated, 0.5 / 12.0, 0)       ' ft
                Dim rInsulation = If(m_Insulated, Math.Log(r2 / r1) / (2 * Math.PI * (0.25 / 12.0)), 0) ' h·ft·°F/Btu per ft
                Dim rFilm = 1 / (1.65 * 2 * Math.PI * r2)
                Return (dt / (rInsulation + rFilm) * m_Length.ConvertTo(UnitLength.Feet)) * UnitPower.Btu_per_Hour
            End Get
        End Property

        ''' <summary>A copy of the run.</summary>
        Public Function Clone() As JHotWaterPipe
            Return DirectCast(MemberwiseClone(), JHotWaterPipe)
        End Function
    End Class

    ''' <summary>Hot water pipe runs.</summary>
    Public Class JHotWaterPipingCollection
        Inherits System.Collections.ObjectModel.Collection(Of JHotWaterPipe)

        ''' <summary>Sum of the runs' losses.</summary>
        Public ReadOnly Property TotalHeatLoss As Measure(Of UnitPower)
            Get
                Return Me.Sum(Function(p) p.HeatLoss.ConvertTo(UnitPower.Btu_per_Hour)) * UnitPower.Btu_per_Hour
            End Get
        End Property

        ''' <summary>Sum of the runs' lengths.</summary>
        Public ReadOnly Property ExposedLength As Measure(Of UnitLength)
            Get
                Return Me.Sum(Function(p) p.Length.ConvertTo(UnitLength.Feet)) * UnitLength.Feet
            End Get
        End Property

        ''' <summary>Sum of the runs' losses (same as <see cref="TotalHeatLoss"/>).</summary>
        Public ReadOnly Property Heatloss As Measure(Of UnitPower)
            Get
                Return TotalHeatLoss
            End Get
        End Property

        ''' <summary>True where both hold the same runs in the same order.</summary>
        Public Function IsEqualTo(other As JHotWaterPipingCollection) As Boolean
            If other Is Nothing OrElse other.Count <> Count Then Return False
            For i = 0 To Count - 1
                Dim a = Me(i), b = other(i)
                If a.Name <> b.Name OrElse a.PipeType <> b.PipeType OrElse a.Insulated <> b.Insulated Then Return False
                If Math.Abs(a.Length.ConvertTo(UnitLength.Feet) - b.Length.ConvertTo(UnitLength.Feet)) > 0.000001 Then Return False
                If Math.Abs(a.FluidTemp.ConvertTo(UnitTemperature.Fahernheit) - b.FluidTemp.ConvertTo(UnitTemperature.Fahernheit)) > 0.000001 Then Return False
                If Math.Abs(a.AmbientTemp.ConvertTo(UnitTemperature.Fahernheit) - b.AmbientTemp.ConvertTo(UnitTemperature.Fahernheit)) > 0.000001 Then Return False
            Next
            Return True
        End Function

        ''' <summary>
        ''' The runs as a tab separated table for the review page: a header line, then name, size,
        ''' length (ft), insulated, and loss (Btu/h) of each run, lines ending with CR LF.
        ''' </summary>
        Public ReadOnly Property ReviewStepValues As String
            Get
                Dim sb As New Text.StringBuilder
                sb.Append("Name" & vbTab & "Size" & vbTab & "Length (ft)" & vbTab & "Insulated" & vbTab & "Heat Loss (Btu/h)" & vbCrLf)
                For Each p In Me
                    sb.Append(p.Name & vbTab & EnumHelper.EnumHelper.GetDescription(p.PipeType) & vbTab & p.Length.ConvertTo(UnitLength.Feet).ToString("0.0") & vbTab &
                              If(p.Insulated, "Yes", "No") & vbTab & p.HeatLoss.ConvertTo(UnitPower.Btu_per_Hour).ToString("0") & vbCrLf)
                Next
                Return sb.ToString
            End Get
        End Property

        ''' <summary>A copy holding copies of the runs.</summary>
        Public Function Clone() As JHotWaterPipingCollection
            Dim c As New JHotWaterPipingCollection
            For Each p In Me
                c.Add(p.Clone)
            Next
            Return c
        End Function
    End Class
End Namespace
