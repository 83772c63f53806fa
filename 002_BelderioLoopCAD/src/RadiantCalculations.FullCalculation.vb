' Recalculates the radiant design of the current document, either as a full pass or as a quick
' incremental update. FullCalculation first repairs the project: it deletes degenerate circuit
' areas and empty circuits, resets flows and matches tube types to attachment methods. It then
' rebuilds tubing areas and circuit segments per floorplan, computes heat loads, runs the radiant
' CalculateProject step, and validates the document. QuickUpdate picks one of three routes from
' DisableAutoCalcs and DrawingOnly, and turns auto calcs off itself after a slow pass. In every
' route heat loads are computed before CalculateProject, and the TubingAreaCalculator in m_TAC is
' replaced with a new instance for each pass.
Imports System.Runtime.InteropServices
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.GenericHeatlossSurfaces
Imports Belderio.Heatloss
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Units
Imports devDept.Geometry

Partial Public Class RadiantCalculations

    ''' <summary>
    ''' Resets every heat-loss result on rooms, exterior walls and openings, additional surfaces and
    ''' windows, skylights and floor panels, plus snow-melt unit loads, then clears three
    ''' document-level caches. DisabledModeCalcHeatingLoads relies on it when no manual calculation
    ''' runs, so no numbers from an earlier run are left behind.
    ''' </summary>
    Private Sub ZeroHeatlosses()
        For Each FloorplanDrawing In App.AW.CurrentDocument.Floorplans
            For Each room In FloorplanDrawing.Rooms
                room.ConductiveHeatloss = UnitPower.Zero
                ' The previous infiltration object is replaced rather than edited, and its
                ' sensible and latent parts are then set to zero explicitly.
                room.InfiltrationHeatloss = New HeatLoss.InfiltrationHeatLoss
                room.InfiltrationHeatloss = New HeatLoss.InfiltrationHeatLoss
                room.InfiltrationHeatloss.SensibleHeatloss = 0 * UnitPower.Btu_per_Hour
                room.InfiltrationHeatloss.LatentHeatloss = 0 * UnitPower.Btu_per_Hour

                For Each Wall In room.ExteriorWalls
                    Wall.AboveGradeHeatloss = 0 * UnitPower.Btu_per_Hour
                    Wall.BelowGradeHeatloss = 0 * UnitPower.Btu_per_Hour
                    Wall.BasementAboveGradeHeatloss = UnitPower.Zero
                    For Each Opening In Wall.WallOpenings
                        Opening.Heatloss = 0 * UnitPower.Btu_per_Hour
                    Next
                Next
                For Each Wall In room.AdditionalHeatlossSurfaces.Walls
                    Wall.HeatLoss = UnitPower.Zero
                    Wall.HeatGain = UnitPower.Zero
                    For Each Window In Wall.Windows
                        Window.Heatloss = UnitPower.Zero
                        Window.HeatGain = UnitPower.Zero
                    Next
                Next
                room.FloorLoss = 0 * UnitPower.Btu_per_Hour
                room.BelowGradeWallLoss = 0 * UnitPower.Btu_per_Hour
                room.CeilingLoss = 0 * UnitPower.Btu_per_Hour

                For Each Skylight In room.Skylights
                    Skylight.Heatloss = 0 * UnitPower.Btu_per_Hour
                Next

                room.FloorRadiantPanel.Heating_BacklossExterior = UnitPower.Zero
                room.FloorRadiantPanel.Heating_BacklossInteriors = UnitPower.Zero
                room.FloorRadiantPanel.Heating_RequiredUnitPanelOutput = UnitPowerFlux.Zero
            Next
            For Each snowMeltArea In FloorplanDrawing.SnowMeltAreas
                snowMeltArea.UnitLoad = UnitPowerFlux.Zero
            Next
        Next

        ' The document caches are cleared only after the per-room reset, so nothing from an
        ' earlier building model survives this fallback.
        App.AW.CurrentDocument.InfiltrationHeatLoss.Clear()
        App.AW.CurrentDocument.JBuilding = Nothing
        App.AW.CurrentDocument.Cached_CSABuilding = Nothing
    End Sub

    ''' <summary>
    ''' Invalidates the radiant design and circuit segments, empties each room's tubing areas and
    ''' segments, then rebuilds the tubing areas for this one drawing.
    ''' </summary>
    Private Sub ClearRadiantSystem(ByVal drawing As FloorplanDrawing)
        drawing.Document.RadiantHeatingSystem.InvalidateRadiantDesign()
        drawing.Document.RadiantHeatingSystem.InvalidateCircuitSegments()

        For Each room As Room In drawing.Entities.EntitiesByType(GetType(Room))
            room.FloorRadiantPanel.RadiantTubingAreas.Clear()
            room.FloorRadiantPanel.CircuitSegments.Clear()
        Next

        Call TubingAreaCalculator.CalculateProject(drawing)
    End Sub

    ''' <summary>
    ''' Sets the flow of each connected circuit and each manifold to zero and marks the radiant
    ''' design invalid. FullCalculation calls it after validation finds halt errors, so flows from a
    ''' failed design are not kept.
    ''' </summary>
    Private Sub ZeroCircuitsManifolds()
        For Each circuit In App.AW.CurrentDocument.RadiantHeatingSystem.CircuitsConnected
            circuit.FlowRate = 0 * UnitVolumetricFlowRate.USGPM
        Next

        For Each manifold In App.AW.CurrentDocument.RadiantHeatingSystem.Manifolds
            manifold.FlowRate = 0 * UnitVolumetricFlowRate.USGPM
        Next

        App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid = False
    End Sub

    ''' <summary>
    ''' Matches tube types to attachment methods: a tube type the method rejects is replaced with
    ''' that method's default tube type. Attachment-method IDs the provider does not know are left
    ''' untouched. The outer Catch swallows any exception, so this step never stops a calculation.
    ''' </summary>
    Protected Overridable Sub ValidateAndFixCircuits()
        Try
            ' The circuit checks read circuit.Segments, so they run only while the document
            ' reports its segments as valid.
            If App.AW.CurrentDocument.RadiantHeatingSystem.IsCircuitSegmentsValid Then
                ' Run inside a caller's change (a fluid pick), the checks are part of it and the caller commits.
                Dim ownTransaction = Not App.AW.CurrentDocument.IsTransactionOpen
                App.AW.BeginTransaction("Validate Circuits")
                Try
                    For Each circuit In App.AW.CurrentDocument.RadiantHeatingSystem.CircuitsConnected
                        If circuit.ValidateFlag Then
                            ' A circuit spread over several areas is judged by one area's panel
                            ' only. A Nothing result skips the change, but the circuit's flag is
                            ' still cleared below.
                            Dim area = circuit.Segments.AreaWithMostHeatingLength
                            If area IsNot Nothing Then
                                Dim attachmentMethodID = area.RadiantPanel.RadiantPanel.PanelStructure.AttachmentMethod
                                If LoopCADAddOnBase.RadiantProvider.AttachmentMethods.Contains(attachmentMethodID) Then
                                    Dim newAttachmentMethod = LoopCADAddOnBase.RadiantProvider.AttachmentMethods.Item(attachmentMethodID)
                                    If Not newAttachmentMethod.IsCompatibleTubeType(LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circuit.TubeTypeID)) Then
                                        ' The circuit is opened for write inside an Edit Circuit
                                        ' transaction before TubeTypeID changes. That transaction
                                        ' is committed here only when this method opened the outer
                                        ' one.
                                        App.AW.BeginTransaction("Edit Circuit")
                                        circuit.OpenForWrite()
                                        circuit.TubeTypeID = newAttachmentMethod.DefaultTubeType.ID
                                        If ownTransaction Then App.AW.CurrentDocument.CommitTransactionNoEvents()
                                    End If
                                End If
                            End If
                        End If
                        ' The flag is cleared whether or not the tube type changed, so a circuit
                        ' is checked again only after its flag is set anew.
                        circuit.ValidateFlag = False
                    Next
                Catch
                Finally
                    ' Commits its own "Validate Circuits" transaction even when the loop
                    ' throws. An exception ends the loop early, so later circuits keep their
                    ' ValidateFlag.
                    If ownTransaction Then App.AW.CurrentDocument.CommitTransactionNoEvents()
                End Try
            End If

            ' In quick design mode the tube type lives on each radiant area's panel, so the same
            ' compatibility rule is applied directly to those panels, without a transaction.
            If App.AW.CurrentDocument.RadiantQuickDesign Then
                For Each drawing As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
                    For Each area In drawing.RadiantAreas
                        Dim attachmentMethodID = area.RadiantPanel.RadiantPanel.PanelStructure.AttachmentMethod
                        If LoopCADAddOnBase.RadiantProvider.AttachmentMethods.Contains(attachmentMethodID) Then
                            Dim newAttachmentMethod = LoopCADAddOnBase.RadiantProvider.AttachmentMethods.Item(attachmentMethodID)
                            If Not newAttachmentMethod.IsCompatibleTubeType(LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(area.RadiantPanel.RadiantPanel.TubeTypeID)) Then
                                area.RadiantPanel.RadiantPanel.TubeTypeID = newAttachmentMethod.DefaultTubeType.ID
                            End If
                        End If
                    Next
                Next
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Deletes circuit areas with a polygon area under 1 and circuits whose polyline has no points,
    ''' each deletion in its own transaction. It then clears circuit and manifold flows and
    ''' reconciles tube types.
    ''' </summary>
    Protected Overridable Sub ValidateAndFixProject()
        'Delete any empty circuit areas
        For Each Entity As CircuitArea In App.AW.CurrentDocument.GetEntitiesByType(GetType(CircuitArea))
            Try
                ' Example: a sliver with an area of 0.4 is deleted, while one of exactly 1 is
                ' kept. A failure deleting one area is ignored and the loop moves on.
                If Entity.Polygon.Area < 1 Then
                    App.AW.BeginTransaction("Delete Empty Circuit Area")
                    Entity.Delete()
                    App.AW.CurrentDocument.CommitTransactionNoEvents()
                End If
            Catch
            End Try
        Next

        'Delete any empty circuits
        For Each circuit In App.AW.CurrentDocument.RadiantHeatingSystem.CircuitsAll
            ' A circuit with zero polyline points has no geometry, so it is removed before flows
            ' and segments are computed.
            If circuit.Polyline.Points.Count = 0 Then
                App.AW.BeginTransaction("Edit Circuit")
                circuit.Delete()
                App.AW.CurrentDocument.CommitTransactionNoEvents()
            End If
        Next

        'fix circuit/manifold flows
        EditorFunctions.ClearCircuitsManifolds()

        ValidateAndFixCircuits()
    End Sub

    ''' <summary>
    ''' Spreadsheet documents only rerun the quick design calcs and refresh. Drawings go through the
    ''' full rebuild, with rendering reduced while it runs.
    ''' </summary>
    Public Overridable Sub FullCalculation()
        Dim DrawingViewRenderViews As RenderViewCollection = Nothing

        ' The repair runs first, so the rebuild starts with empty circuits removed and tube types
        ' already matched.
        ValidateAndFixProject()

        If App.AW.CurrentDocument.DocumentType = DocumentType.Spreadsheet Then
            UpdateSpeadsheetCalcs()
            If App.AW.MainForm IsNot Nothing Then App.AW.MainForm.CurrentView.RefreshView()
            App.AW.UpdateDocumentDesign()
        Else
            'Disable DrawingViewBase rendering
            If App.AW.MainForm IsNot Nothing Then
                If App.AW.MainForm.IsDrawingView Then
                    Dim drawingView As DrawingViewBase = CType(App.AW.MainForm.CurrentView, DrawingViewBase)
                    ' The active views are cloned before they are cleared, so the user's set can
                    ' be restored afterwards. During the calculation only CircuitHeatedAreaView
                    ' renders; with no drawing view open, DrawingViewRenderViews stays Nothing and
                    ' no restore happens.
                    DrawingViewRenderViews = CType(drawingView.ActiveRenderingViews.Clone, RenderViewCollection)
                    drawingView.ActiveRenderingViews.Clear()
                    drawingView.ActiveRenderingViews.Add(New CircuitHeatedAreaView)
                End If
            End If

            ' The HeatCAD edition skips the tubing-area and segment rebuild, so only loads and the
            ' radiant project step run.
            If Not LoopCADAddOnBase.Instance.Edition = LoopCADEditions.HeatCAD Then
                m_TAC = New TubingAreaCalculator
                For Each floorplandrawing In App.AW.CurrentDocument.Floorplans
                    m_TAC.CalculateProjectWithCircuits(floorplandrawing)
                    ' Each floorplan is marked as having valid circuit areas once its calculation
                    ' with circuits has finished.
                    floorplandrawing.Settings.IsCircuitAreasValid = True
                Next
                m_TAC = Nothing

                For Each drawing As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
                    RecalculateCircuitSegments(drawing)
                Next
            End If

            ' Heat loads are computed before the radiant project step runs.
            CalcHeatingLoads()

            LoopCADAddOnBase.RadiantCalculations.CalculateProject()

            'Re-Enable DrawingViewBase rendering
            If App.AW.MainForm IsNot Nothing Then
                If App.AW.MainForm.IsDrawingView Then
                    Dim drawingView As DrawingViewBase = CType(App.AW.MainForm.CurrentView, DrawingViewBase)
                    If Not DrawingViewRenderViews Is Nothing Then drawingView.ActiveRenderingViews = DrawingViewRenderViews
                End If
                Try
                    ' The refresh runs only on the control's own thread. From another thread it is
                    ' skipped rather than marshalled, and any refresh exception is ignored.
                    If Not App.AW.MainForm.CurrentView.Control.InvokeRequired Then App.AW.MainForm.CurrentView.RefreshView()
                Catch
                End Try
            End If

            ' Detailed validation runs on the finished results, and its halt errors decide below
            ' whether flows are zeroed.
            App.AW.DetailedValidateDocument()

            'Zero circuits & manifolds if we had a halt validation error
            If App.AW.CurrentDocument.DesignErrors.HasAnyHaltErrors Then
                ZeroCircuitsManifolds()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs QuickDesignRadiantCalcs against the current document, and does nothing when no document
    ''' is open.
    ''' </summary>
    Public Overridable Sub UpdateSpeadsheetCalcs()
        If App.AW.CurrentDocument IsNot Nothing Then
            Dim QuickDesignRadiantCalcs As New QuickDesignRadiantCalcs
            QuickDesignRadiantCalcs.UpdateRadiantCalcs(App.AW.CurrentDocument)
            If Not Debugger.IsAttached Then
            End If
        End If
    End Sub

    ''' <summary>
    ''' The normal route rebuilds only the floorplans whose segments are flagged invalid. The
    ''' drawing-only route resets cached panel, manifold and snow-melt data before recalculating.
    ''' With auto calcs off, the disabled-mode load path runs.
    ''' </summary>
    Public Overridable Sub QuickUpdate()
        If App.AW.CurrentDocument.DocumentType = DocumentType.Spreadsheet Then
            UpdateSpeadsheetCalcs()
        ElseIf Not App.AW.CurrentDocument.DesignSettings.DisableAutoCalcs Then
            If Not App.AW.CurrentDocument.DesignSettings.DrawingOnly Then
                Dim sw As Stopwatch = Stopwatch.StartNew
                m_TAC = New TubingAreaCalculator
                For Each drawing As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
                    If drawing.Settings.IsCircuitSegmentsValid = False Then
                        ' Tubing areas are rebuilt before the segments that depend on them, and
                        ' the flag is set afterwards, so later updates skip this drawing until it
                        ' is invalidated again.
                        TubingAreaCalculator.CalculateProject(drawing)
                        RecalculateCircuitSegments(drawing)
                        drawing.Settings.IsCircuitSegmentsValid = True
                    End If
                Next
                m_TAC = Nothing
                CalcHeatingLoads()

                ' Tube types are reconciled after the segment rebuild, because the circuit checks
                ' read each circuit's segments.
                ValidateAndFixCircuits()

                LoopCADAddOnBase.RadiantCalculations.CalculateProject()
                sw.Stop()
                ' Example: a pass taking 3000 ms exceeds 2500, so DisableAutoCalcs is set and
                ' later calls take the disabled route until the setting is cleared. A pass of 2000
                ' ms leaves auto calcs on.
                If sw.ElapsedMilliseconds > 2500 Then
                    App.AW.CurrentDocument.DesignSettings.DisableAutoCalcs = True
                    App.AW.InvokeShowMessage("The background calculations for this project are taking a long time to process.  These calculations have been disabled to improve performance." & vbNewLine & vbNewLine &
                                                "Use the 'Update' button to refresh the design calculations.")
                End If
            Else
                ' Cached areas and manifold links are reset so the loads computed below use
                ' current geometry.
                For Each room As Room In App.AW.CurrentDocument.AllRooms
                    room.FloorRadiantPanel.ResetCachedAreas()
                    room.ResetManifold()
                Next

                For Each snowMeltArea In App.AW.CurrentDocument.AllSnowMeltAreas
                    snowMeltArea.SnowMeltPanel.ClearCachedAreas()
                Next

                For Each manifold In App.AW.CurrentDocument.RadiantHeatingSystem.Manifolds
                    manifold.ResetCachedData()
                Next

                CalcHeatingLoads()
                LoopCADAddOnBase.RadiantCalculations.CalculateProject()
                ' The supply and return calculation runs only when the add-on enables it, and only
                ' after the radiant project step.
                If LoopCADAddOnBase.Instance.IsSupplyReturnEnabled Then
                    CalculateProjectSupplyReturn(App.AW.CurrentDocument)
                End If

            End If
        Else
            'disabled
            DisabledModeCalcHeatingLoads()
            LoopCADAddOnBase.RadiantCalculations.CalculateProject()
        End If
    End Sub

    ''' <summary>
    ''' Only a manual heat-loss method calculates in disabled mode, and it leaves out exposed
    ''' floors. Any other method, or a failure of the cast or the solver, zeroes all losses instead.
    ''' </summary>
    Protected Overridable Sub DisabledModeCalcHeatingLoads()
        Dim heatlossMethod As IHeatlossMethod = LoopCADAddOnBase.SafeGetHeatLoss(App.AW.CurrentDocument)
        If heatlossMethod.IsManual Then
            Try
                Dim manualSolver As ManualHeatlossMethod = CType(heatlossMethod, ManualHeatlossMethod)
                manualSolver.CalculateHeatlossWithoutExposedFloors(App.AW.CurrentDocument)
            Catch
                ZeroHeatlosses()
            End Try
        Else
            ZeroHeatlosses()
        End If
    End Sub

    ''' <summary>
    ''' Validates the snow-melt method's settings, then sets unit loads on snow-melt floorplans
    ''' only. Outside the Professional edition, every area is forced to use its user unit load, so
    ''' its value is never overwritten.
    ''' </summary>
    Private Sub CalcSnowMeltAreaLoads(ByVal document As CADDocument)
        Dim snowMeltMethod As ISnowMeltMethod = LoopCADAddOnBase.Instance.SafeGetSnowMeltMethod(document.RadiantDesignDefaults.SnowMeltMethodID)
        snowMeltMethod.ValidateSettings(document)
        For Each floorplandrawing In App.AW.CurrentDocument.Floorplans
            If floorplandrawing.StructureType = HeatLoss.FloorplanStructureType.SnowMeltArea Then
                For Each snowMeltArea As SnowMeltArea In floorplandrawing.Entities.EntitiesByType(GetType(SnowMeltArea))
                    If Not LoopCADAddOnBase.Instance.Edition = LoopCADEditions.Professional Then
                        snowMeltArea.IsUserUnitLoad = True
                    End If

                    If Not snowMeltArea.IsUserUnitLoad Then
                        ' Without a snow-melt location no load is computed, and the unit load
                        ' becomes zero.
                        If document.RadiantDesignDefaults.SnowMeltSettings.SnowMeltLocation IsNot Nothing Then
                            snowMeltArea.UnitLoad = snowMeltMethod.Load(snowMeltArea)
                        Else
                            snowMeltArea.UnitLoad = UnitPowerFlux.Zero
                        End If
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' The duct design is updated only when duct work is enabled for this project.
    ''' </summary>
    Protected Overridable Sub CalcDuctSystems()
        If LoopCADAddOnBase.Instance.IsProjectDuctEnabled(App.AW.CurrentDocument) Then
            HeatingDuctUpdate.UpdateDesign(App.AW.CurrentDocument)
        End If
    End Sub

    ''' <summary>
    ''' In drawing-only mode the heat-loss and snow-melt calculations are skipped, and room losses
    ''' and snow-melt loads are zeroed. Duct systems are updated in both modes, and in drawing-only
    ''' mode this happens before the zeroing.
    ''' </summary>
    Protected Overridable Sub CalcHeatingLoads()
        If Not App.AW.CurrentDocument.DesignSettings.DrawingOnly Then
            Dim heatLoss As IHeatlossMethod = LoopCADAddOnBase.SafeGetHeatLoss(App.AW.CurrentDocument)
            heatLoss.ValidateSettings(App.AW.CurrentDocument)
            heatLoss.CalculateHeatloss(App.AW.CurrentDocument)
            CalcSnowMeltAreaLoads(App.AW.CurrentDocument)
        End If

        CalcDuctSystems()

        If App.AW.CurrentDocument.DesignSettings.DrawingOnly Then
            For Each floorplanDrawing In App.AW.CurrentDocument.Floorplans
                For Each room As Room In floorplanDrawing.Rooms
                    room.ConductiveHeatloss = UnitPower.Zero
                    room.InfiltrationHeatloss = New HeatLoss.InfiltrationHeatLoss
                Next

                For Each snowMeltArea In floorplanDrawing.SnowMeltAreas
                    snowMeltArea.UnitLoad = UnitPowerFlux.Zero
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Stores a new TubingAreaCalculator in m_TAC on each call, so each drawing's segments are
    ''' computed by a fresh instance.
    ''' </summary>
    Private Sub RecalculateCircuitSegments(ByVal drawing As FloorplanDrawing)
        m_TAC = New TubingAreaCalculator
        m_TAC.CalculateCircuitSegments(drawing)
    End Sub

End Class
