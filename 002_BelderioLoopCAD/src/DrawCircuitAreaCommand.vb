' Hands a new DrawCircuitAreaOperation to the main form each time it runs, so no drawing state
' carries over between uses.
Imports Belderio.CAD
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application

Public Class DrawCircuitAreaCommand : Inherits CommandBase
    Public Overrides Sub Execute()
        App.AW.MainForm.StartDrawingOperation(New DrawCircuitAreaOperation)

    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Draw Circuit Area"
        End Get
    End Property
End Class
