' Switches the open document into quick design mode. Execute asks for confirmation only when
' circuits exist. It then runs one undoable transaction: it sets the mode flag and invalidates the
' circuit areas and radiant design. If circuits exist, each room and snow melt area remembers the
' manifold of its largest tubing area, takes its default spacing and loses its tubing. Then all
' circuits and circuit entries are deleted and user water temperatures are reset. Last it shows
' the manifolds view, refreshes the design and commits.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

Public Class ConvertToQuickDesignCommand
    Inherits CommandBase

    Public Overrides Sub Execute()

        If CanExecute() Then
            ' And evaluates both sides, so the count is read even in quick design mode; the prompt
            ' appears only when circuits would be lost.
            If (App.AW.CurrentDocument.RadiantHeatingSystem.CircuitsAll.Count > 0 And
                Not App.AW.CurrentDocument.RadiantQuickDesign) Then
                Dim result As MsgBoxResult = MsgBox("This will delete all existing circuits in your project.  Are you sure you want to continue?", MsgBoxStyle.YesNoCancel, "Convert To Quick Design")
                ' No and Cancel both leave before the transaction starts, so nothing has to be
                ' rolled back.
                If result <> MsgBoxResult.Yes Then Return
            End If

            App.AW.BeginTransaction("Convert to Quick Design Mode")

            ' The whole document is saved for undo before any mutation, so one undo reverts the
            ' entire conversion.
            App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument)

            'DETERMINE THE CIRCUIT/MANIFOLD DEFAULTS
            App.AW.CurrentDocument.RadiantQuickDesign = True
            App.AW.CurrentDocument.RadiantHeatingSystem.InvalidateCircuitAreas()
            App.AW.CurrentDocument.RadiantHeatingSystem.InvalidateRadiantDesign()

            ' Without circuits the conversion only sets the flag and invalidates; no manifolds,
            ' spacing or tubing are touched.
            If (App.AW.CurrentDocument.RadiantHeatingSystem.CircuitsAll.Count > 0) Then
                App.AW.CurrentDocument.Filename = String.Empty

                For Each fp In App.AW.CurrentDocument.Floorplans
                    For Each r As Room In fp.Rooms
                        'SET THE QUICK DESIGN MANIFOLD
                        If r.RadiantPanel.TubingAreas.Count > 0 Then
                            ' The manifold is read here because the tubing is cleared below and
                            ' the circuits are deleted afterwards, which removes the path to it.
                            Dim largestArea = r.RadiantPanel.TubingAreas.LargestArea.Circuit.Manifold
                            r.QuickDesignManifold = largestArea
                        Else
                            r.QuickDesignManifold = Nothing
                        End If
            
                        ' For tubing in joists, the spacing is half the first matching joist
                        ' area's spacing; for example, joists at 16 give 8. Any error in the
                        ' lookup is swallowed and leaves the spacing unchanged.
                        If r.RadiantPanel.RadiantPanel.IsTubingInJoists Then
                            Try
                                Dim joistAreas = r.Floorplan.JoistAreas.FindJoistAreasInPolygon(r.Polygon)

                                If joistAreas.Count > 0 Then
                                    r.LayoutSettings.Spacing = joistAreas(0).JoistSettings.Spacing / 2
                                    r.FloorRadiantPanel.RadiantPanel.DefaultSpacing = r.LayoutSettings.Spacing
                                End If
                            Catch
                            End Try
                        Else
                            ' Outside joists, the default spacing just takes the room's current
                            ' layout spacing.
                            r.FloorRadiantPanel.RadiantPanel.DefaultSpacing = r.LayoutSettings.Spacing
                        End If


                        'CLEAR ANY TUBING EXISTING
                        r.FloorRadiantPanel.RadiantTubingAreas.Clear()
                    Next

                    For Each sm As SnowMeltArea In fp.SnowMeltAreas
                        'SET THE QUICK DESIGN MANIFOLD
                        If sm.RadiantPanel.TubingAreas.Count > 0 Then
                            Dim largestArea = sm.RadiantPanel.TubingAreas.LargestArea.Circuit.Manifold
                            sm.QuickDesignManifold = largestArea
                        Else
                            sm.QuickDesignManifold = Nothing
                        End If

                        'UPDATE SPACING
                        sm.RadiantPanel.RadiantPanel.DefaultSpacing = sm.LayoutSettings.Spacing

                        'CLEAR ANY TUBING EXISTING
                        sm.RadiantPanel.TubingAreas.Clear()
                    Next
                Next

                'DELETE THE ENTITIES
                For Each fp In App.AW.CurrentDocument.Floorplans
                    ' This runs after every room and snow melt area has read its manifold, because
                    ' deleting circuits first would break that lookup.
                    For Each c In fp.Circuits
                        c.Delete()
                    Next

                    For Each c As CircuitEntry In fp.Entities.EntitiesByType(GetType(CircuitEntry))
                        c.Delete()
                    Next
                Next

                'REMOVE THE DELTA T
                For Each wt As WaterTemperatureSupply In App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies
                    ' Both flags are cleared, so heating and cooling temperatures are no longer
                    ' treated as user set.
                    wt.IsUserHeatingTemp = False
                    wt.IsUserCoolingTemp = False
                Next
            End If

            App.AW.MainForm.ShowViewByName("Manifolds")
            App.AW.MainForm.UpdateUI()

            ' The design is recomputed before commit, so the update is part of the same undoable
            ' transaction.
            App.AW.UpdateDocumentDesign()

            App.AW.CommitTransaction()
        End If
    End Sub

    ''' <summary>
    ''' True only when a document is open, it is not already in quick design and the add-on enables
    ''' the mode; AndAlso keeps the flag from being read when no document exists.
    ''' </summary>
    Public Overrides Function CanExecute() As Boolean
        If (App.AW.CurrentDocument IsNot Nothing AndAlso
            (Not (App.AW.CurrentDocument.RadiantQuickDesign) And
            LoopCADAddOnBase.Instance.IsQuickDesignModeEnabled)) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Convert To Quick Design Mode"
        End Get
    End Property

End Class
