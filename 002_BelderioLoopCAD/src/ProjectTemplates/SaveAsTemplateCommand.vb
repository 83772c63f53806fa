' Offers a command that saves the open document as a project template through a save dialog.
' CanExecute decides when the command is available. Execute commits the workspace's pending
' setting step before it builds the dialog from the current document, and it disposes the dialog
' after the dialog closes.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Settings.UserSettings

Namespace ProjectTemplates
    ''' <summary>
    ''' A custom implementation of a Save as Template command.
    ''' </summary>
    Public Class SaveAsTemplateCommand
        Inherits CommandBase

        Public Overrides ReadOnly Property Text As String
            Get
                Return "Save as Template..."
            End Get
        End Property
        Public Overrides Sub Execute()
            App.ApplicationWorkspace.ValidateAndCommitSettingStep()

            'Create a ProjectTemplateSaveForm for the current document
            Using dlg = New ProjectTemplateSaveForm(App.AW.CurrentDocument)
                dlg.ShowDialog()
            End Using
        End Sub
        Public Overrides Function CanExecute() As Boolean
            Dim doc = App.AW.CurrentDocument
            ' The command is disabled when no document is open, when the document's heat-loss
            ' method is marked legacy, or when the document is an optional tools project.
            Return Not doc Is Nothing _
                    AndAlso Not ContainsLegacySettings(doc) _
                    AndAlso Not doc.DocumentType = DocumentType.OptionalToolsProject
        End Function
        Private Function ContainsLegacySettings(document As CADDocument) As Boolean
            ' Resolves the heat-loss method from the document's stored ID through the Safe lookup
            ' and reports only its IsLegacy flag.
            Return LoopCADAddOnBase.SafeGetHeatlossMethod(document.DesignSettings.HeatlossMethodID).IsLegacy
        End Function

    End Class
End Namespace
