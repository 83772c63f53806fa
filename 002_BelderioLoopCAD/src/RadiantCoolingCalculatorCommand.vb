''' <summary>
''' Opens the radiant panel calculator dialog modally after calling its Init. The command is enabled
''' whenever a debugger is attached, and otherwise only when the add-on instance reports radiant
''' cooling as available.
''' </summary>
Public Class RadiantCoolingCalculatorCommand
    Inherits CAD.Application.CommandBase

    Public Sub New()
    End Sub

    Public Overrides Function CanExecute() As Boolean
        If Debugger.IsAttached Then Return True
        If LoopCADAddOnBase.Instance.IsRadiantCoolingAvailable Then Return True
        Return False
    End Function

    Public Overrides Sub Execute()
        Dim calculator As Dialogs.RadiantPanelCalculator.RadiantPanelCalculatorDialog

        calculator = New Dialogs.RadiantPanelCalculator.RadiantPanelCalculatorDialog
        ' Init runs before ShowDialog so the dialog is prepared before it appears.
        calculator.Init()
        calculator.ShowDialog()

    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Radiant Panel Calculator"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return "Radiant Panel Calculator"
        End Get
    End Property

End Class
