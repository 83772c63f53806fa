' Lets the user draw an open chain of segments and adds each segment to the current floorplan as
' an EdgeBase wall. While drawing, SetupSnap offers the chain's own points and segments plus every
' existing EdgeBase as snap targets, IsTerminationPoint ends the chain on a snow-melt edge or on
' the chain itself, GetDragObjects shows the live segment length, and Paint draws the chain as a
' shaded band. Finish commits the walls in one transaction, then regenerates the draw list and
' signals completion.
Option Explicit On
Option Strict On

Imports Belderio.CAD
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application

Public Class DrawSnowMeltBoundaryOperation
    Inherits DrawPolyline

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(RoomDivider As Boolean)
        Me.New()
    End Sub

    Protected Overrides Sub Finish()

        ' The transaction is opened and committed even when fewer than two points were placed, in
        ' which case it holds only the floorplan update.
        App.ApplicationWorkspace.BeginTransaction("Draw Snow Melt")

        If m_DefinedPoints.Count > 1 Then
            Dim eachEdge As VectorCollection = m_DefinedPoints.SequentialVectorization
            For Each v As Vector In eachEdge
                Dim ent As New EdgeBase(v.Clone)
                ' The edge collection is rebuilt from the floorplan's EdgeBase entities on every
                ' pass instead of once before the loop.
                Dim walls As New FloorplanEdgeCollection(App.AW.CurrentDocument.CurrentFloorplan, App.AW.CurrentDocument.CurrentFloorplan.Entities.EntitiesByType(GetType(EdgeBase)))
                walls.AddWall(ent)
            Next
        End If

        App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Update()
        App.ApplicationWorkspace.CommitTransaction()

        App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.RegenDrawList()

        MyBase.RaiseEventDone()
    End Sub

    Protected Overrides Sub SetupSnap()
        MyBase.m_SnapData.Clear()
        Me.m_SnapData.FilterToViewport = True
        MyBase.m_SnapData.SnapPoints.AddPoints(MyBase.m_DefinedPoints)
        MyBase.m_SnapData.SnapVectors.Add(MyBase.m_DefinedPoints.SequentialVectorization)
        MyBase.m_SnapData.ApparentVectors.Add(MyBase.m_SnapData.SnapVectors)
        MyBase.m_SnapData.TerminationPoints.AddPoints(MyBase.m_DefinedPoints)
        ' Each segment endpoint gets two extra apparent vectors, one built with 0,1 and one with
        ' 1,0; the loop below does the same for the endpoints of every existing wall.
        For Each l As Vector In MyBase.m_DefinedPoints.SequentialVectorization
            MyBase.m_SnapData.ApparentVectors.Add(New Vector(l.Point1, 0.0, 1.0))
            MyBase.m_SnapData.ApparentVectors.Add(New Vector(l.Point1, 1.0, 0.0))
            MyBase.m_SnapData.ApparentVectors.Add(New Vector(l.Point2, 0.0, 1.0))
            MyBase.m_SnapData.ApparentVectors.Add(New Vector(l.Point2, 1.0, 0.0))
        Next
        For Each ent As EdgeBase In App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Entities.EntitiesByType(GetType(EdgeBase))
            MyBase.m_SnapData.SnapVectors.Add(ent.Vector)
            MyBase.m_SnapData.ApparentVectors.Add(ent.Vector)
            MyBase.m_SnapData.SnapPoints.SafeAdd(ent.Vector.Point1)
            MyBase.m_SnapData.SnapPoints.SafeAdd(ent.Vector.Point2)
            MyBase.m_SnapData.ApparentVectors.Add(New Vector(ent.Vector.Point1, 0.0, 1.0))
            MyBase.m_SnapData.ApparentVectors.Add(New Vector(ent.Vector.Point1, 1.0, 0.0))
            MyBase.m_SnapData.ApparentVectors.Add(New Vector(ent.Vector.Point2, 0.0, 1.0))
            MyBase.m_SnapData.ApparentVectors.Add(New Vector(ent.Vector.Point2, 1.0, 0.0))
            MyBase.m_SnapData.TerminationPoints.AddPoints(ent.Vector.Points)
        Next
    End Sub

    Protected Overrides Function IsTerminationPoint(ByVal point As PointG) As Boolean
        ' With no point placed yet nothing ends the chain; after that, a point ends it if it lies
        ' on any snow-melt edge of the floorplan or on a segment already drawn.
        If MyBase.m_DefinedPoints.Count > 0 Then
            Dim definedVectors As VectorCollection = Me.m_DefinedPoints.SequentialVectorization
            Return (App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.SnowMeltEdges.Vectors.IsPointOnVectors(point) Or
                    definedVectors.IsPointOnVectors(point)) And
                    (Me.m_DefinedPoints.Count > 0)
        End If
        Return False
    End Function

    Protected Overrides Function ValidatePoint(ByVal point As PointG) As Boolean
        Return True
    End Function

    Public Overrides ReadOnly Property OperationText As String
        Get
            Return "Draw Walls"
        End Get
    End Property

    Protected Overrides Function GetDragObjects(ByVal point As PointG, ByVal snapResults As Snap.SnapResult) As DragObjectsCollection
        Dim objects As DragObjectsCollection = MyBase.GetDragObjects(point, snapResults)
        If MyBase.m_DefinedPoints.Count > 0 Then
            ' The current segment's length is converted out of world units and formatted with the
            ' long-length template before being shown as a dimension.
            Dim str As String = App.AW.MeasureDisplayTemplates.LongLengthTemplate.ValueText(App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.ConvertFromWorld(MyBase.CurrentVector.Length))

            objects.Add(New DragDimension(MyBase.CurrentVector, str, False))
        End If
        Return objects
    End Function

    Public Overrides Sub Paint(ByVal render As ViewRenderer)

        Dim pointCol As New PointCollection
        ' A band needs at least one segment, so the fill and outlines are skipped until two points
        ' exist.
        If m_DefinedPoints.Count > 1 Then
            Dim centreLine As New Polyline(m_DefinedPoints)
            Dim offLinePlus As New Polyline(centreLine.MiterPolylinePoints(1.0, Vector.avVectorSide.Right))
            Dim offLineMinus As New Polyline(centreLine.MiterPolylinePoints(1.0, Vector.avVectorSide.Left))

            Dim offLineCol As VectorCollection = m_DefinedPoints.SequentialVectorization
            ' The right offset is copied in order and the left offset in reverse, so for a chain
            ' P0..Pn the outline runs along one side from P0 to Pn and back along the other from
            ' Pn to P0, and the fill covers the band 1 unit either side of the chain.
            offLinePlus.Points.CopyReferencesTo(pointCol)
            offLineMinus.Points.ReverseOrder()
            offLineMinus.Points.CopyReferencesTo(pointCol)

            render.SetFillColor(System.Drawing.Color.LightGray)
            render.FillPolygon(pointCol.ToPointF())
            render.SetPen(System.Drawing.Color.Black, 1)
            render.DrawVectors(offLinePlus.SequentialVectorization)
            render.DrawVectors(offLineMinus.SequentialVectorization)
        End If

        If MyBase.m_SnapData.ConstraintVector IsNot Nothing Then
            render.SetPen(System.Drawing.Color.Magenta, 2)
            render.DrawVector(MyBase.m_SnapData.ConstraintVector)
        End If
    End Sub


End Class
