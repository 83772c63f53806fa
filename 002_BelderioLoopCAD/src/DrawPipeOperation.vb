Imports System
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Viewer
Imports Belderio.Radiant
Imports Belderio.Radiant.Loads

''' <summary>
''' Generic tool to create a pipeCollection
''' </summary>
''' <summary>
''' Pipe drawing tool: snaps to same-domain pipes and connectors on this floor and, when enabled,
''' the floors below and above, then adds one Pipe per run.
''' </summary>
Public Class DrawPipeOperation : Inherits DrawPolyline
    Protected m_CustomHeight As Units.Measure(Of Units.UnitLength) = Units.UnitLength.Zero
    Protected m_TubeTypeID As String
    Protected m_TubeFamilyID As String
    Protected m_FlexPipe As Boolean = False
    Protected m_AutoSize As Boolean = False

    ''' <summary>
    ''' With this constructor m_TubeFamilyID stays Nothing, so Finish leaves the pipe's family ID
    ''' unset.
    ''' </summary>
    Sub New(ByVal domain As ConnectorSystemDomain, ByVal tubeType As TubeType)
        MyBase.New
        m_Domain = domain
        m_TubeTypeID = tubeType.ID
        ' Must follow the m_Domain assignment, because every snap source is filtered by domain.
        SetupSnap()
    End Sub

    Sub New(ByVal domain As ConnectorSystemDomain, ByVal tubeFamilyID As String, ByVal tubeTypeID As String)
        MyBase.New
        m_Domain = domain
        m_TubeFamilyID = tubeFamilyID
        m_TubeTypeID = tubeTypeID
        SetupSnap()
    End Sub

#Region "Height "
    ''' <summary>
    ''' Called from SetupSnap, so each snap rebuild resets the height mode from the floorplan
    ''' settings and discards a height set through CurrentHeight.
    ''' </summary>
    Private Sub SetDefaultHeight()
        DrawHeight = App.AW.CurrentDocument.CurrentFloorplan.Settings.PlumbingSettings.PipeLocation
        If DrawHeight = PlumbingPipeLocation.ApplicationSpecified Then
            m_CustomHeight = App.AW.CurrentDocument.CurrentFloorplan.Settings.PlumbingSettings.CustomDefaultPipeHeight
        End If
    End Sub
    Public Property DrawHeight As PlumbingPipeLocation = PlumbingPipeLocation.FinishedFloor
    Public Property CurrentHeight() As Units.Measure(Of Units.UnitLength)
        Get
            Select Case DrawHeight
                Case PlumbingPipeLocation.FinishedFloor
                    ' Floorplan-relative: WallHeight less half the floor thickness, e.g. 96 - 12/2
                    ' = 90.
                    Return App.AW.CurrentDocument.CurrentFloorplan.Settings.WallHeight - App.AW.CurrentDocument.CurrentFloorplan.Settings.FloorThickness / 2
                Case PlumbingPipeLocation.Ceiling
                    ' Half the floor thickness below zero, e.g. 0 - 12/2 = -6.
                    Return Units.UnitLength.Zero - App.AW.CurrentDocument.CurrentFloorplan.Settings.FloorThickness / 2
                Case PlumbingPipeLocation.ApplicationSpecified
                    Return m_CustomHeight
                Case Else
                    Return m_CustomHeight
            End Select
        End Get
        Set(value As Units.Measure(Of Units.UnitLength))
            ' Assigning a height switches the mode to ApplicationSpecified, so the Get returns
            ' this value.
            m_CustomHeight = value
            DrawHeight = PlumbingPipeLocation.ApplicationSpecified
        End Set
    End Property
    Public Overridable ReadOnly Property CurrentHeightWorld As Double
        Get
            ' Floorplan-relative height converted to world units, then offset by
            ' EvevationTopFloorWorld.
            Return App.AW.CurrentDocument.CurrentDrawing.ConvertToWorld(CurrentHeight) + App.AW.CurrentDocument.CurrentFloorplan.EvevationTopFloorWorld
        End Get
    End Property
#End Region

#Region "ViewRendering"

    Public Overrides Sub Paint(ByVal Render As ViewRenderer)
        MyBase.Paint(Render)
        ' A spline needs more than two points, so the flex preview only appears from the third
        ' point on.
        If m_FlexPipe And m_DefinedPoints.Count > 2 Then 'spline not ready
            Dim Spline As New SplinePath(m_DefinedPoints)
            Dim PL As Geometry.Polyline = Spline.Tesselate
            Render.SetPen(Color.Gray, 2)
            Render.DrawPolyline(PL)
        End If

        ' paint manifold connctors
        For Each manifold In App.AW.CurrentDocument.CurrentFloorplan.Manifolds
            For Each connector In manifold.Connectors
                Render.SetPen(Color.Purple, 3)
                Render.DrawPolygon(New Geometry.Polygon(connector.Point, 4, 8))
            Next
        Next

    End Sub

#End Region

    Public Overrides Sub OnPointAdded(ByVal Point As Geometry.PointG)


        'Check current height
        If m_DefinedPoints.Count = 1 Then 'first pipe so get the current height
            ' The run starts with a vertical leg when the first point is not at drawing height.
            If m_DefinedPoints(0).Z <> CurrentHeightWorld Then
                'add point at current height
                Dim p As New PointG
                p = m_DefinedPoints.FirstPoint.Clone
                p.Z = CurrentHeightWorld
                m_DefinedPoints.Add(p)
            End If

        ElseIf m_DefinedPoints.Count > 1 Then
            'check that the pipe is not being drawn at a higher location than the previous
            Dim lastPoint As PointG = m_DefinedPoints(m_DefinedPoints.Count - 2)
            ' The new point is already last in the list, so the previous point is at Count - 2. A
            ' point at the new X/Y but the previous Z goes in before it, making a height change
            ' vertical. Example: previous Z 96, drawing height 0, click at (10,5) gives (10,5,96)
            ' then (10,5,0).
            If lastPoint.Z <> CurrentHeightWorld Then
                Dim p As PointG = Point.Clone
                p.Z = lastPoint.Z
                m_DefinedPoints.Insert(m_DefinedPoints.Count - 1, p) 'insert at the last point -1 so it becomes the terminating point
            End If
        End If
        'set the height
        Point.Z = CurrentHeightWorld
        MyBase.OnPointAdded(Point)
    End Sub
    ''' <summary>
    ''' With at least one point placed, a click on a termination point or any snap vector ends the
    ''' run.
    ''' </summary>
    Protected Overrides Function IsTerminationPoint(point As PointG) As Boolean
        'see if pipe being drawn has an intersection 
        If m_DefinedPoints.Count > 0 Then
            If m_SnapData.TerminationPoints.Contains(point) Then Return True
            If m_SnapData.SnapVectors.IsPointOnVectors(point) Then Return True

        End If
        Return False
    End Function
    Public Overrides Function ToolWindow() As Control
        Return Nothing
    End Function
    Private WithEvents m_ToolWindow As New DuctDrawingSupportControl
    ''' <summary>
    ''' The constructor body replaces this initializer, because VB runs field initializers before
    ''' the constructor body.
    ''' </summary>
    Protected m_Domain As ConnectorSystemDomain = 100
    Private m_filteredPipes1 As PipeCollection = Nothing
    Private m_filteredPipes2 As PipeCollection = Nothing

    Protected Overrides Sub SetupSnap()
        SetDefaultHeight()
        MyBase.SetupSnap()
        'Add pipeCollection that are draw by other processes
        For Each p As Pipe In App.AW.CurrentDocument.CurrentFloorplan.Entities.EntitiesByType(GetType(Pipe))
            ' The whole tessellated path becomes snap segments.
            If p.Domain = m_Domain Then m_SnapData.SnapVectors.Add(p.Path.Tesselate.SequentialVectorization)
        Next
        'Add connectors to the snap data to start the pipeCollection on a connector
        For Each e As CADEntity In App.AW.CurrentDocument.CurrentDrawing.Entities
            For Each connector In e.Connectors.FilterByDomain(m_Domain)
                m_SnapData.TerminationPoints.Add(connector.Point.Clone)

                'use the connection vector of the connector if it is shorter than a snapvector
                'added if it does not match the shortest vector. I noticed longer vectors 
                'being added each time the tool was recalled.
                m_SnapData.SnapPoints.Add(connector.Point.Clone)
                ' Only connection vectors with positive X and Y deltas are added. Axis-aligned or
                ' negative-direction vectors are skipped.
                If connector.ConnectionVector.DeltaX > 0 And connector.ConnectionVector.DeltaY > 0 Then
                    m_SnapData.SnapVectors.Add(connector.ConnectionVector)
                End If
                ' Unit X and Y directions through the connector give horizontal and vertical
                ' tracking lines.
                m_SnapData.ApparentVectors.AddNew(connector.Point.X, connector.Point.Y, connector.Point.X + 1, connector.Point.Y)
                m_SnapData.ApparentVectors.AddNew(connector.Point.X, connector.Point.Y, connector.Point.X, connector.Point.Y + 1)
            Next


        Next
        'check for pipeCollection on the floor below
        m_filteredPipes1 = New PipeCollection
        m_filteredPipes2 = New PipeCollection
        If App.AW.CurrentDocument.CurrentFloorplan.Settings.PlumbingSettings.ShowPipesBelow Then
            If App.AW.CurrentDocument.CurrentFloorplan.FloorplanBelow IsNot Nothing Then
                Dim FloorplanBelow As FloorplanDrawing = App.AW.CurrentDocument.CurrentFloorplan.FloorplanBelow
                ' Only pipes near the top of the lower floor's walls are used: from 20 below to 12
                ' above. Example: wall top at world 100 gives 80..112.
                Dim filteredPipes = FloorplanBelow.GetPipes(ConnectorSystemDomain.Plumbing).PipesInZRange(FloorplanBelow.ConvertToWorld(FloorplanBelow.Settings.WallHeight) + FloorplanBelow.EvevationTopFloorWorld - 20, FloorplanBelow.ConvertToWorld(FloorplanBelow.Settings.WallHeight) + FloorplanBelow.EvevationTopFloorWorld + 12)
                m_filteredPipes1 = filteredPipes
                For Each p As Pipe In filteredPipes

                    If p.Domain = m_Domain Then m_SnapData.SnapVectors.Add(p.Path.Tesselate.SequentialVectorization)
                Next

                ' From the lower floor, only manifold connectors are added, not connectors of
                ' other entities.
                Dim manifolds = FloorplanBelow.Entities.EntitiesByType(GetType(PlumbingManifold))
                For Each e As CADEntity In manifolds
                    For Each connector In e.Connectors.FilterByDomain(m_Domain)
                        m_SnapData.TerminationPoints.Add(connector.Point.Clone)

                        'use the connection vector of the connector if it is shorter than a snapvector
                        'added if it does not match the shortest vector. I noticed longer vectors 
                        'being added each time the tool was recalled.
                        m_SnapData.SnapPoints.Add(connector.Point.Clone)
                        If connector.ConnectionVector.DeltaX > 0 And connector.ConnectionVector.DeltaY > 0 Then
                            m_SnapData.SnapVectors.Add(connector.ConnectionVector)
                        End If
                        m_SnapData.ApparentVectors.AddNew(connector.Point.X, connector.Point.Y, connector.Point.X + 1, connector.Point.Y)
                        m_SnapData.ApparentVectors.AddNew(connector.Point.X, connector.Point.Y, connector.Point.X, connector.Point.Y + 1)
                    Next


                Next
            End If
        End If

        'check for pipeCollection on the floor above
        If App.AW.CurrentDocument.CurrentFloorplan.Settings.PlumbingSettings.ShowPipesAbove Then
            If App.AW.CurrentDocument.CurrentFloorplan.FloorplanAbove IsNot Nothing Then
                Dim FloorplanAbove As FloorplanDrawing = App.AW.CurrentDocument.CurrentFloorplan.FloorplanAbove
                ' Window of ±20 world units around the upper floor's EvevationTopFloorWorld.
                Dim filteredPipes = FloorplanAbove.GetPipes(ConnectorSystemDomain.Plumbing).PipesInZRange(FloorplanAbove.EvevationTopFloorWorld - 20, FloorplanAbove.EvevationTopFloorWorld + 20)
                m_filteredPipes2 = filteredPipes
                For Each p As Pipe In filteredPipes
                    If p.Domain = m_Domain Then m_SnapData.SnapVectors.Add(p.Path.Tesselate.SequentialVectorization)
                Next

                Dim manifolds = FloorplanAbove.Entities.EntitiesByType(GetType(PlumbingManifold))
                For Each e As CADEntity In manifolds
                    For Each connector In e.Connectors.FilterByDomain(m_Domain)
                        m_SnapData.TerminationPoints.Add(connector.Point.Clone)

                        'use the connection vector of the connector if it is shorter than a snapvector
                        'added if it does not match the shortest vector. I noticed longer vectors 
                        'being added each time the tool was recalled.
                        m_SnapData.SnapPoints.Add(connector.Point.Clone)
                        If connector.ConnectionVector.DeltaX > 0 And connector.ConnectionVector.DeltaY > 0 Then
                            m_SnapData.SnapVectors.Add(connector.ConnectionVector)
                        End If
                        m_SnapData.ApparentVectors.AddNew(connector.Point.X, connector.Point.Y, connector.Point.X + 1, connector.Point.Y)
                        m_SnapData.ApparentVectors.AddNew(connector.Point.X, connector.Point.Y, connector.Point.X, connector.Point.Y + 1)

                    Next
                Next
            End If
        End If

        ' Set only after every snap item is added.
        m_SnapData.FilterToViewport = True 'do this last
    End Sub

    Protected Overrides Sub Finish()
        Dim tempPipe As New Pipe
        Dim newPoints As New PointCollection
        Dim lastPoint As PointG = Nothing
        Dim nptCounter As Integer = 0 'for the default last point in the "for next loop" - always would be at default height

        Dim autoHeight As Boolean = False
        ' The final point is forced to drawing height, whatever height the base stored.
        m_DefinedPoints.LastPoint.Z = CurrentHeightWorld

        'check the height of existing pipeCollection attached to the first point, if so change the first point height to the same
        Dim pipeCollection As PipeCollection = New PipeCollection(m_filteredPipes1.FindEntitiesAtPoint2D(m_DefinedPoints.FirstPoint))
        Dim intersectPoint1 As PointG
        If pipeCollection.Count > 0 Then
            ' Casts a ray from drawing height down 1000 world units. The first hit on that pipe
            ' sets the end point's height.
            intersectPoint1 = pipeCollection(0).Path.FirstIntersectPoint3D(New Vector(m_DefinedPoints.FirstPoint.X, m_DefinedPoints.FirstPoint.Y, CurrentHeightWorld, m_DefinedPoints.FirstPoint.X, m_DefinedPoints.FirstPoint.Y, CurrentHeightWorld - 1000))
            If intersectPoint1 IsNot Nothing Then 'change the height of the definedpoint
                m_DefinedPoints.FirstPoint.Z = intersectPoint1.Z
                autoHeight = True
            End If
        End If

        'check the height of existing pipeCollection attached to the last point, if so change the last point height to the same
        pipeCollection = New PipeCollection(m_filteredPipes1.FindEntitiesAtPoint2D(m_DefinedPoints.LastPoint))
        Dim intersectPoint2 As PointG
        If pipeCollection.Count > 0 Then
            intersectPoint2 = pipeCollection(0).Path.FirstIntersectPoint3D(New Vector(m_DefinedPoints.LastPoint.X, m_DefinedPoints.LastPoint.Y, CurrentHeightWorld, m_DefinedPoints.LastPoint.X, m_DefinedPoints.LastPoint.Y, CurrentHeightWorld - 1000))
            If intersectPoint2 IsNot Nothing Then 'change the hight of the definedpoint
                m_DefinedPoints.LastPoint.Z = intersectPoint2.Z
                autoHeight = True
            End If
        End If
        ' AutoHeight is off when either end took its height from a pipe below.
        If autoHeight Then
            tempPipe.AutoHeight = False
        Else
            tempPipe.AutoHeight = True
        End If


        ' Works on a copy, so m_DefinedPoints keeps the clicked points.
        Dim tempPoints As PointCollection = m_DefinedPoints.Clone
        tempPoints.RemoveSequentialDuplicatePoints3D() 'remove points because of a double click defining the last point

        For Each p As PointG In tempPoints
            If lastPoint IsNot Nothing Then
                ' Height changes over 0.1 become vertical legs at the new X/Y. Example: (0,0,96)
                ' then (50,0,0) becomes (0,0,96), (50,0,96), (50,0,0).
                If Math.Abs(lastPoint.Z - p.Z) > 0.1 Then
                    newPoints.AddNew(p.X, p.Y, lastPoint.Z)
                End If
            End If


            newPoints.Add(p)
            lastPoint = p
            nptCounter += 1

        Next

        ' With fewer than two points no pipe is added, but RaiseEventDone still fires.
        If newPoints.Count > 1 Then
            'Search for any termination points near the 
            'if the point is at the end of the drawpipe list then add a point higher so the pipe does not join a higher pipe

            For Each tp As PointG In m_SnapData.TerminationPoints
                ' A termination point within 1 unit that is not equal in 3D is prepended, so the
                ' pipe starts exactly on it. Each insert changes FirstPoint for the termination
                ' points checked after it.
                If newPoints.FirstPoint.DistancePointToPoint(tp) < 1 Then
                    If Not newPoints.FirstPoint.Equals3D(tp) Then 'pipe is not starting on a connector so insrt a point at the same height as the connector
                        newPoints.Insert(0, tp.Clone)
                    End If
                End If
            Next
            For Each tp As PointG In m_SnapData.TerminationPoints
                If newPoints.LastPoint.DistancePointToPoint(tp) < 1 Then
                    If Not newPoints.LastPoint.Equals3D(tp) Then 'pipe is not ending on a connector so insrt a point at the same height as the connector
                        newPoints.Add(tp.Clone)
                    End If
                End If
            Next

            ' An inserted termination point can coincide with its neighbour, so duplicates are
            ' removed again.
            newPoints.RemoveSequentialDuplicatePoints3D() 'remove points because of a double click defining the last point
            If m_FlexPipe Then
                'create a flex pipe
                tempPipe.Path = New SplinePath(newPoints)
            Else
                tempPipe.Path = New PolylinePath(newPoints)
            End If

            tempPipe.AutoSize = m_AutoSize
            If m_TubeTypeID <> String.Empty Then
                tempPipe.TubeTypeID = m_TubeTypeID
            Else
                tempPipe.TubeTypeID = String.Empty
            End If
            ' In VB, Nothing compares equal to String.Empty, so a Nothing family ID is not
            ' assigned.
            If m_TubeFamilyID <> String.Empty Then tempPipe.TubeFamilyID = m_TubeFamilyID

            ' The add and the validation run inside one transaction named "Draw Pipe". Validation
            ' comes after the add, so the new pipe is included.
            App.AW.BeginTransaction("Draw Pipe")

            tempPipe.SetDomain(m_Domain)
            App.AW.CurrentDocument.CurrentDrawing.Entities.Add(tempPipe)
            Plumbing.PipeValidation.ValidatePipe(App.AW.CurrentDocument, m_Domain)

            App.AW.CommitTransaction()

        End If
        MyBase.RaiseEventDone()

    End Sub
    Private Sub m_ToolWindow_SettingChanged(sender As Object, e As System.EventArgs) Handles m_ToolWindow.SettingChanged
        m_FlexPipe = m_ToolWindow.DrawFlexPiping
    End Sub

End Class
