' Generates radiant-heating circuit polylines for a room entry, turns them into coloured Circuit
' entities on the floorplan, and reattaches or rebuilds the leaders that ran from the room's
' earlier circuits to manifolds. GenerateCircuits is the entry point: it stores the chosen layout
' pattern in the shared m_CurrentPattern, then runs that pattern on a background task while a
' modal progress window with a cancel button is shown. A second task polls the generation task
' every half second and hides the window once generation ends or is cancelled. The pattern's
' Progress events feed the same window through a WithEvents handler. The window, the pattern and
' m_IsGeneratingCircuits are shared fields, so a call made while the flag is set returns at once
' without doing anything.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.LoopLayout
Imports System.Threading
Imports Belderio.Units

Public Class CircuitLayoutFunctions
    ''' <summary>
    ''' Passes autoRotate 0, so when the pattern yields no polylines no rotated retries are made.
    ''' </summary>
    Public Shared Sub GenerateCircuits(oldLeaders As CircuitsCollection, roomEntry As CircuitEntry)
        GenerateCircuits(oldLeaders, roomEntry, 0)
    End Sub

    ''' <summary>
    ''' Replaced on each GenerateCircuits call and read by the waiter task and the progress handler,
    ''' so those may only run while a generation is in progress.
    ''' </summary>
    Private Shared progressWindowWithCancel As UI.ProgressWindowWithCancel

    ''' <summary>
    ''' Runs on the generation task. A 3-second timer checks the token and aborts this same thread
    ''' once cancellation is requested, so a cancel takes up to about 3 seconds to land. Any
    ''' exception from generation, including one raised by the abort, ends in the Catch and yields
    ''' Nothing.
    ''' </summary>
    Private Shared Function GenerateCircuitsThreadedCancelable(circuitEntry As CircuitEntry, autoRotate As Integer, cancellationToken As CancellationToken) As PolylineCollection
        Dim timer As New Timers.Timer()
        Try
            'Make timer
            timer.Interval = 3000
            ' Captured here because Elapsed runs on a thread-pool thread, where
            ' Thread.CurrentThread would name a different thread.
            Dim callingThread As Thread = Thread.CurrentThread
            AddHandler timer.Elapsed,
                Sub()
                    If cancellationToken.IsCancellationRequested Then
                        timer.Stop()
                        callingThread.Abort()
                    End If

                End Sub
            timer.Start()

            'Do circuit generation
            Dim polylines = GenerateCircuitsCore(circuitEntry, autoRotate)

            ' Stopped as soon as the result exists so a later tick does not abort the thread; the
            ' Finally stops it again on the exception path.
            timer.Stop()


            Return polylines
        Catch
            Return Nothing
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' On cancel, waits for a still-running task to end once the abort lands, up to about 3
    ''' seconds.
    ''' </summary>
    Private Shared Function GetCircuitGenerationThreadResult(GenerationThread As Task(Of PolylineCollection), cancellationTokenSource As CancellationTokenSource) As PolylineCollection
        ' Reading Result on a faulted or cancelled task throws, and that case is turned into
        ' Nothing.
        If GenerationThread.IsCompleted Then
            Try
                Return GenerationThread.Result
            Catch
                Return Nothing
            End Try
        Else
            cancellationTokenSource.Cancel()
            ' The result is discarded even if the task finishes between the check and the cancel,
            ' so a cancel always gives Nothing.
            Task.WaitAny(GenerationThread)
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Runs on its own task. Each pass waits up to 500 ms for generation, then rechecks the
    ''' window's Cancel flag, so a cancel click is seen within about half a second. The Finally
    ''' hides the window through Invoke because that window belongs to the UI thread, and ShowDialog
    ''' in GenerateCircuitsWithProgressWindow blocks on that window before the result is read.
    ''' </summary>
    Private Shared Function WaitForCircuitGenerationThread(GenerationThread As Task(Of PolylineCollection), cancellationTokenSource As CancellationTokenSource) As PolylineCollection
        Dim polylines As PolylineCollection = Nothing

        Try

            Dim t As Double = 0.0
            Do
                If progressWindowWithCancel.Cancel Then
                    polylines = GetCircuitGenerationThreadResult(GenerationThread, cancellationTokenSource)
                    Exit Do
                Else
                    Task.WaitAll({GenerationThread}, 500)
                    t += 0.5
                    If GenerationThread.IsCompleted Then
                        Try
                            polylines = GenerationThread.Result
                        Catch
                            polylines = Nothing

                        End Try
                    End If
                End If
            Loop Until GenerationThread.IsCompleted

        Catch
            polylines = Nothing
        Finally
            progressWindowWithCancel.Invoke(Sub() progressWindowWithCancel.Hide())
        End Try


        Return polylines
    End Function

    ''' <summary>
    ''' Order matters: generation starts first, then the waiter, and only then does the calling
    ''' thread block in ShowDialog, which keeps pumping messages so progress updates and the cancel
    ''' click are handled. threadWaiter.Result is read only after the dialog returns.
    ''' </summary>
    Private Shared Function GenerateCircuitsWithProgressWindow(circuitEntry As CircuitEntry, autorotate As Integer) As PolylineCollection
        Dim cancellationTokenSource As New CancellationTokenSource()
        Dim cancellationToken As CancellationToken = cancellationTokenSource.Token

        ' The token is also passed to Task.Run, so a cancel before the task starts produces a
        ' cancelled task, whose Result then throws inside the waiter.
        Dim generationThread = Task.Run(Function() GenerateCircuitsThreadedCancelable(circuitEntry, autorotate, cancellationToken), cancellationToken)
        Dim threadWaiter As Task(Of PolylineCollection) = Task.Run(Function() WaitForCircuitGenerationThread(generationThread, cancellationTokenSource))

        ' GenerateCircuits may already have shown this window modelessly, and WinForms refuses
        ' ShowDialog on a visible form, so it is hidden first.
        progressWindowWithCancel.Visible = False
        progressWindowWithCancel.ShowDialog()
        progressWindowWithCancel.Visible = True
        progressWindowWithCancel.Refresh()

        Return threadWaiter.Result

    End Function

    ''' <summary>
    ''' Tries the current pattern once. If that yields nothing and autoRotate is non-zero, it
    ''' rotates the layout clockwise (positive) or counter-clockwise (negative) and retries until
    ''' polylines appear or numRotated exceeds 4. For example, with autoRotate -1 and no success at
    ''' all, it makes five CCW rotations and returns an empty collection. The rotations stay in
    ''' circuitEntry.LayoutSettings.
    ''' </summary>
    Private Shared Function GenerateCircuitsCore(circuitEntry As CircuitEntry,
                                                    autoRotate As Integer) As PolylineCollection

        ' Uses m_CurrentPattern, so GenerateCircuits must set it before the generation task
        ' starts.
        Dim polylines = m_CurrentPattern.GenerateCircuitPolylines(circuitEntry, circuitEntry.LayoutSettings)

        If polylines.Count = 0 AndAlso autoRotate <> 0 Then
            Dim numRotated As Integer
            Do
                If autoRotate > 0 Then
                    circuitEntry.LayoutSettings.RotateCW()
                Else
                    circuitEntry.LayoutSettings.RotateCCW()
                End If

                polylines = m_CurrentPattern.GenerateCircuitPolylines(circuitEntry, circuitEntry.LayoutSettings)
                numRotated += 1
            Loop Until polylines.Count > 0 Or numRotated > 4

        End If

        If polylines.Count > 0 Then
            TrimLeadersToRoomBoundary(circuitEntry, polylines)
        End If

        Return polylines

    End Function

    Private Shared Sub TrimLeadersToRoomBoundary(CircuitEntry As CircuitEntry, Leaders As PolylineCollection)


    End Sub

    Public Shared Sub GenerateCircuits(oldLeaders As CircuitsCollection, roomEntry As CircuitEntry, autoRotate As Integer)

        ' Reentrance guard. The Finally resets the flag on every exit, including the early return
        ' for a missing room.
        If m_IsGeneratingCircuits Then
            Return
        End If
        Dim poly As PolylineCollection = Nothing
        Try
            m_IsGeneratingCircuits = True

            ' Segments are invalidated before the entry's circuits are cleared and rebuilt.
            roomEntry.Floorplan.Document.RadiantHeatingSystem.InvalidateCircuitSegments()


            Dim room = roomEntry.Room
            If room Is Nothing Then
                m_IsGeneratingCircuits = False
                Return
            End If

            progressWindowWithCancel = New UI.ProgressWindowWithCancel(0)

            ' Shown modelessly only when a main form exists; otherwise the window stays hidden
            ' until ShowDialog.
            If App.AW.MainForm IsNot Nothing Then
                progressWindowWithCancel.Show(App.AW.MainForm)
            End If

            progressWindowWithCancel.UpdateProgress(0, "Generating Circuits")

            ' The entry is opened for write before its circuits are cleared.
            roomEntry.OpenForWrite()
            roomEntry.ClearMyCircuits()


            Dim loopPoly = LoopLayout.CircuitLayout.GetLoopPolygon(room, roomEntry)
            LoopCADAddOnBase.Instance().PreprocessCircuitLayout(room, roomEntry, loopPoly)

            ' In-joist tubing looks the pattern ID up in InJoistPatterns and falls back to a new
            ' JoistPattern. Embedded tubing uses SafeGetItem on EmbeddedPatterns. Assigning the
            ' WithEvents field also moves the Progress handler onto the new pattern.
            If roomEntry.Room.RadiantPanelSettings.IsTubingInJoists Then
                Dim jpat As New LoopLayout.JoistPattern
                If LoopPatternCollection.InJoistPatterns.Contains(roomEntry.LayoutSettings.LayoutPatternID) Then
                    m_CurrentPattern = LoopPatternCollection.InJoistPatterns(roomEntry.LayoutSettings.LayoutPatternID)
                Else
                    m_CurrentPattern = jpat

                End If
            Else
                m_CurrentPattern = LoopPatternCollection.EmbeddedPatterns.SafeGetItem(roomEntry.LayoutSettings.LayoutPatternID)

            End If

            If roomEntry.LayoutSettings.AutoCalculateNumCircuits Then
                roomEntry.EstimatedDistanceToManifold()
                ' When auto-calculated, the circuit count comes from the selected pattern's
                ' estimate, so this must follow pattern selection.
                roomEntry.LayoutSettings.NumCircuits = m_CurrentPattern.EstimateNumCircuits(roomEntry, roomEntry.LayoutSettings)

            End If

            'Add in the ability to create area for the portion of the slab that is not included.
            Dim splitCheck = SplitAreaRequiredDialog.SplitAreaCheck(roomEntry)


            ' A failed split check counts as a cancel. Generation is then skipped and poly stays
            ' Nothing, so no circuits are added, but old leaders and manifolds are still processed
            ' below.
            progressWindowWithCancel.Cancel = progressWindowWithCancel.Cancel Or Not splitCheck

            If Not progressWindowWithCancel.Cancel Then

                poly = GenerateCircuitsWithProgressWindow(roomEntry, autoRotate)
            End If

            If poly IsNot Nothing Then

                If poly.Count > 0 Then

                    ' For the "Perimeter Heating" pattern, NumCircuits is corrected to the number
                    ' of polylines actually produced.
                    If poly.Count <> roomEntry.NumCircuits And roomEntry.LayoutSettings.LayoutPatternID = "Perimeter Heating" Then

                        roomEntry.LayoutSettings.NumCircuits = poly.Count
                    End If
                    ' Clockwise builds the loop vector from the first polyline's start to the last
                    ' polyline's end; otherwise it runs the other way. When the entry already has
                    ' a vector, the new one is given that vector's length from the endpoint passed
                    ' to SetLengthFromEndPoint, and it is reversed if its angle to the old vector
                    ' exceeds 0.1, so the old direction is kept.
                    Dim loopVector As Vector
                    If roomEntry.LayoutSettings.AngularDirection = CircuitAngularDirection.Clockwise Then
                        loopVector = New Vector(poly.Item(0).StartPoint.Clone, poly.Item(poly.Count - 1).EndPoint.Clone)
                        If roomEntry.Vector IsNot Nothing Then loopVector.SetLengthFromEndPoint(loopVector.Point1, roomEntry.Vector.Length)
                    Else
                        loopVector = New Vector(poly.Item(poly.Count - 1).EndPoint.Clone, poly.Item(0).StartPoint.Clone)
                        If roomEntry.Vector IsNot Nothing Then loopVector.SetLengthFromEndPoint(loopVector.Point2, roomEntry.Vector.Length)
                    End If

                    If roomEntry.Vector IsNot Nothing Then

                        If loopVector.AngleBetween3D(roomEntry.Vector) > 0.1 Then
                            loopVector = loopVector.ReverseVector()
                        End If

                    End If

                    ' Assigned only when it differs, leaving an equal existing vector object in
                    ' place.
                    If Not loopVector.Equals_Renamed(roomEntry.Vector) Then
                        roomEntry.Vector = loopVector
                    End If

                End If

                ' The counter is incremented before use and the index is (counter - 1) Mod length.
                ' With ColorIndex 7 and 6 colours, the first circuit gets index 1, the next 2, and
                ' so on, wrapping back to 0.
                Dim circuitColorCounter = roomEntry.ColorIndex
                For Each polyline In poly
                    Dim circuit As New DrawingEntities.Circuit
                    circuit.Polyline = polyline

                    circuitColorCounter = circuitColorCounter + 1
                    circuit.Color = RenderingSettings.CircuitColors(((circuitColorCounter - 1) Mod RenderingSettings.CircuitColors.Length))

                    ' For in-joist rooms, the display spacing is joist spacing divided by 3 for
                    ' the three-line joist pattern, or by 2 otherwise. The joist spacing comes
                    ' from the joist area at the entry vector's midpoint, else the floorplan
                    ' default; for example, 16 with the three-line pattern shows 16/3 ≈ 5.33.
                    ' Non-Room entries, and any exception such as a missing vector, fall back to
                    ' the layout spacing.
                    If roomEntry.Room.RadiantPanelSettings.IsTubingInJoists Then
                        Try
                            Dim JistDirFactor As Double
                            If TypeOf roomEntry.Room Is Room Then
                                If m_CurrentPattern.ID = JoistPattern3Lines.PatternID Then
                                    JistDirFactor = 3
                                Else
                                    JistDirFactor = 2
                                End If

                                Dim r = CType(roomEntry.Room, Room)
                                Dim joistArea = roomEntry.Floorplan.JoistAreas.FindJoistAreaAtPoint(roomEntry.Vector.GetMidPoint())
                                If joistArea IsNot Nothing Then
                                    circuit.DisplayDesignSpacing1 = joistArea.JoistSettings.Spacing / JistDirFactor
                                Else

                                    circuit.DisplayDesignSpacing1 = roomEntry.Floorplan.Settings.JoistSettings.Spacing / JistDirFactor
                                End If
                            Else
                                circuit.DisplayDesignSpacing1 = roomEntry.LayoutSettings.Spacing

                            End If
                        Catch
                            circuit.DisplayDesignSpacing1 = roomEntry.LayoutSettings.Spacing

                        End Try
                    Else
                        circuit.DisplayDesignSpacing1 = roomEntry.LayoutSettings.Spacing
                        ' A second spacing is shown only when an outer band is enabled.
                        If roomEntry.LayoutSettings.IsOuterBandSpacingEnabled Then
                            circuit.DisplayDesignSpacing2 = roomEntry.LayoutSettings.OuterBandSpacing
                        End If
                    End If

                    circuit.GeneratedByID = roomEntry.ID
                    roomEntry.Floorplan.Entities.Add(circuit)

                    ' The tube type is set after the circuit is added to the floorplan entities;
                    ' an empty string means neither panel default applied.
                    circuit.TubeTypeID = GetCircuitTubeTypeID(roomEntry)

                Next 'polyline
            End If

            ' Runs whether or not new circuits were produced, so old leaders are always reattached
            ' or removed.
            ConnectOldLeaders(roomEntry, oldLeaders)

            roomEntry.Floorplan.Manifolds.CreateCircuits()


            ' After manifold circuits are rebuilt, any generated circuit still not connected to a
            ' manifold is tied to the entry's virtual manifold, if that manifold still exists, and
            ' gets a leader length measured to it.
            If roomEntry.VirtualManifoldID.HasValue Then
                If roomEntry.Document.RadiantHeatingSystem.Manifolds.Contains(roomEntry.VirtualManifoldID.Value) Then
                    Dim manifold = roomEntry.Document.RadiantHeatingSystem.Manifolds(roomEntry.VirtualManifoldID.Value)
                    Dim circuits = roomEntry.GeneratedCircuits()
                    For Each circuit In circuits
                        If Not circuit.IsManifoldConnected Then
                            circuit.SetVirtualManifold(manifold)
                            circuit.LeaderLength = roomEntry.GetLeaderLength(manifold)
                        End If
                    Next
                End If
            End If


            '--- OL#1121
            m_CurrentPattern = Nothing

        Catch ex As Exception
            ' The caller's transaction is cancelled, which brings back the circuits cleared above,
            ' and the error goes on to the caller.
            App.AW.CancelTransaction()
            Throw
        Finally
            ' Runs on success, exception and early return alike, so the flag is released and the
            ' window closed.
            m_IsGeneratingCircuits = False
            If progressWindowWithCancel IsNot Nothing Then
                progressWindowWithCancel.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns a tube type only when the room found at the entry's safe point has a structure type
    ''' different from its floorplan's. In that case it uses the above-grade panel default for
    ''' full-coverage above-grade rooms, or the below-grade default for in-grade slab and
    ''' below-grade rooms. Every other case, and any exception, returns an empty string.
    ''' </summary>
    Private Shared Function GetCircuitTubeTypeID(oEntry As CircuitEntry) As String
        Try
            Dim baseFloorplan As FloorplanDrawing = oEntry.Floorplan
            If baseFloorplan Is Nothing Then
                Return String.Empty
            End If

            Dim startRoom As Room = baseFloorplan.Rooms().FindRoomAtPoint(oEntry.SafePointInRoom)
            If startRoom Is Nothing Then
                Return String.Empty
            End If

            If startRoom.StructureType = startRoom.Floorplan.StructureType Then
                Return String.Empty
            End If
            Select Case startRoom.StructureType
                Case Heatloss.FloorplanStructureType.AboveGradeFullCoverage
                    Return oEntry.Document.RadiantDesignDefaults.DefaultPanelAboveGrade.TubeTypeID

                Case Heatloss.FloorplanStructureType.InGradeHeatedSlab,
                     Heatloss.FloorplanStructureType.BelowGradeHeating
                    Return oEntry.Document.RadiantDesignDefaults.DefaultPanelBelowGrade.TubeTypeID
                Case Else
                    Return String.Empty
            End Select
        Catch
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Leaders count as stacked in the manifold only if, after duplicate points are removed, every
    ''' one is a single segment with a manifold at either end; the first leader that fails ends the
    ''' scan. An empty collection leaves the flag False and the later Count check skips all work.
    ''' </summary>
    Public Shared Sub ConnectOldLeaders(newEntry As CircuitEntry, oldLeaders As CircuitsCollection)
        Dim mm = newEntry.Floorplan.Manifolds
        Dim stackUpInManifold As Boolean
        For Each leader In oldLeaders
            leader.Polyline.RemoveSequentialDuplicatePoints()
            If leader.Polyline.SequentialVectorization.Count = 1 Then
                If mm.ManifoldAtPoint(leader.Polyline.StartPoint) IsNot Nothing Or mm.ManifoldAtPoint(leader.Polyline.EndPoint) IsNot Nothing Then
                    stackUpInManifold = True
                Else
                    stackUpInManifold = False
                    Exit For
                End If
            Else
                stackUpInManifold = False
                Exit For
            End If
        Next

        'Old formerly large circle function.
        If stackUpInManifold Then
            Dim latchManifold As Manifold
            latchManifold = mm.ClosestManifold(newEntry.Vector.GetMidPoint)

            For Each leader In oldLeaders
                leader.Delete()
            Next

            If latchManifold IsNot Nothing Then
                For Each entryPoint In newEntry.GetEntryPoints()
                    Dim c = New Circuit
                    c.Polyline = New Polyline
                    c.Polyline.AddPoint(entryPoint)
                    c.Polyline.AddPoint(latchManifold.Point)
                    newEntry.Floorplan.Entities.Add(c)
                Next
            End If
            Exit Sub
        End If

        'If New leader ends at least one new leader from old room, leave 
        'Start New lerader at first in points for first new leader. 

        If oldLeaders.Count > 0 Then

            ' With more entry points than leaders, work happens only when the first leader ends at
            ' a manifold. That leader is moved to entry point 0, and each further entry point i
            ' gets a copy offset left by spacing × i, starting at point i and ending at the
            ' manifold. For example, 3 entry points and 2 leaders keep leader 0, delete leader 1,
            ' and add two offset copies.
            If newEntry.GetEntryPoints().Count > oldLeaders.Count Then
                'Find entry at first entry point

                Dim manifold As Manifold
                manifold = mm.ManifoldAtPoint(oldLeaders(0).Polyline.EndPoint)

                If manifold IsNot Nothing Then

                    Dim leader = oldLeaders(0)
                    ' A perpendicular first segment is shifted as a whole by moving its first two
                    ' points together, which keeps its direction; otherwise only the start point
                    ' is moved.
                    If leader.Polyline.StartVector.IsPerpendicularTo(newEntry.Vector) Then

                        Dim translateVector As New Vector(leader.Polyline.StartPoint.Clone, newEntry.GetEntryPoints()(0))
                        leader.Polyline.StartPoint.Translate(translateVector)
                        leader.Polyline.Points(1).Translate(translateVector)
                        leader.Regen()
                    Else
                        leader.Polyline.StartPoint.SetEqualTo(newEntry.GetEntryPoints()(0))
                    End If

                    ' EntrySpacing is converted to world units because MiterPolylinePoints offsets
                    ' in drawing geometry.
                    Dim spacing = newEntry.Floorplan.ConvertToWorld(newEntry.EntrySpacing)

                    For i As Integer = 1 To newEntry.GetEntryPoints().Count - 1
                        Dim detatchedPoly As New Polyline(leader.Polyline.MiterPolylinePoints(spacing * i,
                                                                                              Vector.avVectorSide.Left))
                        Dim leaderCircuit As New Circuit
                        detatchedPoly.StartPoint.SetEqualTo(newEntry.GetEntryPoints()(i))
                        leaderCircuit.Polyline = detatchedPoly
                        newEntry.Floorplan.Entities.Add(leaderCircuit)
                        If oldLeaders.Count > i Then
                            oldLeaders(i).Delete()
                        End If
                        If manifold IsNot Nothing Then
                            leaderCircuit.Polyline.EndPoint.SetEqualTo(manifold.Point)

                        End If
                    Next
                End If
            ElseIf oldLeaders.Count > newEntry.GetEntryPoints().Count Then
                Dim i As Integer
                ' Removes surplus leaders from the front. With 5 leaders and 3 entry points, the
                ' loop runs for i = 0 to 1, deleting the first two, and the remaining three map to
                ' entry points 0, 1 and 2.
                For i = 0 To oldLeaders.Count - newEntry.GetEntryPoints().Count - 1
                    oldLeaders(0).Delete()
                    oldLeaders.RemoveAt(0)
                Next
                i = 0
                For Each leader In oldLeaders
                    If leader.Polyline.StartVector.IsPerpendicularTo(newEntry.Vector) Then
                        Dim translateVector As New Vector(leader.Polyline.StartPoint.Clone, newEntry.GetEntryPoints()(i))
                        leader.Polyline.StartPoint.Translate(translateVector)
                        leader.Polyline.Points(1).Translate(translateVector)
                        leader.Regen()
                    Else
                        leader.Polyline.StartPoint.SetEqualTo(newEntry.GetEntryPoints()(i))
                    End If
                    i += 1
                Next
            ElseIf oldLeaders.Count = newEntry.GetEntryPoints().Count Then
                Dim i As Integer
                ' Equal counts pair leader i with entry point i; i starts at 0 by default.
                For Each leader In oldLeaders
                    If leader.Polyline.StartVector.IsPerpendicularTo(newEntry.Vector) Then
                        Dim translateVector As New Vector(leader.Polyline.StartPoint.Clone, newEntry.GetEntryPoints()(i))
                        leader.Polyline.StartPoint.Translate(translateVector)
                        leader.Polyline.Points(1).Translate(translateVector)
                        leader.Regen()
                    Else
                        leader.Polyline.StartPoint.SetEqualTo(newEntry.GetEntryPoints()(i))
                    End If
                    i = i + 1
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles Progress for whichever pattern is currently in m_CurrentPattern, since WithEvents
    ''' rewires the handler on assignment; it is raised while generation runs.
    ''' </summary>
    Private Shared Sub CurrentPattern_Progress(sender As Object,
                               e As LoopGenerationProgressEventArgs) Handles m_CurrentPattern.Progress
        progressWindowWithCancel.UpdateProgress(e.Progress, "Generating Circuits")
    End Sub


    Private Shared m_IsGeneratingCircuits As Boolean
    Private Shared WithEvents m_CurrentPattern As CircuitLayoutBase


    ''' <summary>
    ''' Builds a multi-line label joined by CRLF: the pattern name or "None", then either inner
    ''' spacing plus outer spacing with band width, or a single spacing, each formatted with its
    ''' unit template. Any exception gives the fallback text.
    ''' </summary>
    Public Shared Function GetPatternDescription(layoutSettings As CircuitLayoutSettings) As String
        Try
            Dim descriptionString As String
            If LoopPatternCollection.AllPatterns.Contains(layoutSettings.LayoutPatternID) Then
                descriptionString = "Pattern: " + LoopPatternCollection.AllPatterns(layoutSettings.LayoutPatternID).Name
            Else
                descriptionString = "Pattern: None"
            End If

            If layoutSettings.IsOuterBandSpacingEnabled Then

                descriptionString += vbCrLf + "Inner: " + LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueUnitsText(layoutSettings.Spacing)
                descriptionString += vbCrLf + "Outer: " + LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueUnitsText(layoutSettings.OuterBandSpacing) +
                    " for " + LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(layoutSettings.OuterBandWidth)
            Else
                descriptionString += vbCrLf + "Spacing: " + LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueUnitsText(layoutSettings.Spacing)
            End If

            Return descriptionString

        Catch
            Return "Description not available."
        End Try

    End Function


End Class
