' Starts an inline valve drop operation on the main form and records itself as the last drawing
' command; it is enabled only when a main form exists and shows a drawing view.
Imports Belderio.CAD.Application
Public Class AddInlineValveCommand
    Inherits CommandBase

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Add Valve"
        End Get
    End Property

    Public Overrides Sub Execute()
        App.AW.MainForm.StartDrawingOperation(New Belderio.LoopCAD.DropInlineValveOperation)
        App.AW.LastDrawingCommand = Me
    End Sub

    Public Overrides Function CanExecute() As Boolean
        Return ((App.AW.MainForm IsNot Nothing) AndAlso (App.AW.MainForm.IsDrawingView))
    End Function

End Class
