' Drives the desktop's settings step over the shared workspace: saving, reopening and closing a
' project; rebuilding the tabs while a box has the focus; and opening a file named on the command
' line. NameTab is a minimal settings tab. ReadProperties copies the current document's name into
' Typed, and ApplyProperties writes Typed back and marks the document changed only when it
' differs. The tests tell which project an edit reached from where the name ends up.
Imports System.IO
Imports Belderio.CAD.Application
Imports LoopCAD.Tests.Application

Namespace FileWalk

    <Collection("Workspace")>
    Public Class DesktopStepFileTests

        ''' <summary>A settings tab holding the project name typed until the step applies it.</summary>
        Private Class NameTab
            Inherits ProbeTab
            ''' <summary>
            ''' Typed holds the pending edit; the tests set it directly rather than typing into Box.
            ''' </summary>
            Public Typed As String
            Public ReadOnly Box As New TextBox
            Public Sub New()
                Controls.Add(Box)
            End Sub
            Public Overrides Sub ReadProperties()
                Typed = App.AW.CurrentDocument.Header.Name
            End Sub
            Public Overrides Sub ApplyProperties()
                Dim doc = App.AW.CurrentDocument
                ' Returning on an equal name keeps an apply with nothing new from marking the
                ' document changed; the reopened file is expected not to be dirty.
                If doc.Header.Name = Typed Then Exit Sub
                doc.Header.Name = Typed
                doc.InvalidateSave()
            End Sub
        End Class

        <Fact>
        Public Sub The_settings_steps_edits_are_saved_and_go_to_their_own_project_and_closing_shows_the_start_page()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New TestAddOn)
            Directory.CreateDirectory(TestAddOn.Folder)
            ' A new GUID in the name keeps each run's file apart in the shared folder.
            Dim file = Path.Combine(TestAddOn.Folder, "Named " & Guid.NewGuid.ToString("N") & ".htg")
            ' SaveAnswer No declines the desktop's save prompt, and Asked counts those prompts.
            Using form As New ScriptedDesktop With {.SaveFileName = file, .SaveAnswer = DialogResult.No}
                Dim start As New MainMenuView
                Dim tab As New NameTab
                Dim settings As New SettingsStep
                settings.AddSettingTab(tab)
                form.AddView(start)
                form.AddView(settings)
                form.ShowView(start)
                Assert.True(form.NewDocument())
                ' NewDocument from the start page moves on to the settings step, the next view
                ' added.
                Assert.Same(settings, form.CurrentView)

                ' Saved on the step: the name typed is in the file.
                tab.Typed = "House A"
                ' Saving applies the tab first, so Typed reaches the header before the file is
                ' written; reading the file back gives House A.
                Assert.True(form.SaveDocument(False))
                Assert.Equal("House A", Belderio.CAD.Document.CADDocument.Open(file).Header.Name)

                ' Another name typed, then the file opened again: the edit goes to the project it
                ' was typed in (which is then changed, so the user is asked), not to the one opened.
                tab.Typed = "House B"
                Dim asked = form.Asked
                ' Opening first applies House B to the project still open, which changes it, so
                ' the user is asked once and answers No; the opened file keeps House A and is not
                ' dirty, and the tab then reads House A.
                Assert.True(form.OpenDocument(file))
                Assert.Equal(asked + 1, form.Asked)
                Assert.Equal("House A", aw.CurrentDocument.Header.Name)
                Assert.False(aw.CurrentDocument.IsDirty)
                Assert.Same(settings, form.CurrentView)
                Assert.Equal("House A", tab.Typed)

                ' Closed, the window is back on the start page.
                Assert.True(form.CloseDocument())
                Assert.Same(start, form.CurrentView)
            End Using
        End Sub

        <Fact>
        Public Sub The_settings_step_shown_again_keeps_its_tab_while_a_box_on_it_has_the_focus()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New TestAddOn)
            aw.NewDocument()
            ' The step fills a plain form so that its tab control can be shown and a box on it
            ' focused.
            Using form As New Form, settings As New SettingsStep With {.Dock = DockStyle.Fill}
                Dim first As New NameTab With {.Name = "First"}, second As New NameTab With {.Name = "Second"}
                settings.AddSettingTab(first)
                settings.AddSettingTab(second)
                form.Controls.Add(settings)
                form.Show()
                settings.ShowStep()
                ' The step's first control is its TabControl, and each page's Tag holds its
                ' setting tab.
                Dim tabs = CType(settings.Controls(0), TabControl)
                tabs.SelectedIndex = 1
                second.Box.Focus()
                ' A change applied by a tab refreshes the step: its pages are made again.
                settings.RefreshView()
                Assert.Equal(2, tabs.TabCount)
                ' After the pages are made again, the selected page must still belong to the
                ' second tab, not fall back to the first.
                Assert.Same(second, tabs.SelectedTab.Tag)
            End Using
            ' The document is closed after the form is disposed, so the next test starts without
            ' it.
            aw.CloseDocument()
        End Sub

        <Fact>
        Public Sub A_project_named_on_the_command_line_opens_on_the_step_after_the_start_page()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New TestAddOn)
            Directory.CreateDirectory(TestAddOn.Folder)
            Dim file = Path.Combine(TestAddOn.Folder, "Command " & Guid.NewGuid.ToString("N") & ".htg")
            Call New Belderio.CAD.Document.CADDocument().Save(file)
            ' The command line is set before the form is shown; showing the form opens that file
            ' and moves past the start page to the step view.
            aw.CommandLine = file
            Try
                Using form As New ScriptedDesktop With {.SaveAnswer = DialogResult.No}
                    Dim start As New MainMenuView, stepView As New TestView("STEP")
                    form.AddView(start)
                    form.AddView(stepView)
                    form.Show()
                    Assert.Equal(file, aw.CurrentDocument.Filename)
                    Assert.Same(stepView, form.CurrentView)
                End Using
            Finally
                ' Finally clears the shared workspace's command line, main form and document, even
                ' when an assertion fails, so that later tests in the collection do not inherit
                ' them.
                aw.CommandLine = ""
                aw.MainForm = Nothing
                aw.CurrentDocument = Nothing
            End Try
        End Sub

    End Class

End Namespace
