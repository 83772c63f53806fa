' Edits where a room's circuit entry sits and regenerates the tubing circuits it feeds. During a
' drag, GetTranslateSnap and Translate change only a working vector (EntryVector) and leave the
' entity's own vector alone. GetDragEntities restarts a one-second timer each time that working
' vector moves. Once the vector has stayed still long enough, Pulse runs GetCircuitList on a
' background thread, and the preview it builds (m_CurrentView) is drawn by Render. Apply then
' commits the working vector in one transaction: it either adds a new entry to the current
' floorplan or moves an existing one, and it regenerates or shifts the circuits attached to it.
' Arrow keys rotate the layout or change its spacing, and the popup menu reaches the related
' commands.
Imports Belderio.CAD
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Geometry
Imports Belderio.HeatLoss
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.CAD.Services
Imports Belderio.UI
Imports DevComponents.DotNetBar

Public Class RoomEntryEditor
    Inherits EntityEditor

    ''' <summary>
    ''' The entity being edited. Its Vector is overwritten from EntryVector only inside Apply, so
    ''' drags and previews leave it untouched until then.
    ''' </summary>
    Private RoomEntry As CircuitEntry
    ''' <summary>
    ''' Working position of the entry. Dragging, snapping and the preview all read or replace this
    ''' value, and Apply copies it back to the entity.
    ''' </summary>
    Private EntryVector As Vector
    Private ProgressWindow As ProgressWindow
    ''' <summary>
    ''' Declared WithEvents so that Progress events from a pattern held here reach
    ''' CircuitPattern_Progress.
    ''' </summary>
    Private WithEvents m_CurrentPattern As CircuitLayoutBase

    ''' <summary>
    ''' When True, Delete does nothing, GetDragEntities returns an empty collection and Render draws
    ''' nothing.
    ''' </summary>
    Private m_StartDragLoop As Boolean

    Private WithEvents m_ConnectToManifold As ButtonItem
    ''' <summary>
    ''' Time the working vector last moved. It is Nothing when no preview is pending. m_PulseDone
    ''' keeps Pulse from generating twice for the same pause.
    ''' </summary>
    Private m_PulseTimerStart As Nullable(Of Date)
    Private m_PulseDone As Boolean

    ''' <summary>
    ''' Snapshot of EntryVector from the last timer restart or preview generation. GetDragEntities
    ''' compares against it to detect movement.
    ''' </summary>
    Private VectorBeforeDrag As Vector

    ''' <summary>
    ''' Preview entities written by the background thread and drawn by Render. It is cleared before
    ''' each regeneration so an old preview does not linger.
    ''' </summary>
    Private m_CurrentView As EntityList2D
    ''' <summary>
    ''' Layout settings used only by the editor. They are created on the first preview and reused
    ''' afterwards, so arrow-key rotations during a drag build up. Apply copies their RotationCount
    ''' to the entity.
    ''' </summary>
    Private m_CircuitLayoutSettings As CircuitLayoutSettings

    ''' <summary>
    ''' Small distance used to shrink room polygons for snapping and to nudge the entry in the
    ''' no-change branch of Apply.
    ''' </summary>
    Const Grid As Double = 0.1

    ''' <summary>
    ''' The working vector starts from the entry's current vector. Translate and GetTranslateSnap
    ''' later replace it with clones.
    ''' </summary>
    Public Sub New(RoomEntry As CircuitEntry)
        Me.RoomEntry = RoomEntry
        EntryVector = Me.RoomEntry.Vector
    End Sub

    Public Overrides ReadOnly Property StatusBarText As String
        Get
            Return "Use the right and left arrow keys to rotate circuits."
        End Get
    End Property

    ''' <summary>
    ''' Rearms the one-second preview delay and records the current working vector. Later
    ''' GetDragEntities calls restart the delay only if the vector changes again.
    ''' </summary>
    Private Sub StartPulse()
        m_PulseDone = False
        m_PulseTimerStart = Now()
        VectorBeforeDrag = EntryVector.Clone
    End Sub

    ''' <summary>
    ''' Live preview runs only while dragging or while the entry is not yet in a floorplan. It fires
    ''' once more than 1000 ms have passed since the last StartPulse. For example, a drag that stops
    ''' moving at 0.4 s produces a preview shortly after 1.4 s.
    ''' </summary>
    Public Overrides Sub Pulse()
        MyBase.Pulse()
        If Me.IsDragging Or RoomEntry.Floorplan Is Nothing Then
            If m_PulseTimerStart.HasValue And Not m_PulseDone Then
                If (Now() - m_PulseTimerStart.Value).TotalMilliseconds > 1000% Then
                    m_PulseTimerStart = Nothing
                    m_PulseDone = True
                    VectorBeforeDrag = EntryVector.Clone
                    ' Entries with 10 or more circuits get no live preview, although the timer is
                    ' still consumed.
                    If Me.RoomEntry.NumCircuits < 10 Then
                        m_CurrentView = Nothing
                        AttemptToGenerateCircuits()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Preview generation runs on a background thread so the UI stays responsive. A failure to
    ''' start the thread is ignored, and no preview appears.
    ''' </summary>
    Private Sub AttemptToGenerateCircuits()
        Dim thread As New System.Threading.Thread(AddressOf GetCircuitList)
        thread.Priority = Threading.ThreadPriority.Normal
        thread.IsBackground = True
        Try
            thread.Start()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Works entirely on a clone of the entry, so the edited entity is never changed. The new
    ''' entity list is published with a single assignment at the end and the view is refreshed
    ''' through InvokeRefreshView. Any exception ends the method quietly, which leaves m_CurrentView
    ''' as Pulse left it.
    ''' </summary>
    Private Sub GetCircuitList()
        Try
            Dim CurrentView As New EntityList2D

            CurrentView.Clear()

            Dim TempRoomEntry As New CircuitEntry
            TempRoomEntry = RoomEntry.Clone

            ' The clone is placed at the working position so that its room and polygons reflect
            ' where the user has dragged it.
            TempRoomEntry.Vector = Me.EntryVector

            ' Finds the room under the dragged position. With no room there, no preview is
            ' produced.
            TempRoomEntry.UpdatePolygons(App.AW.CurrentDocument.CurrentFloorplan)
            If TempRoomEntry.Room Is Nothing Then Return

            Dim LayoutSettings As CircuitLayoutSettings
            ' On the first call the settings come from a clone of the entry's settings, or from
            ' new defaults if it has none. Later calls reuse the same object, so rotations made
            ' with the arrow keys are kept.
            If Me.m_CircuitLayoutSettings Is Nothing Then
                If TempRoomEntry.LayoutSettings Is Nothing Then
                    LayoutSettings = New CircuitLayoutSettings
                    Me.m_CircuitLayoutSettings = LayoutSettings
                Else
                    LayoutSettings = TempRoomEntry.LayoutSettings.Clone
                    Me.m_CircuitLayoutSettings = LayoutSettings
                End If
            Else
                LayoutSettings = Me.m_CircuitLayoutSettings
            End If

            Dim RoomObject As ICircuitLayoutArea
            RoomObject = TempRoomEntry.Room

            Dim Polygon As GeneralPolygon
            If RoomObject IsNot Nothing Then
                If TempRoomEntry Is Nothing Then Return
                Polygon = CircuitLayout.GetLoopPolygon(RoomObject, TempRoomEntry)
                'layout pattern and draw circuits
                Try
                    ' Collinear and duplicate points are stripped before smoothing. Radius is 12
                    ' when SmoothPolygon is set and Angle is π/16 (11.25°) when StraightenPolygon
                    ' is set; an option that is off passes zero. For example, straightening alone
                    ' passes Radius 0 and Angle ≈ 0.196.
                    Polygon.OuterPolygon.RemoveCollinearPoints()
                    Polygon.OuterPolygon.RemoveDuplicatePoints()
                    If LayoutSettings.SmoothPolygon Or LayoutSettings.StraightenPolygon Then
                        Dim Radius As Double = 0
                        Dim Angle As Double = 0
                        If LayoutSettings.SmoothPolygon Then Radius = 12
                        If LayoutSettings.StraightenPolygon Then Angle = Math.PI / 16
                        Polygon = CircuitLayout.SmoothPolygon(Polygon, Radius, Angle, TempRoomEntry.Vector.GetMidPoint)
                    End If
                Catch e As Exception
                    Polygon = CircuitLayout.GetLoopPolygon(RoomObject, TempRoomEntry)
                    Polygon.OuterPolygon.RemoveCollinearPoints()
                    Polygon.OuterPolygon.RemoveDuplicatePoints()
                End Try

                ' The loop area is drawn first, outlined in dark orange at width 2 and filled
                ' white, so the circuits added below are drawn on top of it.
                CurrentView.Add(New CADPenStyle(Color.DarkOrange, 2))
                CurrentView.Add(New CADBrushStyle(Color.White))
                CurrentView.Add(New CADFilledPolygon(Polygon.OuterPolygon.Points.ToPointF))

                If TempRoomEntry IsNot Nothing Then

                    Dim Pattern As CircuitLayoutBase = GetPattern(TempRoomEntry, LayoutSettings)

                    ' With automatic counting on, the estimate overwrites NumCircuits on the
                    ' shared preview settings before circuits are generated.
                    If LayoutSettings.AutoCalculateNumCircuits Then LayoutSettings.NumCircuits = Pattern.EstimateNumCircuits(TempRoomEntry, LayoutSettings)
                    Pattern.EstimateCircuitLength(TempRoomEntry, LayoutSettings)

                    Dim Circuits As PolylineCollection = Pattern.GenerateCircuitPolylines(TempRoomEntry, LayoutSettings)

                    ' The color counter starts at the entry's ColorIndex and is incremented before
                    ' each circuit, so the nth circuit takes CircuitColors((ColorIndex + n − 1)
                    ' Mod Length). With ColorIndex 3 and 8 colors, circuits use indexes 3, 4, …,
                    ' 7, then 0.
                    Dim CircuitIndex As Integer = TempRoomEntry.ColorIndex

                    If Circuits IsNot Nothing Then
                        Dim ColorA As Color
                        For Each Circuit As Polyline In Circuits

                            CircuitIndex += 1
                            If ColorA = Color.Red Then
                                ColorA = Color.Blue
                            Else
                                ColorA = Color.Red
                            End If
                            ColorA = RenderingSettings.CircuitColors((CircuitIndex - 1) Mod RenderingSettings.CircuitColors.Length)

                            ' Filleting runs before FilletVectors and FilletArcs are read. Those
                            ' are drawn as dashed straight segments and arcs in the circuit's
                            ' color.
                            Circuit.Fillet()

                            CurrentView.Add(New CADPenStyle(ColorA, 1, Drawing2D.DashStyle.Dash))


                            Dim Edge As Vector
                            For Each Edge In Circuit.FilletVectors
                                CurrentView.Add(New CADLine(Edge.X1, Edge.Y1,
                                                Edge.X2, Edge.Y2))
                            Next
                            Dim Arc As Arc
                            For Each Arc In Circuit.FilletArcs
                                ' Arc angles are stored in degrees, and CADArc is given radians
                                ' here.
                                CurrentView.Add(New CADArc(Arc.Center.ToPointF, Arc.Radius, Arc.startangle / 180 * Math.PI, Arc.SweepAngleDegrees / 180 * Math.PI))
                            Next


                        Next
                    End If
                End If
            End If

            ' Publishing the finished list in one assignment means Render sees either the old
            ' preview or the complete new one.
            Me.m_CurrentView = CurrentView
            App.AW.InvokeRefreshView()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The pattern collection depends on whether the room's tubing is in joists. The settings'
    ''' LayoutPatternID is then looked up within that collection.
    ''' </summary>
    Private Function GetPattern(ByVal entry As CircuitEntry, ByVal settings As CircuitLayoutSettings) As CircuitLayoutBase
        Dim Patterns As LoopPatternCollection
        If entry.Room.RadiantPanelSettings.IsTubingInJoists Then
            Patterns = LoopPatternCollection.InJoistPatterns
        Else
            Patterns = LoopPatternCollection.EmbeddedPatterns
        End If
        Dim Pattern = Patterns.SafeGetItem(settings.LayoutPatternID)

        If TypeOf Pattern Is JoistPattern Then
        End If
        Return Pattern
    End Function


    ''' <summary>
    ''' Only an OK result starts a transaction. Leaders are disconnected first so the regenerated
    ''' circuits can be given the returned circuits. The new settings are copied into the entry's
    ''' existing settings object through SaveState and RestoreState.
    ''' </summary>
    Protected Overrides Sub ShowPropertiesDialog()
        Dim Dialog As New CircuitLayoutSettingsDialog
        Dim DisconnectedCircuits As New CircuitsCollection
        If Dialog.ShowDialog(App.AW.MainForm, RoomEntry.LayoutSettings, RoomEntry.Room) = Windows.Forms.DialogResult.OK Then


            App.ApplicationWorkspace.BeginTransaction("Edit Room Entry")
            DisconnectedCircuits = RoomEntry.DisconnectLeaders
            RoomEntry.LayoutSettings.RestoreState(Dialog.NewSettings.SaveState)


            GenerateCircuits(DisconnectedCircuits, False)
            App.AW.CommitTransaction()

        End If

    End Sub

    ''' <summary>
    ''' Delegates regeneration to CircuitLayoutFunctions, handing over the circuits that were
    ''' disconnected from their leaders.
    ''' </summary>
    Private Sub GenerateCircuits(ByVal DisconnectedCircuits As CircuitsCollection, ByVal FixSpacing As Boolean)
        CircuitLayoutFunctions.GenerateCircuits(DisconnectedCircuits, RoomEntry, 1)
    End Sub

    Public Overrides Sub Apply()
        Dim FixSpacing As Boolean = False
        Dim RemovedManual As CircuitEntry = Nothing
        ' Looks for another entry in the room at the new midpoint. Yes replaces that entry, while
        ' No or Cancel leaves Apply before any transaction begins.
        Dim OldEntry As ICircuitLayoutArea = CircuitEntry.FindCircuitArea(App.AW.CurrentDocument.CurrentFloorplan, EntryVector.GetMidPoint)
        If OldEntry IsNot Nothing AndAlso OldEntry.CircuitEntry IsNot Nothing AndAlso OldEntry.CircuitEntry IsNot Me.RoomEntry Then
            Dim Result = MsgBox("The room already has a circuit entry.  Do you want to delete the existing entry and place a new one?",
                     MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, "Replace Circuit Entry?")
            If Result = MsgBoxResult.Yes Then
                If OldEntry.CircuitEntry IsNot Nothing Then
                    RemovedManual = OldEntry.CircuitEntry
                End If
            Else
                Exit Sub
            End If
        End If
        ' Every change below, including removing a replaced entry, belongs to the single "Edit
        ' Room Entry" transaction. The replaced entry has its leaders disconnected and its
        ' circuits cleared before it is deleted.
        App.ApplicationWorkspace.BeginTransaction("Edit Room Entry")
        If RemovedManual IsNot Nothing Then
            RemovedManual.DisconnectLeaders()
            RemovedManual.ClearMyCircuits()
            RemovedManual.Delete()
        End If
        Dim AreChanges As Boolean



        ' A new entry that is not yet in a floorplan is added to the current one and always
        ' treated as changed with spacing fixed. Slab-on-grade, below-grade and any unlisted
        ' structure type all use the below-grade default spacing.
        If RoomEntry.Floorplan Is Nothing Then
            FixSpacing = True
            AreChanges = True
            App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Entities.Add(RoomEntry)


            RoomEntry.ColorIndex = App.AW.CurrentDocument.RenderingSettings.GetNextCircuitColorIndex
            Select Case App.AW.CurrentDocument.CurrentFloorplan.StructureType
                Case FloorplanStructureType.AboveGrade
                    RoomEntry.LayoutSpacing = App.AW.CurrentDocument.RadiantDesignDefaults.DefaultPanelAboveGrade.DefaultSpacing
                Case FloorplanStructureType.SlabOnGrade
                    RoomEntry.LayoutSpacing = App.AW.CurrentDocument.RadiantDesignDefaults.DefaultPanelBelowGrade.DefaultSpacing
                Case FloorplanStructureType.BelowGrade
                    RoomEntry.LayoutSpacing = App.AW.CurrentDocument.RadiantDesignDefaults.DefaultPanelBelowGrade.DefaultSpacing
                Case FloorplanStructureType.SnowMelt
                    RoomEntry.LayoutSpacing = App.AW.CurrentDocument.RadiantDesignDefaults.DefaultSnowMeltPanel.DefaultSpacing
                Case Else
                    RoomEntry.LayoutSpacing = App.AW.CurrentDocument.RadiantDesignDefaults.DefaultPanelBelowGrade.DefaultSpacing
            End Select
            ' The vector is set before FindRoom so that the room is searched for at the placed
            ' position.
            RoomEntry.Vector = EntryVector.Clone

            ' When a room is found, its panel settings' default spacing replaces the
            ' structure-type default chosen above. If the room has no panel settings, the
            ' document's below-grade default is used instead.
            Dim Room As ICircuitLayoutArea = RoomEntry.FindRoom
            If Room IsNot Nothing Then
                If Me.m_CircuitLayoutSettings IsNot Nothing Then
                    Room.LayoutSettings.RotationCount = m_CircuitLayoutSettings.RotationCount
                End If
                'fix the spacing...
                If Room.RadiantPanelSettings IsNot Nothing Then
                    RoomEntry.LayoutSpacing = Room.RadiantPanelSettings.DefaultSpacing
                Else
                    RoomEntry.LayoutSpacing = DirectCast(Room, IDrawingEntity).Document.RadiantDesignDefaults.DefaultPanelBelowGrade.DefaultSpacing
                End If
                If RoomEntry.LayoutSpacing IsNot Nothing Then
                    ' If the attachment method rejects the spacing, the panel structure's default
                    ' is used. FixSpacing is always True in this branch.
                    Dim AttachMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(Room.RadiantPanelSettings.PanelStructure.AttachmentMethod)
                    If AttachMethod.IsSpacingValid(RoomEntry.LayoutSpacing) = False And FixSpacing = True Then
                        RoomEntry.LayoutSpacing = Room.RadiantPanelSettings.PanelStructure.DefaultSpacing

                    End If

                End If

                If RoomEntry.LayoutSettings IsNot Nothing Then
                    If Room.RadiantPanelSettings.IsTubingInJoists Then
                        ' Tubing in joists fixes the entry spacing at 2 inches.
                        RoomEntry.LayoutSettings.EntrySpacing = 2 * Units.UnitLength.Inches
                    End If
                End If

            End If

        Else 'if part of floorplan.


            ' For an entry already in a floorplan, circuits are regenerated when the angle differs
            ' by more than 0.001 rad (about 0.057°), when the midpoint moved farther than the
            ' vector's own length, or when no circuits have been generated yet. For example, with
            ' a vector of length 2, a 1.5 move keeps the existing circuits and shifts them below.
            If Me.m_CircuitLayoutSettings IsNot Nothing And RoomEntry.LayoutSettings IsNot Nothing Then
                RoomEntry.LayoutSettings.RotationCount = m_CircuitLayoutSettings.RotationCount
            End If

            If Math.Abs(RoomEntry.Vector.AngleRadians - EntryVector.AngleRadians) > 0.001 Then
                AreChanges = True
            End If
            If RoomEntry.Vector.GetMidPoint.DistancePointToPoint(EntryVector.GetMidPoint) > RoomEntry.Vector.Length Then
                AreChanges = True
            End If
            If RoomEntry.GeneratedCircuits.Count = 0 Then
                AreChanges = True
            End If
            RoomEntry.OpenForWrite()
        End If

        Dim DisconnectedCircuits As New CircuitsCollection

        ' With a main form the user is asked about existing leaders: Yes deletes them, and No
        ' disconnects them so regeneration can take them back. Without a main form, leaders are
        ' always disconnected without asking.
        If AreChanges Then
            If App.AW.MainForm IsNot Nothing Then
                If RoomEntry.HasLeaders Then

                    If MsgBox("Do you want to delete the existing leaders?", MsgBoxStyle.YesNo, "Delete Leaders?") = MsgBoxResult.Yes Then
                        RoomEntry.DeleteLeaders()
                    Else
                        DisconnectedCircuits = RoomEntry.DisconnectLeaders
                    End If
                Else
                    DisconnectedCircuits = RoomEntry.DisconnectLeaders
                End If
            Else
                DisconnectedCircuits = RoomEntry.DisconnectLeaders
            End If
            ' The vector is committed and the polygons recomputed so that Room reflects the new
            ' position. A CircuitArea then drops its cached panel settings before regeneration.
            RoomEntry.Vector = EntryVector.Clone
            RoomEntry.UpdatePolygons()
            If RoomEntry.Room IsNot Nothing AndAlso TypeOf RoomEntry.Room Is CircuitArea Then
                Dim Room As CircuitArea = RoomEntry.Room
                Room.ResetCachedPanelSettings()
            End If

            If FixSpacing Then
                GenerateCircuits(DisconnectedCircuits, True)
            Else
                GenerateCircuits(DisconnectedCircuits, False)
            End If

            ' Connection is offered only when the nearest manifold lies within 12 of the entry's
            ' midpoint.
            Dim Manifold As Manifold = RoomEntry.GetNearestManifold
            If Manifold IsNot Nothing AndAlso
                RoomEntry.GetNearestManifold.Point.DistancePointToPoint(RoomEntry.Vector.GetMidPoint) < 12 Then
                If MsgBox("Do you want the circuit(s) automatically connected to the nearest manifold?",
                                               MsgBoxStyle.YesNo, "Connect To Manifold?") = MsgBoxResult.Yes Then
                    RoomEntry.ConnectToManifold(Manifold)
                    Manifold.CreateCircuits()
                End If

            End If
        Else
            ' No regeneration here: the working vector is nudged by Grid at a right angle to its
            ' direction. CharVec is the shift from the entity's old midpoint to the new one, and
            ' that shift is applied to every circuit point touching an entry point.
            EntryVector.OffsetPolar(Grid, EntryVector.AngleRadians + Math.PI / 2)
            Dim CharVec As New Vector(RoomEntry.Vector.GetMidPoint, EntryVector.GetMidPoint)
            Dim FloorplanCircuits As CircuitsCollection = RoomEntry.Floorplan.Circuits.ShallowCopy

            For Each Pt In RoomEntry.GetEntryPoints
                For Each Circuit In FloorplanCircuits.FindCircuitsAtPoint(Pt)
                    If Circuit IsNot Nothing Then
                        Circuit.OpenForWrite()
                        ' Removing repeated points makes the neighbour of the start or end point a
                        ' distinct point, so the perpendicular test and the neighbour shift below
                        ' act on a real segment.
                        Circuit.Polyline.RemoveSequentialDuplicatePoints()

                        ' When a circuit starts at the entry point, the start point moves. The
                        ' second point moves too if the first segment is perpendicular to the
                        ' entry, which keeps that lead segment perpendicular instead of skewing
                        ' it. The end-point case mirrors this.
                        If Circuit.Polyline.StartPoint.IsEqualTo(Pt) Then
                            If Circuit.Polyline.StartVector.IsPerpendicularTo(RoomEntry.Vector) Then
                                Circuit.Polyline.Points(1).Translate(CharVec)
                            End If
                            Circuit.Polyline.StartPoint.Translate(CharVec)
                        ElseIf Circuit.Polyline.EndPoint.IsEqualTo(Pt) Then
                            If Circuit.Polyline.EndVector.IsPerpendicularTo(RoomEntry.Vector) Then
                                Circuit.Polyline.Points(Circuit.Polyline.Points.Count - 2).Translate(CharVec)
                            End If
                            Circuit.Polyline.EndPoint.Translate(CharVec)
                        Else

                            ' When the entry point is an inner vertex, that vertex moves, and each
                            ' neighbour whose segment to it is perpendicular to the entry moves
                            ' with it.
                            Dim PtC As PointG = Circuit.Polyline.Points.PointAtPoint(Pt)
                            If PtC IsNot Nothing Then
                                Dim PtA As PointG = Circuit.Polyline.Points.PreviousPoint(PtC)
                                Dim PtB As PointG = Circuit.Polyline.Points.nextPoint(PtC)
                                Dim VecA As New Vector(PtA, PtC)
                                Dim VecB As New Vector(PtB, PtC)


                                'translate each one
                                If VecA IsNot Nothing Then
                                    If VecA.IsPerpendicularTo(RoomEntry.Vector) Then PtA.Translate(CharVec)
                                End If

                                If VecB IsNot Nothing Then
                                    If VecB.IsPerpendicularTo(RoomEntry.Vector) Then PtB.Translate(CharVec)
                                End If

                                PtC.Translate(CharVec)
                            Else
                                ' When the entry point lies along a segment rather than on a
                                ' vertex, that whole segment is shifted.
                                Dim OldVector As Vector
                                OldVector = Circuit.Polyline.SequentialVectorization.VectorAtPoint(Pt)
                                If OldVector IsNot Nothing Then
                                    OldVector.Translate(CharVec)
                                End If
                            End If
                        End If
                        Circuit.Regen()
                    End If
                Next
            Next

            ' The entity's vector is updated only now, because GetEntryPoints above had to return
            ' the old entry points to find the attached circuits.
            RoomEntry.Vector = EntryVector.Clone
        End If


        ' A newly placed entry that landed in a room becomes the only selected object.
        If RoomEntry IsNot Nothing AndAlso FixSpacing AndAlso RoomEntry.Floorplan IsNot Nothing AndAlso RoomEntry.Room IsNot Nothing Then
            App.AW.CurrentDocument.SelectedObjects.Clear()
            App.AW.CurrentDocument.SelectedObjects.Add(RoomEntry)

        End If
        App.ApplicationWorkspace.CommitTransaction()


    End Sub

    Public Overrides Sub [Delete]()
        If Not m_StartDragLoop Then
            RoomEntry.Delete()
        End If
    End Sub

    ''' <summary>
    ''' Drawing the drag feedback also drives the preview delay. Each call where the working vector
    ''' differs from the snapshot, or where there is no snapshot yet, restarts the one-second timer.
    ''' </summary>
    Public Overrides Function GetDragEntities() As DragObjectsCollection
        Dim DragObjects As New DragObjectsCollection

        If m_StartDragLoop Then Return DragObjects


        Dim DragVector As Vector = EntryVector.Clone


        If VectorBeforeDrag IsNot Nothing Then
            If Not VectorBeforeDrag.Equals_Renamed(EntryVector) Then
                StartPulse()
            End If
        Else
            StartPulse()
        End If

        Dim Midpoint As PointG = EntryVector.GetMidPoint
        Dim CircuitDepth As Double = 12
        ' The drag vector is shown at length 12 whether or not a room is found; the room only adds
        ' its orange-red loop outline below.
        Dim Room = CircuitEntry.FindCircuitArea(App.AW.CurrentDocument.CurrentFloorplan, EntryVector.GetMidPoint)

        If Room IsNot Nothing Then
            Dim Pattern = LoopPatternCollection.AllPatterns.SafeGetItem(Room.LayoutSettings.LayoutPatternID)
            CircuitDepth = 12
            DragVector.SetLength(CircuitDepth)
        Else
            CircuitDepth = 12
            DragVector.SetLength(CircuitDepth)
        End If


        DragObjects.Add(New DragVector(DragVector, Color.Black, 1))
        DragObjects.AddVectors(DragVector.BoundingPolygon(2).EdgeVectors)

        'add the entry arrow
        Dim AngleVector As New Vector(Midpoint, Midpoint.OffsetPolar(14, (Me.EntryVector.AngleRadians - Math.PI / 2)))
        Dim TipPolygon As New Polygon(AngleVector.Point2.TipTrianglePoints(4, AngleVector.AngleRadians))
        DragObjects.AddVector(AngleVector)
        DragObjects.AddVectors(TipPolygon.EdgeVectors)

        If Room IsNot Nothing Then
            DragObjects.AddVectors(Room.LoopArea.OuterPolygon.EdgeVectors, 2, Color.OrangeRed)
        End If

        Return DragObjects
    End Function


    ''' <summary>
    ''' Returns Nothing, and GripPoints is empty, so the editor shows no grips to snap.
    ''' </summary>
    Public Overrides Function GetGripPointSnap(ByVal gripPoint As GripPoint, ByVal startPoint As PointG, ByVal newPoint As PointG) As Snap.SnapResult
        Return Nothing
    End Function


    Public Overrides Function GetTranslateSnap(ByVal deltaX As Double, ByVal deltaY As Double, ByVal deltaZ As Double, ByVal dragPoint As PointG) As Snap.SnapResult
        ' The working vector is rebuilt from the entity's vector plus the full delta on every
        ' call, so deltas are measured from the drag start and do not accumulate.
        EntryVector = RoomEntry.Vector.Clone
        EntryVector.Translate(deltaX, deltaY, deltaZ)
        Dim Bounds As New VectorCollection
        Dim RoomBoundries As CircuitLayoutAreaCollection = App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.CircuitLayoutAreas
        For Each Room In RoomBoundries
            ' Only layout areas larger than 16 square units (4 × 4) are snap targets. Their edges
            ' are pulled in by Grid, and an area whose shrink fails is skipped.
            If Room.Polygon.Area > 4 * 4 Then
                Try
                    Dim IRoom = Room.Polygon.ShrinkPolygon(Grid)
                    Bounds.Add(IRoom.EdgeVectors)
                Catch
                End Try
            End If
        Next

        For Each Room As RoomObject In App.AW.CurrentDocument.CurrentFloorplan.RoomObjects
            Dim RoomPol As Polygon = Room.OffsetPolygon.Clone
            ' Each room's offset polygon is made anticlockwise, so every room's edges go into
            ' Bounds with the same winding.
            If Not RoomPol.Orientation = Polygon.avLCPolygonOrientation.AntiClockwise Then
                RoomPol.ReverseOrientation()
            End If
            Bounds.Add(RoomPol.EdgeVectors)
        Next
        Dim SnapResult = Snap.SnapCalculator.SnapVectorOnToVectors(EntryVector, dragPoint, Bounds)

        Return SnapResult
    End Function

    Public Overrides ReadOnly Property GripPoints() As EditorThingCollection
        Get
            Dim EntityGrips As New EditorThingCollection
            Return EntityGrips

        End Get
    End Property


    ''' <summary>
    ''' True means a key press should change only the preview: the editor is dragging or the entry
    ''' is not yet placed.
    ''' </summary>
    Private Function AttemptToPerformMovesWhileDragging() As Boolean
        If Me.IsDragging Then Return True
        If RoomEntry.Floorplan Is Nothing Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Left and Right run the rotate command on a placed entry. During a preview they instead
    ''' rotate the editor's settings and regenerate, provided a preview has already created them. Up
    ''' and Down work only on placed entries. Return Nothing and falling through both yield False.
    ''' </summary>
    Public Overrides Function HandleKeyDown(ByVal KeyCode As Keys, ByVal Shift As Integer) As Boolean
        Select Case KeyCode
            Case Keys.Left
                If AttemptToPerformMovesWhileDragging() = False Then
                    Dim RotateCommand As New CircuitRotateCCWCommand(RoomEntry)
                    RotateCommand.Execute()

                Else
                    If Me.m_CircuitLayoutSettings IsNot Nothing Then
                        m_CircuitLayoutSettings.RotateCCW()
                        AttemptToGenerateCircuits()
                    End If
                End If

            Case Keys.Up
                If AttemptToPerformMovesWhileDragging() Then Return False
                If Not CanChangeSpacing() Then Return Nothing
                IncreaseSpacingOfRoomEntry()

            Case Keys.Right
                If AttemptToPerformMovesWhileDragging() = False Then
                    Dim RotateCommand As New CircuitRotateCWCommand(RoomEntry)
                    RotateCommand.Execute()


                Else
                    If Me.m_CircuitLayoutSettings IsNot Nothing Then
                        m_CircuitLayoutSettings.RotateCW()
                        AttemptToGenerateCircuits()
                    End If

                End If

            Case Keys.Down
                If AttemptToPerformMovesWhileDragging() Then Return False
                If Not CanChangeSpacing() Then Return Nothing
                DecreaseSpacingOfRoomEntry()

            Case Else
                Return MyBase.HandleKeyDown(KeyCode, Shift)

        End Select
    End Function
    ''' <summary>
    ''' Spacing keys need a room. Without one, a message is shown and the key is ignored.
    ''' </summary>
    Private Function CanChangeSpacing() As Boolean
        If RoomEntry.Room Is Nothing Then
            Dim Caption As String = "No Circuit or Room Selected!"
            Dim Text As String = "Please select an automatic circuit or room before attempting to alter the spacing."
            MsgBox(Text, MsgBoxStyle.OkOnly, Caption)

            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Adds one inch to the spacing inside a transaction, so 6 inches becomes 7. Leaders are then
    ''' disconnected, the circuits regenerated and the view refreshed. Rooms with tubing in joists
    ''' are left unchanged.
    ''' </summary>
    Private Sub IncreaseSpacingOfRoomEntry()
        'if there are any circuits in the room, add an inch of spacing, disconnect and regenerate
        Dim LayoutSettings As CircuitLayoutSettings = RoomEntry.LayoutSettings


        Dim AttachmentMethod As Radiant.AttachmentMethod =
            LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(RoomEntry.Room.RadiantPanelSettings.PanelStructure.AttachmentMethod)
        If RoomEntry.Room.RadiantPanelSettings.IsTubingInJoists = False Then
            Dim InputTemplate As Units.MeasureInputTemplate(Of Units.UnitLength) = AttachmentMethod.GetCurrentSpacingInputTemplate(RoomEntry.Document.DesignUnits.UnitSystem)
            Dim Spacing = RoomEntry.LayoutSettings.Spacing
            App.AW.BeginTransaction("Edit circuit spacing")
            RoomEntry.OpenForWrite()
            RoomEntry.LayoutSettings.Spacing = Spacing + 1 * Units.UnitLength.Inches

            Dim DisconnectedCircuits As CircuitsCollection = RoomEntry.DisconnectLeaders
            CircuitLayoutFunctions.GenerateCircuits(DisconnectedCircuits, RoomEntry, -1)

            App.AW.CommitTransaction()
            App.AW.CurrentView.RefreshView()
        End If

    End Sub

    ''' <summary>
    ''' Mirrors IncreaseSpacingOfRoomEntry, taking one inch off, so 6 inches becomes 5.
    ''' </summary>
    Private Sub DecreaseSpacingOfRoomEntry()
        'if there are any circuits in the room, subtract an inch of spacing, disconnect and regenerate
        Dim LayoutSettings As CircuitLayoutSettings = RoomEntry.LayoutSettings


        Dim AttachmentMethod As Radiant.AttachmentMethod =
            LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(RoomEntry.Room.RadiantPanelSettings.PanelStructure.AttachmentMethod)
        If RoomEntry.Room.RadiantPanelSettings.IsTubingInJoists = False Then
            Dim InputTemplate As Units.MeasureInputTemplate(Of Units.UnitLength) = AttachmentMethod.GetCurrentSpacingInputTemplate(RoomEntry.Document.DesignUnits.UnitSystem)
            Dim Spacing = RoomEntry.LayoutSettings.Spacing

            App.AW.BeginTransaction("Edit circuit spacing")
            RoomEntry.OpenForWrite()
            RoomEntry.LayoutSettings.Spacing = Spacing + -1 * Units.UnitLength.Inches

            Dim DisconnectedCircuits As CircuitsCollection = RoomEntry.DisconnectLeaders
            CircuitLayoutFunctions.GenerateCircuits(DisconnectedCircuits, RoomEntry, -1)

            App.AW.CommitTransaction()
            App.AW.CurrentView.RefreshView()

        End If
    End Sub


    ''' <summary>
    ''' For a placed entry, only line entities are kept, and a blue width-3 pen inserted at index 0
    ''' applies to all of them. After the base rendering, any preview is drawn in Normal logical
    ''' mode.
    ''' </summary>
    Public Overrides Sub Render(ByVal renderer As ViewRenderer)
        If m_StartDragLoop Then Return

        Dim Entities As New EntityList2D
        If RoomEntry.Floorplan IsNot Nothing Then

            RoomEntry.DoRender2D(Entities, EntityRenderingContext.Snap)
            Entities = Entities.FilterToLinesOnly
            Entities.Insert(0, New CADPenStyle(Color.Blue, 3))
        End If

        Dim RenderObject As New EntityRenderer(renderer)


        Entities.Render2D(RenderObject, 0, 0, 1.0, 1.0, 0)

        MyBase.Render(renderer)

        'draw the in progress rendering too!
        If Me.m_CurrentView IsNot Nothing Then
            renderer.SetLogicalDrawMode(RendererLogicalDrawMode.Normal)
            Me.m_CurrentView.Render2D(RenderObject, 0, 0, 1.0, 1.0, 0)
        End If

    End Sub

    ''' <summary>
    ''' Grip moves become a plain translation by the grip's displacement, carrying the snap result
    ''' through.
    ''' </summary>
    Public Overrides Sub MoveGripPoint(ByVal gripPoint As GripPoint, ByVal startPoint As PointG, ByVal newPoint As PointG, ByVal snapResult As Snap.SnapResult)
        Dim GripID = gripPoint.ID

        Dim GripPointVector = New Vector(gripPoint, newPoint)
        Me.Translate(GripPointVector.DeltaX, GripPointVector.DeltaY, 0, snapResult)

    End Sub


    Public Overrides Sub Rotate(ByVal basePoint As PointG, ByVal angleDegrees As Double)
    End Sub


    ''' <summary>
    ''' A snap result takes precedence over the delta. Without one, the working vector is the
    ''' entity's vector plus the full delta.
    ''' </summary>
    Public Overrides Sub Translate(ByVal deltaX As Double, ByVal deltaY As Double, ByVal deltaZ As Double, ByVal snapResult As Snap.SnapResult)
        If snapResult IsNot Nothing Then
            EntryVector = snapResult.SnappedVector
        Else
            EntryVector = RoomEntry.Vector.Clone
            EntryVector.Translate(deltaX, deltaY, deltaZ)
        End If
    End Sub

    ''' <summary>
    ''' Snap targets are the working vector itself and its two endpoints.
    ''' </summary>
    Private Function GetSnapDataVectors() As Snap.SnapData
        Dim SnapData As New Snap.SnapData

        Dim SnapActionPoints As New Geometry.PointCollection

        SnapData.SnapPoints.Add(EntryVector.Point1)
        SnapData.SnapPoints.Add(EntryVector.Point2)
        SnapData.SnapVectors.Add(EntryVector)

        Return SnapData
    End Function

    Private Function GetSnapDataWalls() As Snap.SnapData
        Dim SnapData As New Snap.SnapData

        For Each Item As EdgeBase In App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Walls
            Dim Wall As Wall = Item
            SnapData.SnapVectors.Add(Wall.Vector)
        Next
        Return SnapData
    End Function


    ''' <summary>
    ''' Reports generation progress from m_CurrentPattern to the progress window.
    ''' </summary>
    Private Sub CircuitPattern_Progress(ByVal sender As Object, ByVal e As LoopGenerationProgressEventArgs) Handles m_CurrentPattern.Progress
        Me.ProgressWindow.UpdateProgress(e.Progress, "Generating Circuits")


    End Sub

    ''' <summary>
    ''' Extends PopupMenuItems with room commands. Radiant panel properties appear only when the
    ''' document is not in quick-design mode and the room is not a CircuitArea.
    ''' </summary>
    Protected Overrides Function CreatePopup() As MenuItemCollection
        Dim post As MenuItemCollection = PopupMenuItems()
        If RoomEntry.Room IsNot Nothing Then
            post.AddSeparator()

            If Not DirectCast(RoomEntry.Room, IDrawingEntity).Document.RadiantQuickDesign Then
                If Not TypeOf RoomEntry.Room Is CircuitArea Then
                    post.Add(New ShowRoomRadiantPropertiesCommand("Radiant Panel Properties...", TryCast(RoomEntry.Room, IRadiantArea)))
                End If
            End If
            post.Add(New ButtonCommand("Room Properties...",,
                                        AddressOf HandleShowRoomProperties))
        End If
        Return post
    End Function

    ''' <summary>
    ''' Opens the shared properties dialog with the entry's room as its only entity.
    ''' </summary>
    Private Sub HandleShowRoomProperties()
        If RoomEntry.Room IsNot Nothing Then
            Dim EntityLibrary As New EntityCollection
            EntityLibrary.Add(RoomEntry.Room)
            EntityEditor.ShowPropertiesDialog(EntityLibrary)
        End If
    End Sub

    ''' <summary>
    ''' Returning Nothing leaves out the base properties item; "Circuit Settings..." from
    ''' PopupMenuItems stands in its place.
    ''' </summary>
    Protected Overrides Function CreatePropertiesMenuItem() As MenuItemBase
        Return Nothing
    End Function

    ''' <summary>
    ''' Room-dependent items appear only when the entry has a room. The manifold menu appears only
    ''' once circuits exist, and the leaders menu only when leaders exist. Delete is offered only
    ''' when no Room or CircuitVector is selected.
    ''' </summary>
    Public Function PopupMenuItems() As MenuItemCollection

        Dim post As MenuItemCollection = MyBase.CreatePopup
        post.Add(New ButtonCommand("Connect To Manifold", , AddressOf HandleConnectToManifold))
        post.Add(New SeparatorMenuItem)
        If RoomEntry.Room IsNot Nothing Then
            'add my popup

            Dim Circuits As CircuitsCollection = RoomEntry.GeneratedCircuits
            If Circuits.Count > 0 Then
                post.Add(New CircuitManifoldMenu(RoomEntry))
            End If
            post.Add(New NumCircuitsMenu(RoomEntry.Room))
            post.Add(New RoomSpacingMenu(RoomEntry.Room))
            post.Add(New RoomEntrySpacingMenu(RoomEntry.Room))

            post.Add(New SeparatorMenuItem)


            post.Add(New ButtonCommand("Circuit Settings...",
                                , AddressOf ShowPropertiesDialog))


            post.Add(New CircuitLayoutGalleryCommand(RoomEntry))
            post.Add(New SeparatorMenuItem)
            Dim RotateMenu As New PopUpMenu("Rotate")
            RotateMenu.SubMenuItems.Add(New CircuitRotateCWCommand(RoomEntry))
            RotateMenu.SubMenuItems.Add(New CircuitRotateCCWCommand(RoomEntry))
            RotateMenu.SubMenuItems.Add(New CircuitsMirrorCommand(RoomEntry))
            post.Add(RotateMenu)
            Dim ClearMenu As New PopUpMenu("Clear")
            ClearMenu.SubMenuItems.Add(New DeleteLeadersCommand(RoomEntry))
            ClearMenu.SubMenuItems.Add(New ClearRoomCircuitsCommand(RoomEntry))
            post.Add(ClearMenu)


            post.Add(New CircuitsRefreshCommand(RoomEntry))
            post.Add(New SeparatorMenuItem)
            If RoomEntry.HasLeaders Then
                Dim LeadersMenu As New PopUpMenu("Move Leaders In/Below Panel")
                post.Add(LeadersMenu)
                LeadersMenu.SubMenuItems.Add(New MoveLeadersBelowFloorCommand())
                LeadersMenu.SubMenuItems.Add(New MoveLeadersInFloorCommand())
            End If
            If Not App.AW.PrototypeMode Then
            End If

        End If


        If Not App.AW.CurrentDocument.SelectedObjects.ContainsAny(GetType(Room)) And Not App.AW.CurrentDocument.SelectedObjects.ContainsAny(GetType(CircuitVector)) Then
            post.AddSeparator()

            post.Add(New DrawingDeleteCommand)

        End If
        Return post
    End Function


    ''' <summary>
    ''' Converts only rooms that are not already a CircuitArea. After a successful conversion it
    ''' cancels the current operation and opens an editor on the new area.
    ''' </summary>
    Private Sub HandleConvertToCircuitArea()
        If RoomEntry IsNot Nothing Then
            Dim Room As ICircuitLayoutArea = RoomEntry.Room
            If Room IsNot Nothing AndAlso TryCast(Room, CircuitArea) Is Nothing Then
                Dim Command As New ConvertRoomToCircuitAreaCommand(Room)
                Command.Execute()
                If Command.AddedCircuitArea IsNot Nothing Then
                    App.AW.MainForm.CancelDrawingOperation()

                    'start editing the new circuit area
                    App.AW.MainForm.StartEntityEditor(New CircuitAreaEditor(Command.AddedCircuitArea))
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Starts drawing a circuit group from the entry's midpoint with twice the entry's circuit
    ''' count and the entry spacing.
    ''' </summary>
    Private Sub HandleConnectToManifold()
        App.AW.MainForm.StartDrawingOperation(New DrawCircuitGroupOperation(RoomEntry.NumCircuits * 2, RoomEntry.EntrySpacing, RoomEntry.Vector.GetMidPoint(), False))
    End Sub

    Private Sub HandleAddCircuit()
        Dim Circuit As New PolygonObject
        Circuit.Document = RoomEntry.Document
    End Sub

End Class
