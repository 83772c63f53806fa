' A dialog that shows a read-only summary of the open project and saves it as a project template
' file named from the text box. The constructor stores the project and calls Initialize, which
' fills the summary labels and hides rows that do not apply, depending on whether the project is
' snow melt or radiant. On Save, the factory builds the template and the file name is sanitized.
' An extension coded from the project kind and license is appended, and the file is written to the
' configured template folder. An overwrite prompt and a one-time fallback to the default folder
' guard the write.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.ProjectTemplates.ProjectTypes
Imports Belderio.LoopCAD.PropertyControls
Imports Belderio.Library
Imports Belderio.UI

Namespace ProjectTemplates
Public Class ProjectTemplateSaveForm
    Dim projectTemplateNew As ProjectTemplate
    ''' <summary>
    ''' Fixed last segment of every template extension; nothing in this class changes it.
    ''' </summary>
    Dim headlossSpecifier As String = "htgt"

    Dim project As CADDocument

    Sub New(project As CADDocument)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.project = project

        ' Initialize reads the project field, so it has to run after that field is assigned.
        Initialize()
    End Sub

    Sub Initialize()
        TextBoxName.Text = project.Header.Name

        Dim detailedHeatLossLabel As String = ControlPropertyUtilities.GetHeatlossTypeLabel(project.DesignSettings, project.RadiantDesignDefaults, ProjectTypes.ProjectTypes.GetProjectType(project.DesignSettings, project.RadiantDesignDefaults), False)
        LabelHeatLossMethod.Text = detailedHeatLossLabel
        If project.RadiantDesignDefaults.IsSnowMeltProject Then
            InitializeSnowMeltProject()
        Else
            InitializeRadiantProject()
        End If

    End Sub

    Private Sub InitializeRadiantProject()
        LabelProjectType.Text = "Residential"
        LabelDesignLocation.Text = project.DesignSettings.DesignLocation.Name
        ' Commercial mode hides the design location rows and replaces the default "Residential"
        ' text set just above.
        If project.DesignSettings.IsCommercialMode Then
            RemoveDesignLocationFields()
            LabelProjectType.Text = "Commercial"
        End If
        ' Example: two floorplans give "2, " followed by the bottom floorplan's structure type
        ' text.
        LabelFloorplans.Text = project.Floorplans.Count & ", " & project.Floorplans.BottomFloorplan.StructureTypeText
    End Sub
    Private Sub InitializeSnowMeltProject()
        LabelProjectType.Text = "Snow Melt"

        RemoveFloorplanFields()
        LabelDesignLocation.Text = project.RadiantDesignDefaults.SnowMeltSettings.SnowMeltLocation.Name
        ' The design location rows are hidden if either manual flag is set. `Or` evaluates both
        ' sides.
        If project.RadiantDesignDefaults.IsSnowmeltManualLoad Or project.DesignSettings.IsManualHeatloss Then
            RemoveDesignLocationFields()
        End If

    End Sub

    Private Sub RemoveDesignLocationFields()
        LabelDesignLocationField.Visible = False
        LabelDesignLocation.Visible = False
    End Sub

    Private Sub RemoveFloorplanFields()
        LabelFloorplans.Visible = False
        LabelFloorplansField.Visible = False
    End Sub

    Private Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click

        Dim projectTemplateFactory As New ProjectTemplateFactory

        ' A new template is built on each click, replacing any left by an earlier attempt.
        projectTemplateNew = projectTemplateFactory.CreateProjectTemplate(project, ProjectTemplateSettings.CurrentApplicationTemplateVersion)

        projectTemplateNew.Name = TextBoxName.Text
        projectTemplateNew.Description = TextBoxDescription.Text

        Dim saveFilename As String = SystemTools.CreateValidFilename(projectTemplateNew.Name)

        Dim saveConfirmed As Boolean = True

        ' For an empty name, the path is still built and checked below, but saveConfirmed stays
        ' False, so nothing is written.
        If saveFilename.ToString.Length < 1 Then
            MessageBox.Show("Project template name is invalid.")
            saveConfirmed = False
        End If

        ' Example: if CreateValidFilename returns "MyHome" for a residential project with the base
        ' license code, the name becomes "MyHome.r.htgt".
        saveFilename = saveFilename & CreateTemplateExtension(projectTemplateNew)

        Dim saveFileFullPath = App.ApplicationWorkspace.Settings.DefaultProjectTemplateFolder & "\" & saveFilename

        If IO.File.Exists(saveFileFullPath) Then
            Dim overwriteMessage As String = "The template file " & Chr(34) & saveFilename & Chr(34) & " already exists." & vbNewLine & vbNewLine &
                        "Would you like to overwrite the existing file?"
            Dim result = MessageBox.Show(overwriteMessage, "Overwrite Existing Template?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            ' Only an explicit No cancels; Yes keeps the save going and overwrites the file.
            If result = System.Windows.Forms.DialogResult.No Then
                saveConfirmed = False
            End If
        End If

        If saveConfirmed = True Then

            Try
                projectTemplateNew.SaveToFile(saveFileFullPath)
                ' Says it is saved, and offers to add a folder not yet listed to the template folders.
                Using confirmation As New ProjectTemplateSaveConfirmationForm(IO.Path.GetDirectoryName(saveFileFullPath))
                    confirmation.ShowDialog(Me)
                End Using
                Me.Close()
            Catch ex As Exception When TypeOf (ex.InnerException) Is UnauthorizedAccessException OrElse TypeOf (ex.InnerException) Is IO.DirectoryNotFoundException
                Dim templateDefaultFolderWarningMessage As String = "The following project template save folder specified in project settings is inaccessible.{0}" +
                                                                        "Click 'OK' to save the template to the original default locaiton. Please review the Save Settings in Program Options once the template is saved."
                templateDefaultFolderWarningMessage = String.Format(templateDefaultFolderWarningMessage, Microsoft.VisualBasic.vbNewLine + Microsoft.VisualBasic.vbNewLine + App.ApplicationWorkspace.Settings.DefaultProjectTemplateFolder + Microsoft.VisualBasic.vbNewLine + Microsoft.VisualBasic.vbNewLine)
                Dim confirmed = MessageBox.Show(templateDefaultFolderWarningMessage, "Template Folder Inaccessible", MessageBoxButtons.OKCancel, MessageBoxIcon.Error)
                If confirmed = System.Windows.Forms.DialogResult.OK Then
                    Dim projectTemplateSettingsView As New ProjectTemplateSettingsView()
                    ' The path is rebuilt from settings after the fallback call, so the single
                    ' retry uses whatever folder that call leaves there. If the retry fails, the
                    ' form stays open.
                    projectTemplateSettingsView.FallbackToDefaultFolder()
                    saveFileFullPath = App.ApplicationWorkspace.Settings.DefaultProjectTemplateFolder & "\" & saveFilename
                    Try
                        projectTemplateNew.SaveToFile(saveFileFullPath)
                        Me.Close()
                    Catch ex2 As Exception
                        Dim fallbackSaveWarningMessage As String = "Unable to save to original default location."
                        MessageBox.Show(fallbackSaveWarningMessage, "Unable to Save", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            End Try
        Else
            ' Selecting the whole name lets the user type a replacement at once after an invalid
            ' name or a declined overwrite.
            TextBoxName.SelectionStart = 0
            TextBoxName.SelectionLength = TextBoxName.Text.Length
        End If

    End Sub

    ''' <summary>
    ''' Snow melt is checked first, so a snow melt project always gets "s"; otherwise commercial
    ''' mode gives "c" and anything else "r". Example: a commercial project whose license code is
    ''' "ABC" and differs from the base gets ".c.abc.htgt".
    ''' </summary>
    Private Function CreateTemplateExtension(projectTemplateNew As ProjectTemplate) As String

        Dim isSnowMeltProject As Boolean = True
        Dim isResidentialProject As Boolean = True
        Dim templateExtension As String = "."
        If isSnowMeltProject = project.RadiantDesignDefaults.IsSnowMeltProject Then
            templateExtension += "s"
        ElseIf isResidentialProject = project.DesignSettings.IsCommercialMode Then
            templateExtension += "c"
        Else
            templateExtension += "r"
        End If

        ' The license segment is added only when the running add-on's code differs from a freshly
        ' created LoopCADAddOn's code.
        If LoopCADAddOnBase.Instance.LicenseCode <> New LoopCADAddOn().LicenseCode Then
            templateExtension += "." & LoopCADAddOnBase.Instance.LicenseCode.ToLower
        End If

        templateExtension += "." & headlossSpecifier

        Return templateExtension
    End Function

    ''' <summary>
    ''' Only an empty name is rejected here; cancelling keeps focus in the box. The negative padding
    ''' draws the icon inside the box's right edge.
    ''' </summary>
    Private Sub TextBoxName_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBoxName.Validating
        If (String.IsNullOrEmpty(TextBoxName.Text)) Then
            ErrorProviderSaveTemplateForm.SetIconAlignment(TextBoxName, ErrorIconAlignment.MiddleRight)
            ErrorProviderSaveTemplateForm.SetIconPadding(TextBoxName, -20)
            ErrorProviderSaveTemplateForm.SetError(TextBoxName, "Name is required.")
            e.Cancel = True
        End If
    End Sub

    Private Sub TextBoxName_TextChanged(sender As Object, e As EventArgs) Handles TextBoxName.TextChanged
        ' Any edit clears every error on the provider, so the icon disappears as soon as typing
        ' starts.
        ErrorProviderSaveTemplateForm.Clear()
    End Sub

End Class
End Namespace
