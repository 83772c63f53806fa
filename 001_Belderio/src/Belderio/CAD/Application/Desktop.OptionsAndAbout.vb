Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The Tools and Help menus of the main window: the options dialog with the tabs the program
    ''' registers, and the About window.
    ''' </summary>
    Partial Public Class Desktop

        ''' <summary>The About window; a program shows its own by overriding this.</summary>
        Protected Overridable Function CreateAboutDialog() As AboutDialog
            Return New AboutDialog
        End Function

        ''' <summary>The General tab of the options; a program shows its own by overriding this.</summary>
        Protected Overridable Function CreateGeneralSettingsTab() As GeneralSettingsControl
            Return New GeneralSettingsControl
        End Function

        ''' <summary>Help > Check For Updates: the main menu page runs the check and shows its answer.</summary>
        Private Sub CheckForUpdates_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CheckForUpdatesButton.Click
            If ShowViewByName("MAINMENU") Then CType(CurrentView, MainMenuView).CheckForUpdates()
        End Sub

        Private Sub About_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AboutButton.Click
            Using dialog = CreateAboutDialog()
                dialog.ShowDialog(Me)
            End Using
        End Sub

        ''' <summary>
        ''' Shows the options: the General tab and the tabs registered with the workspace. OK applies
        ''' every tab (when all validate) and saves the settings.
        ''' </summary>
        Public Function ShowOptions() As DialogResult
            Using dialog As New Form With {.Text = "Options", .StartPosition = FormStartPosition.CenterParent, .ClientSize = New Size(560, 440)}
                Dim tabs As New SettingsStep("OPTIONS", "Options")
                tabs.Dock = DockStyle.Fill
                tabs.AddSettingTab(CreateGeneralSettingsTab())
                For Each optionTab In App.AW.OptionTabs
                    tabs.AddSettingTab(optionTab)
                Next
                Dim ok As New Button With {.Text = "OK", .Dock = DockStyle.Right}
                Dim cancel As New Button With {.Text = "Cancel", .Dock = DockStyle.Right, .DialogResult = DialogResult.Cancel}
                Dim buttons As New Panel With {.Dock = DockStyle.Bottom, .Height = 32}
                buttons.Controls.AddRange(New Control() {ok, cancel})
                AddHandler ok.Click, Sub(s, e)
                                         ' The tabs write the user's settings, not the document.
                                         Dim valid = tabs.Tabs.Where(Function(t) t.TabEnabled).All(Function(t) t.ValidateTab())
                                         If Not valid Then Exit Sub
                                         For Each t In tabs.Tabs.Where(Function(x) x.TabEnabled)
                                             t.ApplyProperties()
                                         Next
                                         App.AW.SaveSettings()
                                         dialog.DialogResult = DialogResult.OK
                                     End Sub
                dialog.Controls.Add(tabs)
                dialog.Controls.Add(buttons)
                dialog.CancelButton = cancel
                tabs.ShowStep()
                Dim result = dialog.ShowDialog(Me)
                ' The registered tabs outlive the dialog: taken out before it disposes its controls.
                For Each optionTab In App.AW.OptionTabs.OfType(Of Control)()
                    optionTab.Parent = Nothing
                Next
                Return result
            End Using
        End Function

        Private Sub Options_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OptionsMenuButton.Click
            ShowOptions()
        End Sub
    End Class

    Partial Public Class ApplicationWorkspaceClass
        Private ReadOnly m_OptionTabs As New SettingsTabCollection

        ''' <summary>The tabs the program adds to the options dialog.</summary>
        Public ReadOnly Property OptionTabs As SettingsTabCollection
            Get
                Return m_OptionTabs
            End Get
        End Property
    End Class

End Namespace
