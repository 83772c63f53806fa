Imports Belderio.CAD.Application
Imports Belderio.CAD.Document

' The part of the add-on base that opens the new-project wizard for File > New.
Partial Public MustInherit Class LoopCADAddOnBase

#Region "New project"
    ''' <summary>
    ''' With the main window shown, the new-project wizard readies project; its project is given
    ''' back when the user finishes it. Cancelled, it leaves no project open.
    ''' </summary>
    Private Sub ShowNewProjectWizard(project As CADDocument, ByRef wizardProject As CADDocument)
        If App.AW.MainForm Is Nothing OrElse Not App.AW.MainForm.Visible Then Return
        Using dialog As New NewProject.NewProjectDialog(ApplicationConfiguration)
            Dim result = dialog.ShowWizard(project)
            If result.Result = DialogResult.OK Then
                wizardProject = result.Project
            Else
                App.AW.CloseDocument()
            End If
        End Using
    End Sub
#End Region

End Class
