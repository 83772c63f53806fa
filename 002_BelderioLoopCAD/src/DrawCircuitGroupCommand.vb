Imports Belderio.CAD.Application
Imports Belderio.CAD.Geometry

''' <summary>
''' Draws a pair of circuits side by side at the project's circuit drawing spacing, starting at the
''' given point (a manifold's) when there is one.
''' </summary>
Public Class DrawCircuitGroupCommand
    Inherits CommandBase

    ''' <summary>The number of circuits drawn side by side.</summary>
    Private Const GroupCount As Integer = 2

    Private ReadOnly m_StartPoint As PointG

    Public Sub New()
    End Sub

    Public Sub New(ByVal startPoint As PointG)
        m_StartPoint = startPoint
    End Sub

    Public Overrides Function CanExecute() As Boolean
        Return App.AW.MainForm IsNot Nothing AndAlso App.AW.CurrentDocument IsNot Nothing
    End Function

    Public Overrides Sub Execute()
        Dim spacing = App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing
        If m_StartPoint Is Nothing Then
            App.AW.MainForm.StartDrawingOperation(New DrawCircuitGroupOperation(GroupCount))
        Else
            App.AW.MainForm.StartDrawingOperation(New DrawCircuitGroupOperation(GroupCount, spacing, m_StartPoint))
        End If
        App.AW.LastDrawingCommand = New DrawCircuitGroupCommand()
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Draw Circuit Pair"
        End Get
    End Property

End Class
