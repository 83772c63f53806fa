Imports System.ComponentModel

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>
    ''' Manual J class of a location's mean daily temperature range in summer.
    ''' </summary>
    Public Enum DailyRange
        <Description("Low")> Low = 0
        <Description("Medium")> Medium = 1
        <Description("High")> High = 2
    End Enum
End Namespace
