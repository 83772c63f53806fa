Imports System.ComponentModel

Namespace Dialogs.RadiantPanelCalculator

    ''' <summary>Which value the panel calculator is given, the others being worked out from it.</summary>
    Public Enum RadiantPanelCalculationMode
        ''' <summary>The total flow is given.</summary>
        <Description("Specify Flow")>
        SpecifyFlow
        ''' <summary>The cooling water temperature rise is given.</summary>
        <Description("Specify Cooling ΔT")>
        SpecifyCoolingDeltaT
        ''' <summary>The heating water temperature drop is given.</summary>
        <Description("Specify Heating ΔT")>
        SpecifyHeatingDeltaT
    End Enum

End Namespace
