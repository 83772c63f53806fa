' Shows a GForm0 instance modally for the Manual D Test Hub command; Execute blocks until that
' form closes.
Imports Belderio.CAD.Application

Public Class ManualDTestHubSelectionTestCommand
    Inherits CommandBase
    Public Sub New()
    End Sub

    Public Overrides Sub Execute()
        Dim testHub As New Belderio.LoopCAD.ManualD.Testing.GForm0
        testHub.ShowDialog()


    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Manual D Test Hub"
        End Get
    End Property
End Class
