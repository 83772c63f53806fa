''' <summary>
''' Switches a quick design document to full drawing mode in one transaction, then shows the
''' Circuits view and updates the UI. CanExecute, which Execute checks first, requires an open
''' document that is in quick design mode.
''' </summary>
Public Class ConvertToFullProjectCommand
    Inherits CAD.Application.CommandBase

    Public Overrides Sub Execute()
        If CanExecute() Then
            CAD.Application.App.AW.BeginTransaction("Convert to Full Drawing Mode")
            CAD.Application.App.AW.CurrentDocument.RadiantQuickDesign = False
            ' When any radiant areas exist the filename is emptied, so the converted document no
            ' longer carries its previous filename.
            If CAD.Application.App.AW.CurrentDocument.AllRadiantAreas.Count > 0 Then
                CAD.Application.App.AW.CurrentDocument.Filename = String.Empty
            End If
            CAD.Application.App.AW.MainForm.ShowViewByName("Circuits")
            CAD.Application.App.AW.MainForm.UpdateUI()
            CAD.Application.App.AW.CommitTransaction()
        End If
    End Sub

    Public Overrides Function CanExecute() As Boolean
        If CAD.Application.App.AW.CurrentDocument IsNot Nothing AndAlso CAD.Application.App.AW.CurrentDocument.RadiantQuickDesign Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Overrides ReadOnly Property Text() As String
        Get
            Return "Convert To Full Drawing Mode"
        End Get
    End Property

End Class
