Imports Belderio.LoopCAD.Dialogs.RadiantPanelCalculator

''' <summary>The radiant panel calculator for heating only: cooling is left out of the inputs.</summary>
Public Class RadiantHeatingCalculationDialog
    Inherits RadiantPanelCalculatorDialog

    Public Sub New()
        MyBase.New()
        Text = "Radiant Heating Calculator"
    End Sub

    ''' <summary>Fresh inputs with heating only.</summary>
    Public Overrides Sub Init()
        MyBase.Init()
        Inputs.IncludeCooling = False
        Inputs.IncludeHeating = True
    End Sub

End Class
