''' <summary>
''' Command that is always enabled and shows the radiant heating calculation dialog modally. It
''' calls Init first and disposes the dialog once ShowDialog returns.
''' </summary>
Public Class RadiantHeatingCalculatorCommand
    Inherits CAD.Application.CommandBase

    Public Sub New()

    End Sub

    Public Overrides Function CanExecute() As Boolean
        Return True
    End Function

    Public Overrides Sub Execute()
        Dim calculator As RadiantHeatingCalculationDialog

        calculator = New RadiantHeatingCalculationDialog
        calculator.Init()
        calculator.ShowDialog()
        ' Dispose runs only after the modal call has returned.
        calculator.Dispose()

    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Radiant Heating Calculator"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return "Radiant Heating Calculator"
        End Get
    End Property

End Class
