' Checks the main window's menus, print list and File export by opening menus as a user would. It
' also checks two behaviours of the drawing window: menus asking their commands whether they can
' run, and right-click popups. TopMenu and Collect walk the real ToolStrip menu bar, so entries
' are compared by the text shown, with the & access-key marks removed from top menu names.
' PopupProbeStep is a drawing step that records the selection passed to its popup instead of
' offering commands.
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace Menus

    ''' <summary>A drawing step recording the selection its popup is asked for.</summary>
    Public Class PopupProbeStep
        Inherits DrawingViewBase
        ''' <summary>
        ''' Stays Nothing until a popup is requested, then holds the very collection passed in, for
        ''' an identity check.
        ''' </summary>
        Public Asked As Belderio.CAD.Document.EntityCollection
        Public Overrides ReadOnly Property ID As String
            Get
                Return "PROBE"
            End Get
        End Property
        ''' <summary>
        ''' Returns an empty menu, so nothing else is offered.
        ''' </summary>
        Public Overrides Function CustomPopupCommands(selectedEntities As Belderio.CAD.Document.EntityCollection) As MenuItemCollection
            Asked = selectedEntities
            Return New MenuItemCollection
        End Function
    End Class

    <Collection("Workspace")>
    Public Class MenuWalkTests

        ''' <summary>The top menu of the main window's menu bar with text, as the user sees it.</summary>
        Private Shared Function TopMenu(form As Desktop, text As String) As ToolStripMenuItem
            Dim strip = form.MainMenuBar.Controls.OfType(Of ToolStrip)().Single()
            ' & marks the access key and is removed before comparing.
            Return strip.Items.OfType(Of ToolStripMenuItem)().Single(Function(i) i.Text.Replace("&", "") = text)
        End Function

        ''' <summary>Opens menu as a click does and collects the texts of its entries and sub menus.</summary>
        Private Shared Sub Collect(menu As ToolStripMenuItem, texts As List(Of String))
            ' Opened so that entries set up on opening are in place before they are read; hidden
            ' again at the end.
            menu.ShowDropDown()
            ' Copied to a list before sub menus are opened.
            For Each item In menu.DropDownItems.OfType(Of ToolStripMenuItem)().ToList()
                texts.Add(item.Text)
                ' Sub menus are read depth first, so their entries follow their parent's.
                If item.HasDropDownItems Then Collect(item, texts)
            Next
            menu.HideDropDown()
        End Sub

        <Fact>
        Public Sub The_add_ons_commands_show_in_the_menus_and_its_enabled_reports_in_the_print_list()
            WithStartedProgram(Of LoopCADDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Assert.True(form.NewDocument())

                    ' Each menu site is paired with the top menu it appears under; the Advanced
                    ' site sits under Edit.
                    For Each pair In {Tuple.Create("Tools", form.MenuSites.ToolsMenu), Tuple.Create("Edit", form.MenuSites.EditMenu), Tuple.Create("Edit", form.MenuSites.AdvancedMenu)}
                        Dim shown As New List(Of String)
                        Collect(TopMenu(form, pair.Item1), shown)
                        ' Every item the add-on put in a site must show under its top menu.
                        For Each item As DevComponents.DotNetBar.BaseItem In pair.Item2.Items
                            Assert.Contains(item.Text, shown)
                        Next
                    Next
                    Dim tools As New List(Of String)
                    Collect(TopMenu(form, "Tools"), tools)
                    ' Checked on a fresh walk of the Tools menu.
                    Assert.DoesNotContain("Open from Template...", tools)
                    Assert.Contains("Convert Heat Loss Method Dialog", tools)

                    ' The Print dialog lists each enabled report under its name.
                    Dim names = aw.Reports.EnabledReports().Select(Function(r) r.Name).OrderBy(Function(n) n).ToList()
                    Assert.NotEmpty(names)
                    Using dialog As New ReportsDialog(aw.Reports)
                        Dim list = dialog.Controls.OfType(Of ListBox)().Single()
                        ' GetItemText gives each report as the list displays it; both sides are
                        ' sorted, so only the set of names matters.
                        Dim listed = list.Items.Cast(Of Object).Select(Function(r) list.GetItemText(r)).OrderBy(Function(n) n).ToList()
                        Assert.Equal(names, listed)
                    End Using

                    ' File > Export offers the Excel export, which writes the project's workbook.
                    Dim fileMenu As New List(Of String)
                    Collect(TopMenu(form, "File"), fileMenu)
                    Assert.Contains("Excel", fileMenu)
                    Dim workbook = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".xlsx")
                    ' The last Excel exporter registered writes the current project to a temporary
                    ' workbook.
                    aw.FileExporters.OfType(Of ExcelExporterItem)().Last().Export(aw.CurrentDocument, workbook)
                    Assert.True(IO.File.Exists(workbook))
                    IO.File.Delete(workbook)
                End Sub)
        End Sub

        <Fact>
        Public Sub A_menu_that_opens_asks_its_commands_whether_they_can_run_now()
            Using form As New LoopCADDesktop
                ' The command starts refused, so its entry must appear disabled.
                Dim command As New Global.LoopCAD.Tests.Application.CountingCommand With {.Allowed = False}
                form.MenuSites.AdvancedMenu.AddCommand(command)
                Dim edit = TopMenu(form, "Edit")
                ' Opening Edit and then Advanced is what makes the entries ask their commands.
                Dim advanced = Function() As ToolStripMenuItem
                                   edit.ShowDropDown()
                                   Dim menu = edit.DropDownItems.OfType(Of ToolStripMenuItem)().Single(Function(i) i.Text = "Advanced")
                                   menu.ShowDropDown()
                                   Return menu
                               End Function
                Assert.False(advanced().DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Count").Enabled)
                ' Closed, so the next opening asks again.
                edit.HideDropDown()
                command.Allowed = True
                Assert.True(advanced().DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Count").Enabled)
                edit.HideDropDown()
            End Using
        End Sub

        <Fact>
        Public Sub A_right_click_in_a_drawing_without_operation_or_editor_shows_the_steps_popup_for_the_selection()
            Dim aw = ApplicationWorkspaceClass.Instance()
            ' Loads a test add-on directly instead of starting the program; the Finally clears the
            ' window and document from the shared workspace.
            aw.LoadMainAddon(New Global.LoopCAD.Tests.Application.TestAddOn)
            Dim doc = aw.NewDocument()
            doc.CurrentFloorplan = doc.Floorplans.CreateFloorplan("Main")
            Try
                Using form As New LoopCADDesktop, probe As New PopupProbeStep
                    aw.MainForm = form
                    form.AddView(probe)
                    Assert.True(form.ShowView(probe))
                    Dim input As IViewInputHandler = probe.CADTool.InputHandler
                    ' A left press shows no popup.
                    input.MouseDown(MouseButtons.Left, 0, 0, 0, 0)
                    Assert.Null(probe.Asked)
                    input.MouseDown(MouseButtons.Right, 0, 0, 0, 0)
                    ' The right press passes the document's own selection collection, not a copy.
                    Assert.Same(doc.SelectedObjects, probe.Asked)
                End Using
            Finally
                aw.MainForm = Nothing
                aw.CloseDocument()
            End Try
        End Sub

    End Class

End Namespace
