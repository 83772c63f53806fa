' Prepares the LoopCAD desktop application before its main form runs and reports errors that
' nothing else catches. The Startup handler works in a fixed order: JIT profiling, culture, splash
' screen, workspace, main add-on, saved settings, then the command-line path. If any of these
' steps throws, an error dialog is shown instead. The main add-on is the built-in LoopCADAddOn
' unless config.txt beside the executable names an add-on file that loads. Both UnhandledException
' handlers show ErrorDialog and then write to the application log. The second handler has no
' Handles clause, so it runs only when attached with AddHandler.
Imports System.IO
Imports Belderio
Imports Belderio.CAD.Application.Diagnostics

Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' Holds the add-on file name exactly as trimmed from config.txt, before the directory is
        ''' prepended; it is set only when that text is non-empty.
        ''' </summary>
        Dim MainAddonFileName As String
        Private Sub MyApplication_Startup(ByVal sender As Object,
                                      ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) _
        Handles Me.Startup
            Dim ShowSplash As Boolean = True
            Try
                Try
                    ' Methods JIT-compiled during startup are recorded into Startup.profile in the
                    ' current directory. An access-denied failure is ignored silently; any other
                    ' failure shows a warning, and startup continues either way.
                    System.Runtime.ProfileOptimization.SetProfileRoot(Environment.CurrentDirectory)
                    System.Runtime.ProfileOptimization.StartProfile("Startup.profile")
                Catch ex As UnauthorizedAccessException
                Catch ex As Exception
                    MsgBox("Running the application without the .NET 4.5 framework may result in program instability.",
                   MsgBoxStyle.Critical,
                   ".NET Framework 4.5 Not Detected")
                End Try
                Dim addOn As New LoopCADAddOn
                Dim X As New Belderio.CAD.Application.Splash
                ' The splash that is shown is the add-on's own form; the Splash created on the
                ' line above is discarded.
                X = addOn.SplashForm
                ' The date-time format is captured before the culture changes and restored
                ' afterwards, so dates keep their previous format. If the restore throws, the new
                ' culture's format stays.
                Dim SD = My.Application.Culture.DateTimeFormat
                Dim culture As String = My.Settings.AppCulture
                If (culture IsNot String.Empty) Then
                    My.Application.ChangeCulture(culture)
                End If
                Try
                    My.Application.Culture.DateTimeFormat = SD
                Catch
                End Try
                If (ShowSplash) Then X.ShowSplash()
                ' The workspace singleton must be assigned first, because the prototype flag and
                ' add-on loading below both reach it through App.ApplicationWorkspace.
                CAD.Application.App.ApplicationWorkspace = CAD.Application.ApplicationWorkspaceClass.Instance()
                ' The test commands and diagnostics are shown only when LoopCAD.exe.config turns prototype mode on.
                CAD.Application.App.ApplicationWorkspace.PrototypeMode = My.Settings.PrototypeMode
                ' The built-in add-on is loaded here, and the block below may load it again or
                ' replace it with a file add-on.
                CAD.Application.App.ApplicationWorkspace.LoadMainAddon(addOn)
                My.Application.Log.DefaultFileLogWriter.TraceOutputOptions = TraceOptions.DateTime
                Try
                    ' If config.txt holds " Extra.dll ", MainAddonFileName becomes "Extra.dll" and
                    ' the loader is given the app directory plus "\Extra.dll". A False return or
                    ' any exception falls back to the built-in add-on.
                    If File.Exists(My.Application.Info.DirectoryPath & "\config.txt") Then
                        Dim AddonFile As String
                        AddonFile = File.ReadAllText(My.Application.Info.DirectoryPath & "\config.txt").Trim()
                        If AddonFile <> String.Empty Then
                            MainAddonFileName = AddonFile
                            AddonFile = My.Application.Info.DirectoryPath & "\" & AddonFile
                            If AddonFile = String.Empty Then
                                CAD.Application.App.ApplicationWorkspace.LoadMainAddon(addOn)
                            Else
                                If Not (CAD.Application.App.ApplicationWorkspace.LoadMainAddon(AddonFile)) Then
                                    CAD.Application.App.ApplicationWorkspace.LoadMainAddon(addOn)
                                End If
                            End If
                        Else
                            CAD.Application.App.ApplicationWorkspace.LoadMainAddon(addOn)
                        End If
                    Else
                        CAD.Application.App.ApplicationWorkspace.LoadMainAddon(addOn)
                    End If
                Catch
                    CAD.Application.App.ApplicationWorkspace.LoadMainAddon(addOn)
                End Try

                Try
                    ' Runs before the settings loads below; any exception from it is ignored so
                    ' startup continues.
                    CAD.Application.App.AW.MainAddOn.CarryForwardSettings()
                Catch
                End Try
                CAD.Application.App.AW.Settings.Load()
                CAD.Application.App.AW.EquipmentSettings.Load()
                ' The viewer shares the graphics settings object from the settings just loaded, so
                ' this line must follow Load.
                CAD.ViewerSettings.Settings = CAD.Application.App.AW.Settings.GraphicsSettings
                ' Only the first argument is kept, as the drawing path; any others are ignored.
                If (e.CommandLine.Count > 0) Then
                    Dim DwgPath As String = e.CommandLine.Item(0)
                    CAD.Application.App.AW.CommandLine = DwgPath
                End If
            Catch ex As Exception
                Dim FormEx As Exception = ex
                Try
                    ' If the error dialog itself fails, a message box shows the exception text and
                    ' stack trace. Startup then returns normally.
                    Dim ErrorDlg As New CAD.Application.Diagnostics.ErrorDialog
                    ErrorDlg.ShowDialog(FormEx)
                Catch
                    MsgBox(FormEx.ToString & vbCrLf & vbCrLf & FormEx.StackTrace, MsgBoxStyle.Critical, "LoopCAD Error")
                End Try
            End Try
        End Sub

        Public Sub MyApplication_UnhandledException(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) _
        Handles Me.UnhandledException
            Try
                Dim ErrorDlg As New ErrorDialog
                Dim Result As DialogResult
                Result = ErrorDlg.ShowDialog(e.Exception)
                ' Choosing Retry keeps the application running; any other result ends it.
                If Result = Windows.Forms.DialogResult.Retry Then
                    e.ExitApplication = False
                Else
                    e.ExitApplication = True
                End If
                Try
                    ' Logging happens after the dialog closes, and any logging failure is
                    ' swallowed.
                    My.Application.Log.WriteException(e.Exception, TraceEventType.Error, e.Exception.ToString)
                Catch
                End Try
            Catch exx As Exception
                MsgBox(e.Exception.ToString & vbCrLf & exx.StackTrace.ToString,
                       vbCritical Or MsgBoxStyle.OkCancel, "LoopCAD)")
            End Try
        End Sub
        '================================================================================
        '   Description:    Handles all unhandled exceptions for the current application's AppDomain
        '================================================================================
        Public Sub MyApplication_UnhandledException(sender As Object,
                                   e As System.UnhandledExceptionEventArgs)
            Try
                Dim ErrorDlg As New ErrorDialog
                Dim ex As Exception
                ' CType throws if the thrown object is not an Exception; the outer Catch then
                ' shows only that cast error.
                ex = CType(e.ExceptionObject, Exception)
                ' The dialog result is not acted on, because this event offers no way to stop the
                ' process from ending.
                If ErrorDlg.ShowDialog(ex, True) = Windows.Forms.DialogResult.Retry Then
                Else
                End If
                Try
                    My.Application.Log.WriteException(ex, TraceEventType.Error, ex.ToString)
                Catch
                End Try
            Catch exx As Exception
                MsgBox(exx.ToString & vbCrLf & exx.StackTrace.ToString,
                       vbCritical Or MsgBoxStyle.OkCancel, "LoopCAD)")
            End Try

        End Sub
    End Class
End Namespace
