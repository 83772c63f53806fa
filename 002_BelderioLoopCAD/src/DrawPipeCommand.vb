' Starts a pipe drawing operation for the domain and tube type fixed at construction, and records
' itself as the last drawing command. Its menu label includes the tube type's short text.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.Radiant

Public Class DrawPipeCommand
    Inherits CommandBase

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Draw Pipe (" & Me._TubeType.ShortText & ")"
        End Get
    End Property

    Private _TubeType As TubeType
    Private _Domain As ConnectorSystemDomain
    Public Sub New(domain As ConnectorSystemSubType, tubeType As TubeType)
        MyBase.New()
        Me._TubeType = tubeType
        Me._Domain = domain
    End Sub
    Public Overrides Sub Execute()
        App.AW.MainForm.StartDrawingOperation(New Belderio.LoopCAD.DrawPipeOperation(Me._Domain, Me._TubeType))
        App.AW.LastDrawingCommand = Me
    End Sub

    Public Overrides Function CanExecute() As Boolean
        ' When the main form is not in a drawing view, the function returns VB's default value,
        ' False.
        If (App.AW.MainForm.IsDrawingView()) Then
            Return True
        End If
    End Function

End Class
