' Shows one floating diagnostic window shared by every instance of this command, creating the form
' on first use and calling ShowFloat only while it is hidden.
Imports Belderio.CAD.Application

Public Class ShowFloatingDiagnosticWindow
    Inherits CommandBase

    Public Overrides Sub Execute()
        If diagnosticForm Is Nothing Then
            diagnosticForm = New FloatDiagnosticForm
        End If
        If diagnosticForm.Visible = False Then
            diagnosticForm.ShowFloat()
        End If
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Float Diagnostics"
        End Get
    End Property

    Private Shared diagnosticForm As FloatDiagnosticForm
End Class
