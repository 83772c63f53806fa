Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD

Namespace LoopCAD

    ''' <summary>The program's main window, that drops a project's changes when asked.</summary>
    Public Class NoSaveDesktop
        Inherits LoopCADDesktop
        Protected Overrides Function AskToSaveChanges(document As CADDocument) As DialogResult
            Return DialogResult.No
        End Function
    End Class

    ''' <summary>
    ''' Ends, as its Cancel button (or Escape) does, a modal window seen open at two looks a minute
    ''' apart while a test runs, and fails the test naming it: a message the program shows when a
    ''' step ran long on a busy machine, an error dialog or a window no helper waits for would
    ''' otherwise keep its modal loop, and the test, waiting without end.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Assembly)>
    Public NotInheritable Class EndStuckModalWindowsAttribute
        Inherits Xunit.Sdk.BeforeAfterTestAttribute

        Private m_Timer As Threading.Timer
        Private m_Seen As New List(Of Form)
        Private ReadOnly m_Ended As New List(Of String)

        Public Overrides Sub Before(methodUnderTest As Reflection.MethodInfo)
            m_Seen.Clear()
            m_Ended.Clear()
            m_Timer = New Threading.Timer(AddressOf Look, Nothing, 60000, 60000)
        End Sub

        Public Overrides Sub After(methodUnderTest As Reflection.MethodInfo)
            m_Timer.Dispose()
            SyncLock m_Ended
                If m_Ended.Count > 0 Then Throw New TimeoutException("Modal window(s) open over a minute, ended: " & String.Join(", ", m_Ended))
            End SyncLock
        End Sub

        ' On a timer thread: the window's own thread, in its modal loop, ends it. A window gone
        ' meanwhile (or the forms list changed while read) needs nothing; the next look sees again.
        Private Sub Look(state As Object)
            Try
                Dim shown = System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible).ToList()
                For Each window In shown.Intersect(m_Seen)
                    SyncLock m_Ended
                        m_Ended.Add(window.GetType().Name & " """ & window.Text & """")
                    End SyncLock
                    window.BeginInvoke(New Action(Sub()
                                                      window.CancelButton?.PerformClick()
                                                      If window.DialogResult = DialogResult.None Then window.Close()
                                                  End Sub))
                Next
                m_Seen = shown
            Catch
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' Before each test, finalizes what the earlier tests left while no window draws. The
    ''' finalizer thread deletes a font or graphics nobody disposed in libgdiplus, whose cairo and
    ''' fontconfig are not safe against a test drawing on its own thread at the same time: such a
    ''' delete once corrupted the heap, and the abort's crash report then hung the run.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Assembly)>
    Public NotInheritable Class FinalizeBetweenTestsAttribute
        Inherits Xunit.Sdk.BeforeAfterTestAttribute

        Public Overrides Sub Before(methodUnderTest As Reflection.MethodInfo)
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Sub

    End Class

    ''' <summary>The program as its start joins it, for the tests that walk it.</summary>
    Public Module ProgramRun

        ''' <summary>
        ''' Runs body with the program's own LoopCADAddOn loaded and started in a main window of
        ''' type TForm, as My/MyApplication starts it. Afterwards the workspace has no window and no
        ''' project, its add-on and default units again (leaving the settings step applies them), and
        ''' no modal handler of window exceptions (the program's application object, made when the
        ''' add-on first reads its version, adds one, on which a later test's exception would wait).
        ''' The window's views are closed with it, and the workspace's event handlers, reports and
        ''' exporters are those from before: the started add-on's views would otherwise follow every
        ''' later test's documents, and the Export menu, made again on each change, list an exporter
        ''' for each earlier test, so that the suite slowed down with each test. The windows the run
        ''' made and left (palettes never shown, the menus' drop-downs, which Mono does not dispose
        ''' with their items, tool tips outside a components list) are disposed: each held the whole
        ''' program, some 15 MB a test.
        ''' </summary>
        Public Sub WithStartedProgram(Of TForm As {LoopCADDesktop, New})(body As Action(Of TForm, LoopCADAddOn))
            Dim aw = ApplicationWorkspaceClass.Instance()
            Dim previous = aw.MainAddOn
            Dim defaultUnits = aw.Settings.DefaultUnits
            Dim threadException = GetType(System.Windows.Forms.Application).GetField("ThreadException", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
            Dim handlers = GetType(ApplicationWorkspaceClass).GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Where(Function(f) GetType([Delegate]).IsAssignableFrom(f.FieldType)).ToDictionary(Function(f) f, Function(f) f.GetValue(aw))
            Dim reports = aw.Reports.ToList()
            Dim exporters = aw.FileExporters.ToList()
            Dim windows = CType(GetType(NativeWindow).GetField("window_collection", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing), IDictionary)
            Dim windowsBefore = windows.Keys.Cast(Of IntPtr)().ToList()
            Dim addOn As New LoopCADAddOn
            Try
                aw.LoadMainAddon(addOn)
                Using form As New TForm
                    aw.MainForm = form
                    addOn.Start()
                    Try
                        body(form, addOn)
                    Finally
                        For Each view In form.Views.Cast(Of IViewInterface)().ToList()
                            If view.Control IsNot Nothing AndAlso view.Control.Parent Is Nothing Then view.Control.Dispose()
                        Next
                    End Try
                End Using
            Finally
                aw.MainForm = Nothing
                aw.CurrentDocument = Nothing
                aw.Settings.DefaultUnits = defaultUnits
                For Each handler In handlers
                    handler.Key.SetValue(aw, handler.Value)
                Next
                aw.Reports.Clear()
                reports.ForEach(AddressOf aw.Reports.Add)
                aw.FileExporters.Clear()
                exporters.ForEach(AddressOf aw.FileExporters.Add)
                For Each handle In windows.Keys.Cast(Of IntPtr)().Except(windowsBefore).ToList()
                    Control.FromHandle(handle)?.Dispose()
                Next
                If threadException IsNot Nothing Then threadException.SetValue(Nothing, Nothing)
                aw.LoadMainAddon(If(previous, New Global.LoopCAD.Tests.Application.TestAddOn))
            End Try
        End Sub

        ''' <summary>
        ''' Runs open, which shows a modal window; once a window of type T shows, act runs on it and
        ''' the window is closed. Fails when no such window showed.
        ''' </summary>
        Public Sub WhenShown(Of T As Form)(open As Action, act As Action(Of T))
            Dim shown As T = Nothing
            Dim fault As Exception = Nothing
            Using timer As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler timer.Tick,
                    Sub()
                        Dim window = System.Windows.Forms.Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                        If window Is Nothing Then Return
                        timer.Stop()
                        shown = window
                        Try
                            act(window)
                        Catch ex As Exception
                            fault = ex
                        End Try
                        If window.Visible AndAlso window.DialogResult = DialogResult.None Then window.Close()
                    End Sub
                timer.Start()
                open()
            End Using
            If fault IsNot Nothing Then Throw New Exception("In " & GetType(T).Name, fault)
            Assert.NotNull(shown)
        End Sub

        ''' <summary>The controls inside parent, at every depth.</summary>
        Public Function AllControls(parent As Control) As IEnumerable(Of Control)
            Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
        End Function

        ''' <summary>
        ''' Draws a room as the user does: the floor plan step shown, its Floorplan palette's Draw
        ''' Room clicked (in host, a shown window: a hidden button takes no click), four corners and
        ''' the first again clicked in the plan. Returns the floor plan step.
        ''' </summary>
        Public Function DrawRoomInFloorplanStep(form As Desktop, host As Form) As FloorplanStep
            Dim floorplanStep = form.Views.OfType(Of FloorplanStep)().First()
            Assert.True(form.ShowView(floorplanStep))
            Dim palette = floorplanStep.ToolPalettes.OfType(Of FloorplanTools)().Single()
            host.Controls.Add(palette.Control)
            host.Show()
            palette.Control.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Draw Room").PerformClick()
            Dim input As IViewInputHandler = floorplanStep.CADTool.InputHandler
            For Each corner In {New PointF(0, 0), New PointF(240, 0), New PointF(240, 120), New PointF(0, 120), New PointF(0, 0)}
                input.MouseDown(MouseButtons.Left, 0, 0, corner.X, corner.Y)
            Next
            Return floorplanStep
        End Function

    End Module

End Namespace
