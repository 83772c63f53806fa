' Implements a settings tab whose only state is the three input controls built in the constructor;
' every member reads or writes those controls. UpdateProperties copies from App.AW.Settings into
' the controls and ApplyProperties copies back, trimming the folder text. ValidateTab and Clear
' act on the controls alone and never touch the settings.
Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The General tab of the program's options: the projects folder, the templates folder and the
    ''' update check. UpdateProperties fills the controls from the settings; ApplyProperties writes
    ''' them back. A program's own tab adds its controls on top.
    ''' </summary>
    Public Class GeneralSettingsControl
        Inherits UserControl
        Implements ISettingsTab

        Private ReadOnly m_ProjectFolder As New TextBox
        Private ReadOnly m_TemplateFolder As New TextBox
        Private ReadOnly m_CheckForUpdates As New CheckBox With {.Text = "Check for updates when the program starts", .AutoSize = True}

        Public Sub New()
            ' Labels go in column 0 and inputs in column 1; the checkbox sits in column 1 of row
            ' 2, so it lines up under the text boxes with no label beside it.
            Dim layout As New TableLayoutPanel With {.Dock = DockStyle.Top, .ColumnCount = 2, .AutoSize = True}
            layout.Controls.Add(New Label With {.Text = "Projects folder:", .AutoSize = True}, 0, 0)
            layout.Controls.Add(m_ProjectFolder, 1, 0)
            layout.Controls.Add(New Label With {.Text = "Templates folder:", .AutoSize = True}, 0, 1)
            layout.Controls.Add(m_TemplateFolder, 1, 1)
            layout.Controls.Add(m_CheckForUpdates, 1, 2)
            m_ProjectFolder.Width = 300
            m_TemplateFolder.Width = 300
            Me.Controls.Add(layout)
        End Sub

        ''' <summary>Fills the controls from the settings.</summary>
        Public Overridable Sub UpdateProperties()
            m_ProjectFolder.Text = App.AW.Settings.DefaultProjectPath
            m_TemplateFolder.Text = App.AW.Settings.DefaultProjectTemplateFolder
            m_CheckForUpdates.Checked = App.AW.Settings.AutoCheckForUpdates
        End Sub

        ''' <summary>Writes the controls into the settings.</summary>
        Public Overridable Sub ApplyProperties() Implements ISettingsTab.ApplyProperties
            ' Both folders are trimmed before saving, the same trim ValidateTab applies, so a
            ' value that passes validation is stored without surrounding spaces.
            App.AW.Settings.DefaultProjectPath = m_ProjectFolder.Text.Trim()
            App.AW.Settings.DefaultProjectTemplateFolder = m_TemplateFolder.Text.Trim()
            App.AW.Settings.AutoCheckForUpdates = m_CheckForUpdates.Checked
        End Sub

        ''' <summary>
        ''' ReadProperties only forwards to the overridable UpdateProperties, so a derived tab's
        ''' override also runs when the tab is read through ISettingsTab.
        ''' </summary>
        Public Sub ReadProperties() Implements ISettingsTab.ReadProperties
            UpdateProperties()
        End Sub

        ''' <summary>False when a folder is left empty.</summary>
        Public Overridable Function ValidateTab() As Boolean Implements ISettingsTab.ValidateTab
            ' Whitespace counts as empty: "  " trims to "" and fails. Only emptiness is checked,
            ' not whether the folder exists.
            Return m_ProjectFolder.Text.Trim() <> "" AndAlso m_TemplateFolder.Text.Trim() <> ""
        End Function

        ''' <summary>
        ''' After Clear both folders are empty, so ValidateTab returns False until they are filled
        ''' again.
        ''' </summary>
        Public Sub Clear() Implements ISettingsTab.Clear
            m_ProjectFolder.Text = ""
            m_TemplateFolder.Text = ""
            m_CheckForUpdates.Checked = False
        End Sub

        Public ReadOnly Property ID As String Implements ISettingsTab.ID
            Get
                Return "GENERAL"
            End Get
        End Property

        Public ReadOnly Property TabName As String Implements ISettingsTab.TabName
            Get
                Return "General"
            End Get
        End Property

        Public ReadOnly Property Description As String Implements ISettingsTab.Description
            Get
                Return "Folders and updates"
            End Get
        End Property

        Public ReadOnly Property TabEnabled As Boolean Implements ISettingsTab.TabEnabled
            Get
                Return True
            End Get
        End Property
    End Class

End Namespace
