' A dialog that checks whether the given folder is already registered as a project template folder
' and, if not, offers to add it and optionally make it the default. The constructor fixes that
' mode once, and it drives both the layout and what the affirmative button does.
Imports Belderio.LoopCAD.LoopLayout
Namespace ProjectTemplates
Public Class ProjectTemplateSaveConfirmationForm


    Dim _CreateNewFolder As Boolean
    Dim _TemplateFolder As String

    Dim projectTemplateSettingsView As New Belderio.CAD.Application.ProjectTemplateSettingsView

    Public Sub New(ByVal folderPath As String)

        ' This call is required by the designer.
        InitializeComponent()

        _TemplateFolder = folderPath

        ' SetFormVisibility and the click handler both read this flag, so it must be set before
        ' SetFormVisibility runs.
        Me._CreateNewFolder = Not projectTemplateSettingsView.ProjectTemplateFolderAlreadyExists(_TemplateFolder)

        ' The label's designer text serves as a format pattern whose {0} receives the folder path.
        Me.LabelNewFolder.Text = String.Format(Me.LabelNewFolder.Text, folderPath)

        SetFormVisibility()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub SetFormVisibility()

        Me.TableLayoutPanelNewFolder.Visible = Me._CreateNewFolder
        Me.ButtonNegative.Visible = Me._CreateNewFolder

        ' For a known folder, a lone OK button only closes the dialog; for a new one, Yes adds the
        ' folder.
        Me.ButtonAffirmative.Text = IIf(Not Me._CreateNewFolder, "OK", "Yes")

        If Not Me._CreateNewFolder Then

            Me.LabelLine.Visible = False

            Me.LabelSaveSuccess.Margin = New Padding(10, 20, 10, 20)
            Me.LabelSaveSuccess.Anchor = AnchorStyles.None

        End If


    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles ButtonAffirmative.Click

        If Not Me._CreateNewFolder Then


            Me.Close()

            Return

        End If

        projectTemplateSettingsView.AddFolder(Me._TemplateFolder)

        If Me.CheckBoxSetNewAsDefault.Checked Then

            projectTemplateSettingsView.DefaultProjectTemplateFolder = Me._TemplateFolder

        End If

        ' The commit comes last so it covers both the added folder and any default change.
        projectTemplateSettingsView.CommitChangesToSettings()

        Me.Close()

    End Sub

End Class
End Namespace
