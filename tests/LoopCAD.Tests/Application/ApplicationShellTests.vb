' Tests for the application shell. A test add-on, a counting command and a recording view stand in
' for the real ones, and the tests cover menus built from commands, the menu site, loading the
' main add-on, unit templates, saving settings, moving between the desktop's views, and the error
' dialog. TestAddOn gives the settings folder and the input templates and counts what the
' workspace asks of it. CountingCommand and TestView keep fields the tests read after driving the
' shell. The workspace is one shared instance, so each test class here is in the "Workspace"
' collection and each test first loads an add-on of its own.
Imports System.IO
Imports Belderio.CAD.Application
Imports Belderio.Units
Imports Belderio.Units.Templates

Namespace Application

    ''' <summary>An add-on for the tests: settings in a temp folder, its own input templates.</summary>
    Public Class TestAddOn
        Implements IApplicationAddOn

        ''' <summary>
        ''' Shared by every TestAddOn, and made once per run from a GUID in "N" form (no hyphens),
        ''' so settings written through one add-on are read back by a new ApplicationSettings in the
        ''' settings test.
        ''' </summary>
        Public Shared Folder As String = Path.Combine(Path.GetTempPath(), "AppShellTests_" & Guid.NewGuid.ToString("N"))
        ''' <summary>
        ''' Counts calls to Start.
        ''' </summary>
        Public Started As Integer

        Public ReadOnly Property ID As String Implements IApplicationAddOn.ID
            Get
                Return "TEST"
            End Get
        End Property
        Public ReadOnly Property AppID As String Implements IApplicationAddOn.AppID
            Get
                Return "TESTAPP"
            End Get
        End Property
        ''' <summary>
        ''' The workspace reports this as AppName; the add-on loading test checks it after failed
        ''' loads.
        ''' </summary>
        Public ReadOnly Property ApplicationName As String Implements IApplicationAddOn.ApplicationName
            Get
                Return "Test Program"
            End Get
        End Property
        Public ReadOnly Property Info As New AddOnInfo With {.Title = "Test"} Implements IApplicationAddOn.Info
        ''' <summary>
        ''' The workspace saves settings here, so the settings test writes into the temp Folder.
        ''' </summary>
        Public ReadOnly Property SettingsPath As String Implements IApplicationAddOn.SettingsPath
            Get
                Return Folder
            End Get
        End Property
        Public Sub Start() Implements IApplicationAddOn.Start
            Started += 1
        End Sub
        Public Sub CarryForwardSettings() Implements IApplicationAddOn.CarryForwardSettings
        End Sub
        ''' <summary>
        ''' Its own subclass lets the templates test check by type that the workspace's input
        ''' templates come from the add-on.
        ''' </summary>
        Public Function CreateInputTemplates(displayTemplates As UnitTemplates) As InputTemplates Implements IApplicationAddOn.CreateInputTemplates
            Return New TestInputTemplates(displayTemplates)
        End Function
        ''' <summary>
        ''' Holds the full flag of each UpdateDesign call, in call order.
        ''' </summary>
        Public Updates As New List(Of Boolean)
        Public Function CreateDefaultDocument() As Belderio.CAD.Document.CADDocument Implements IApplicationAddOn.CreateDefaultDocument
            Return New Belderio.CAD.Document.CADDocument
        End Function
        Public Sub UpdateDesign(document As Belderio.CAD.Document.CADDocument, full As Boolean) Implements IApplicationAddOn.UpdateDesign
            Updates.Add(full)
        End Sub
        Public Function ValidateDocument(document As Belderio.CAD.Document.CADDocument) As Belderio.CAD.Document.DesignValidation.DesignErrorCollection Implements IApplicationAddOn.ValidateDocument
            Return Nothing
        End Function
        ''' <summary>
        ''' Counts UpdateMaterialsList calls; each call also adds one more "PEX-12" quote item (4 at
        ''' 2.5) to the document.
        ''' </summary>
        Public MaterialsListed As Integer
        Public Sub UpdateMaterialsList(document As Belderio.CAD.Document.CADDocument) Implements IApplicationAddOn.UpdateMaterialsList
            MaterialsListed += 1
            Dim item As New Belderio.Quotation.QuoteItem("PEX-12") With {.Description = "1/2 in tubing", .BasePrice = 2.5, .RequiredIndividualQuantity = 4}
            document.Quotation.SelectedProducts.Add(item)
        End Sub
    End Class

    ''' <summary>
    ''' Adds nothing to InputTemplates; its type alone marks templates made by TestAddOn.
    ''' </summary>
    Public Class TestInputTemplates
        Inherits InputTemplates
        Public Sub New(templates As UnitTemplates)
            MyBase.New(templates)
        End Sub
    End Class

    ''' <summary>A command counting its runs, runnable only while Allowed.</summary>
    Public Class CountingCommand
        Inherits CommandBase
        ''' <summary>
        ''' Counts Execute calls; the menu test adds 10 to it through a ButtonCommand as well.
        ''' </summary>
        Public Runs As Integer
        ''' <summary>
        ''' CanExecute answers this, so a test can make the command refuse to run.
        ''' </summary>
        Public Allowed As Boolean = True
        Public Overrides ReadOnly Property Text As String
            Get
                Return "Count"
            End Get
        End Property
        Public Overrides Function CanExecute() As Boolean
            Return Allowed
        End Function
        Public Overrides Sub Execute()
            Runs += 1
        End Sub
    End Class

    ''' <summary>A view recording its calls; it can refuse to be left.</summary>
    Public Class TestView
        Implements IViewInterface
        ''' <summary>
        ''' Gets "show", "leave", "hide" or "refresh" at each call, so the desktop test can compare
        ''' the exact order of calls a view got.
        ''' </summary>
        Public ReadOnly Calls As New List(Of String)
        ''' <summary>
        ''' ValidateStep answers this. The desktop test sets it False to show that Next still leaves
        ''' the view.
        ''' </summary>
        Public Valid As Boolean = True
        ''' <summary>
        ''' IsVisible answers this; the desktop passes over a view that has it False.
        ''' </summary>
        Public Visible As Boolean = True
        Private ReadOnly m_ID As String
        Private ReadOnly m_Control As Control
        Public Sub New(id As String, Optional control As Control = Nothing)
            m_ID = id
            ' With no control given, a new Panel is used, so Control is never Nothing and the
            ' desktop test can look for it in MainPanel.
            m_Control = If(control, New Panel)
        End Sub
        Public ReadOnly Property ID As String Implements IViewInterface.ID
            Get
                Return m_ID
            End Get
        End Property
        Public ReadOnly Property Title As String Implements IViewInterface.Title
            Get
                Return m_ID
            End Get
        End Property
        Public ReadOnly Property Image As Image Implements IViewInterface.Image
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property HelpTopicID As String Implements IViewInterface.HelpTopicID
            Get
                Return ""
            End Get
        End Property
        Public ReadOnly Property Control As Control Implements IViewInterface.Control
            Get
                Return m_Control
            End Get
        End Property
        Public ReadOnly Property IsEnabled As Boolean Implements IViewInterface.IsEnabled
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property IsVisible As Boolean Implements IViewInterface.IsVisible
            Get
                Return Visible
            End Get
        End Property
        ''' <summary>
        ''' Public so a test can add palettes after the view is on the desktop; they show when the
        ''' view is next shown.
        ''' </summary>
        Public ReadOnly Palettes As New ToolPaletteCollection
        Public ReadOnly Property ToolPalettes As ToolPaletteCollection Implements IViewInterface.ToolPalettes
            Get
                Return Palettes
            End Get
        End Property
        Public Sub ShowStep() Implements IViewInterface.ShowStep
            Calls.Add("show")
        End Sub
        Public Sub LeaveStep() Implements IViewInterface.LeaveStep
            Calls.Add("leave")
        End Sub
        Public Sub HideStep() Implements IViewInterface.HideStep
            Calls.Add("hide")
        End Sub
        Public Sub RefreshView() Implements IViewInterface.RefreshView
            Calls.Add("refresh")
        End Sub
        Public Function ValidateStep() As Boolean Implements IViewInterface.ValidateStep
            Return Valid
        End Function
    End Class

    ''' <summary>The workspace is one object for the whole program, so its tests run one at a time.</summary>
    <CollectionDefinition("Workspace", DisableParallelization:=True)>
    Public Class WorkspaceCollection
    End Class

    ''' <summary>
    ''' Shares the workspace collection, so these tests never run at the same time as the other
    ''' workspace tests.
    ''' </summary>
    <Collection("Workspace")>
    Public Class ApplicationShellTests

        <Fact>
        Public Sub Menu_entries_group_at_separators_and_buttons_follow_their_command()
            Dim cmd As New CountingCommand
            Dim items As New MenuItemCollection
            ' Six entries: separator, command, two separators, button, separator. Only the two
            ' commands become items. Leading and trailing separators are dropped, and the two in
            ' the middle become one group break, set as BeginGroup on the second item.
            items.AddSeparator()
            items.Add(cmd)
            items.AddSeparator()
            items.AddSeparator()
            items.Add(New ButtonCommand("Other", Nothing, Sub() cmd.Runs += 10))
            items.AddSeparator()
            Dim built = items.CreateItems()
            Assert.Equal(2, built.Length)
            Assert.False(built(0).BeginGroup)
            Assert.True(built(1).BeginGroup)

            built(0).RaiseClick()
            built(1).RaiseClick()
            ' The command's click adds 1 and the button's click adds 10, which gives 11.
            Assert.Equal(11, cmd.Runs)

            ' A command that cannot run shows a disabled button, and a click does not run it.
            cmd.Allowed = False
            ' The entry is built after Allowed is set False, so it reads CanExecute as False when
            ' it is made.
            Dim entry As New CommandMenuItem(cmd)
            Assert.False(entry.Control.Enabled)
            entry.Control.RaiseClick()
            Assert.Equal(11, cmd.Runs)
        End Sub

        <Fact>
        Public Sub Menu_site_replaces_named_items_and_removes_commands()
            Dim bar As New DevComponents.DotNetBar.Bar
            Dim site As New MenuSite(bar.Items)
            Dim first As New PopUpMenu("First")
            ' Both items are added under the key "OPTIONS". The second replaces the first and
            ' disposes it, so the bar holds one item.
            site.AddItem(first, "OPTIONS")
            site.AddItem(New PopUpMenu("Second"), "OPTIONS")
            Assert.True(first.IsDisposed)
            Assert.Equal(1, bar.Items.Count)
            Assert.Equal("Second", bar.Items(0).Text)

            Dim commands As New CommandCollection From {New CountingCommand, New CountingCommand}
            site.AddCommands(commands)
            ' Two CountingCommands have the same type and the same text "Count", and commands(0)
            ' is then added again. Only one button appears, so the bar counts it plus the OPTIONS
            ' menu: 2.
            site.AddCommand(commands(0))
            ' Two commands of one kind under one text show once.
            Assert.Equal(2, bar.Items.Count)
            ' Removing the commands and then the named item leaves the bar empty.
            site.RemoveCommands(commands)
            site.RemoveItemAndDispose("OPTIONS")
            Assert.Equal(0, bar.Items.Count)
            Assert.False(site.ContainsItem("OPTIONS"))
        End Sub

        <Fact>
        Public Sub Add_on_loads_from_an_object_or_a_file_and_a_failed_load_keeps_the_one_before()
            Dim aw = ApplicationWorkspaceClass.Instance()
            Dim addOn As New TestAddOn
            Assert.True(aw.LoadMainAddon(addOn))
            ' Each failed load (Nothing, a missing file, an assembly without an add-on class)
            ' returns False and leaves addOn as MainAddOn.
            Assert.False(aw.LoadMainAddon(CType(Nothing, IApplicationAddOn)))
            Assert.False(aw.LoadMainAddon(Path.Combine(TestAddOn.Folder, "missing.dll")))
            ' The App assembly holds no add-on class.
            Assert.False(aw.LoadMainAddon(GetType(App).Assembly.Location))
            Assert.Same(addOn, aw.MainAddOn)
            Assert.Equal("Test Program", aw.AppName)

            ' This test assembly holds one; loading it makes a new add-on of that class.
            Assert.True(aw.LoadMainAddon(GetType(TestAddOn).Assembly.Location))
            Assert.IsAssignableFrom(Of IApplicationAddOn)(aw.MainAddOn)
            Assert.NotSame(addOn, aw.MainAddOn)
            ' Puts the first add-on back, so the shared workspace ends with a known add-on.
            aw.LoadMainAddon(addOn)
        End Sub

        <Fact>
        Public Sub Templates_follow_the_unit_system_and_come_from_the_add_on()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New TestAddOn)
            ' Clears any document and override left by other tests, so the workspace's UnitSystem
            ' alone sets the templates.
            aw.CloseDocument()
            aw.SetOverrideUnits(Nothing)
            aw.UnitSystem = UnitSystem.Metric
            Assert.Equal(UnitSystem.Metric, aw.MeasureDisplayTemplates.UnitSystem)
            Assert.IsType(Of TestInputTemplates)(aw.MeasureInputTemplates)
            Assert.Equal(UnitSystem.Metric, aw.MeasureInputTemplates.UnitSystem)
            aw.UnitSystem = UnitSystem.Imperial
            Assert.Equal(UnitSystem.Imperial, aw.UnitSettings.UnitSystem)
            Assert.Equal(UnitSystem.Imperial, aw.MeasureInputTemplates.UnitSystem)

            ' A document's design units win over the default; an override wins over the document.
            Dim doc = aw.NewDocument()
            ' Order of precedence: the override wins over the document's design units, which win
            ' over the workspace UnitSystem (Imperial here).
            doc.DesignUnits = Belderio.CAD.Document.CADDocument.DesignUnitsCollection.First(Function(u) u.UnitSystem = UnitSystem.Metric)
            Assert.Equal(UnitSystem.Metric, aw.MeasureDisplayTemplates.UnitSystem)
            Assert.Equal(UnitSystem.Metric, aw.MeasureInputTemplates.UnitSystem)
            aw.SetOverrideUnits(Belderio.CAD.Document.CADDocument.DesignUnitsCollection.First(Function(u) u.UnitSystem = UnitSystem.Imperial))
            Assert.Equal(UnitSystem.Imperial, aw.UnitSettings.UnitSystem)
            ' Clearing the override falls back to the open document's Metric units and not to the
            ' workspace's Imperial.
            aw.SetOverrideUnits(Nothing)
            Assert.Equal(UnitSystem.Metric, aw.UnitSettings.UnitSystem)
            aw.CloseDocument()
        End Sub

        <Fact>
        Public Sub Settings_are_saved_to_the_add_on_folder_and_read_back()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New TestAddOn)
            With aw.Settings
                ' The two key parts are joined with a dot; after reloading, the entry is found as
                ' "ReportSettings.R1.ShowRoomDetails".
                .Generic("ReportSettings.R1", "ShowRoomDetails") = True
                .SnapSettings.AngleSnapIncrement = 15
                .InternetConsent = InternetConsent.Allow
                .LastRetrievedPricingUS = New Date(2020, 5, 1)
                .GraphicsSettings.BackColor = Color.FromArgb(255, 10, 20, 30)
                ' Adds f1 to f(Max+2), newest first. Only MaxRecentFiles are kept, so f1 and f2
                ' drop out and f3 becomes the oldest kept. Re-adding it as "F3.HTG" matches
                ' without regard to case, moves it to the front and keeps the count at Max.
                For i = 1 To ApplicationSettings.MaxRecentFiles + 2
                    .AddRecentFile("f" & i & ".htg")
                Next
                .AddRecentFile("F3.HTG")
            End With
            aw.EquipmentSettings("Boiler", "Model") = "B-100"
            aw.SaveSettings()

            ' A new object that reads from the add-on folder, so each assert checks what reached
            ' the disk, not what stayed in memory.
            Dim restored As New ApplicationSettings
            restored.Load()
            Assert.True(restored.Generic.ContainsKey("ReportSettings.R1.ShowRoomDetails"))
            Assert.Equal(True, restored.Generic("ReportSettings.R1", "ShowRoomDetails", False))
            ' A key that was never saved gives the default passed in.
            Assert.Equal("fallback", restored.Generic("ReportSettings.R1", "Other", "fallback"))
            Assert.Equal(15.0, restored.SnapSettings.AngleSnapIncrement)
            Assert.Equal(InternetConsent.Allow, restored.InternetConsent)
            Assert.Equal(New Date(2020, 5, 1), restored.LastRetrievedPricingUS)
            ' Compared through ToArgb, because Color equality also compares the colour's name and
            ' known-colour state.
            Assert.Equal(Color.FromArgb(255, 10, 20, 30).ToArgb(), restored.GraphicsSettings.BackColor.ToArgb())
            Assert.Equal(aw.Settings.InstallID, restored.InstallID)
            ' Newest first, each file once, at most MaxRecentFiles.
            Assert.Equal(ApplicationSettings.MaxRecentFiles, restored.RecentFiles.Count)
            Assert.Equal("F3.HTG", restored.RecentFiles(0))
            Assert.Equal(1, restored.RecentFiles.Where(Function(f) f.ToLower() = "f3.htg").Count())

            ' SaveSettings also writes the equipment settings, which a new EquipmentSettings then
            ' loads.
            Dim equipment As New EquipmentSettings
            equipment.Load()
            Assert.Equal("B-100", equipment("Boiler", "Model"))
        End Sub

        <Fact>
        Public Sub Desktop_moves_between_the_visible_views_and_shows_their_palettes()
            Dim aw = ApplicationWorkspaceClass.Instance()
            Dim addOn As New TestAddOn
            aw.LoadMainAddon(addOn)
            Using form As New Desktop
                Dim a As New TestView("A"), hidden As New TestView("B") With {.Visible = False}, c As New TestView("C")
                form.AddView(a)
                form.AddView(hidden)
                form.AddView(c)
                ' Names match without regard to case. The hidden view "B" and an unknown name both
                ' return False and leave A as the current view.
                Assert.True(form.ShowViewByName("a"))
                Assert.False(form.ShowViewByName("B"))
                Assert.False(form.ShowViewByName("none"))
                Assert.Same(a, form.CurrentView)
                ' On the first visible view Back is disabled and Next is enabled. On the last view
                ' (C) Next is disabled.
                Assert.False(form.BackButton.Enabled)
                Assert.True(form.NextButton.Enabled)

                ' A view that only shows answers False to ValidateStep and is left all the same.
                a.Valid = False
                ' Next skips the hidden view.
                form.NextButton.RaiseClick()
                Assert.Same(c, form.CurrentView)
                ' A gets "show" then "leave" and never "hide". The hidden B gets no call, because
                ' Next goes straight from A to C.
                Assert.Equal({"show", "leave"}, a.Calls)
                Assert.Equal({"show"}, c.Calls)
                ' Only the current view's control is in MainPanel; A's control is taken out when C
                ' is shown.
                Assert.Contains(c.Control, form.MainPanel.Controls.Cast(Of Control))
                Assert.DoesNotContain(a.Control, form.MainPanel.Controls.Cast(Of Control))
                Assert.False(form.NextButton.Enabled)
                ' The palettes of the view shown are beside it, one tab each.
                Assert.Empty(form.PaletteHost.TabPages)
                ' The palette is added while A is not shown. It becomes a tab, named "Properties",
                ' only when Back shows A again.
                a.Palettes.Add(New PropertyViewSideBarControl)
                form.BackButton.RaiseClick()
                Assert.Same(a, form.CurrentView)
                Assert.Equal({"Properties"}, form.PaletteHost.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
            End Using
        End Sub

        <Fact>
        Public Sub Error_dialog_shows_every_inner_exception_and_offers_continue_only_when_allowed()
            Dim ex As New InvalidOperationException("outer", New IOException("inner cause"))
            Using dlg As New Diagnostics.ErrorDialog
                ' The dialog's cancel button returns Retry.
                Assert.Equal(DialogResult.Retry, CType(dlg.CancelButton, Button).DialogResult)
                ' Continuing is not allowed here, so the Enter key goes to the same Retry button
                ' as Escape. Details lists the outer and the inner exception, each with its type
                ' name.
                dlg.Prepare(ex, False)
                Assert.Contains("System.InvalidOperationException: outer", dlg.Details)
                Assert.Contains("System.IO.IOException: inner cause", dlg.Details)
                Assert.Same(dlg.CancelButton, dlg.AcceptButton)
            End Using
        End Sub

    End Class

End Namespace
