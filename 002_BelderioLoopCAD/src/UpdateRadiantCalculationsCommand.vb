' Provides the Update command (F5), which recomputes all radiant heating calculations for the open
' document and then validates it. Pending edits in the current view are applied first, and the
' floorplan and circuit updates run inside one undo transaction. The full radiant calculation and
' detailed validation follow once that transaction is closed. Undo transaction events are
' suspended for the whole run, and a failure leaves the radiant design invalidated with the error
' shown in the status bar.
Imports Belderio.CAD.Application

Public Class UpdateRadiantCalculationsCommand
    Inherits CommandBase

    Public Overrides Sub Execute()
        Dim progressWindow As UI.ProgressWindow = Nothing

        Try
            ' This is suspended here and restored in Finally, so an exception cannot leave undo
            ' transaction events switched off.
            App.AW.CurrentDocument.UndoManager.SuspendTransactionEvents = True

            If App.AW.MainForm IsNot Nothing Then
                App.AW.MainForm.CurrentView.ValidateStep()
                If TypeOf App.AW.MainForm.CurrentView Is SettingsStep Then
                    Dim stepView = DirectCast(App.AW.MainForm.CurrentView, SettingsStep)
                    stepView.ApplyChanges()
                End If
            End If

            If App.AW.MainForm IsNot Nothing Then
                progressWindow = New UI.ProgressWindow
                progressWindow.Show()
                progressWindow.UpdateProgress(0, "Updating Calculations...")

                App.AW.ProgressForm = progressWindow

            End If

            App.AW.BeginTransaction("Update")
            Dim watch = Stopwatch.StartNew
            For Each floorplan In App.AW.CurrentDocument.Floorplans
                floorplan.Update()
                UpdateCircuitMaterialEntities(floorplan.Circuits)
                SmoothBoques(floorplan.Circuits)
                ' This is called once per floorplan, after that floorplan's circuits are
                ' refreshed.
                LoopCADAddOnBase.Instance.BeforeFullProjectUpdate()
            Next

            ' Make sure any modifications declared with undo redo are now committed
            If App.AW.CurrentDocument.UndoManager.CurrentTransactionEntites.Count > 0 Then
                App.AW.CurrentDocument.CommitTransaction()

            Else
                App.AW.CurrentDocument.StopTransaction()
            End If

            ' The full calculation and validation run after the transaction is committed or
            ' stopped, outside the undo step begun above.
            LoopCADAddOnBase.RadiantCalculations.FullCalculation()
            App.AW.DetailedValidateDocument()
            watch.Stop()

            If App.AW.PrototypeMode Then
                App.AW.UpdateStatusBarText("Calc time:" & watch.ElapsedMilliseconds)
            End If

            App.AW.CurrentDocument.InvalidateSave()

        Catch ex As Exception
            ' The transaction is still open if the failure came before it was committed or
            ' stopped, so it is stopped here.
            If App.AW.CurrentDocument.IsTransactionOpen Then
                App.AW.CurrentDocument.StopTransaction()
            End If
            App.AW.CurrentDocument.RadiantHeatingSystem.InvalidateRadiantDesign()
            App.AW.UpdateStatusBarText("Update failed: " & ex.Message)
        Finally
            App.AW.CurrentDocument.UndoManager.SuspendTransactionEvents = False
            If progressWindow IsNot Nothing Then
                progressWindow.Hide()
                progressWindow.Dispose()
            End If
            App.AW.ProgressForm = Nothing

            Try
                ' Refreshing the materials list is attempted even after a failure, and any error
                ' from it is ignored so it cannot hide the outcome.
                If App.AW.MainForm IsNot Nothing AndAlso TypeOf App.AW.MainForm.CurrentView Is MaterialsListStep Then
                    Dim materialStep = CType(App.AW.MainForm.CurrentView, MaterialsListStep)
                    materialStep.RefreshMaterials()
                End If

            Catch
            End Try
        End Try

    End Sub

    Public Overrides Function CanExecute() As Boolean
        Return App.AW.CurrentDocument IsNot Nothing
    End Function

    Public Overrides ReadOnly Property SmallImage As Image
        Get
            Return ToolIcons.CalculatorHS
        End Get
    End Property
    Public Overrides ReadOnly Property Text As String
        Get
            Return "Update"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return "Update Heating Calculations"
        End Get
    End Property

    Public Overrides ReadOnly Property Shortcut As DevComponents.DotNetBar.eShortcut
        Get
            Return DevComponents.DotNetBar.eShortcut.F5
        End Get
    End Property


End Class
