' Marks possible duct layout problems in red after the view is painted, and outlines rooms whose
' polygons are degenerate. FindDuctProblems tessellates every duct path in the document into
' straight segments. It flags segments shorter than 1 unit. It compares segment pairs for
' collinear overlap and for endpoints lying within 2 units of another segment without touching it.
' The DuctVectorCollection keeps each flagged duct/segment pair once. AfterPaint recomputes the
' whole search on every paint, then draws a circle for each short flagged segment and a line along
' each longer one.
Imports Belderio.CAD
Imports Belderio.CAD.Application.App
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.Library
Public Class OverlappingDuctsRenderView
        Implements Belderio.CAD.Application.IRenderView

        ''' <summary>
        ''' A tessellated path segment together with the duct that owns it, so a flagged segment can
        ''' be traced back to its duct.
        ''' </summary>
        Private Structure DuctVector
            Public Segment As Geometry.Vector
            Public Duct As AirDuct
        End Structure

        Private Class DuctVectorCollection
            Inherits System.Collections.ObjectModel.Collection(Of DuctVector)

            Public Sub New()
                MyBase.New()
            End Sub

            ''' <summary>
            ''' Two entries count as the same when they reference the same duct object and their
            ''' segments are equal in 3D. Identical geometry on different ducts is kept as separate
            ''' entries.
            ''' </summary>
            Public Function ContainsDuctVector(candidate As DuctVector) As Boolean
                For Each item As DuctVector In Me
                    If item.Duct IsNot candidate.Duct Then
                        Continue For
                    End If
                    If item.Segment.Equals3D(candidate.Segment) Then
                        Return True
                    End If
                Next
                Return False
            End Function
        End Class

        Public Function IsEntityVisible(entity As CADEntity) As Object Implements CAD.Application.IRenderView.IsEntityVisible
            Return True
        End Function

        Private Function FindDuctProblems() As DuctVectorCollection
            ' The returned collection holds the flagged segments; the list below holds every
            ' segment and is used only for the pair comparisons.
            Dim ductVectorCollection As New DuctVectorCollection()
            Dim list As New List(Of DuctVector)()

            For Each airDuct In AW.CurrentDocument.AllDucts
                For Each vector In airDuct.Path.Tesselate.Vectors
                    list.Add(New DuctVector With {
                        .Duct = airDuct,
                        .Segment = vector
                    })
                Next
            Next

            For Each current In list
                ' Very short segments are flagged directly, without the duplicate check used
                ' further down.
                If current.Segment.Length3D < 1 Then
                    ductVectorCollection.Add(current)
                End If
            Next

            Dim collectionPairs As New CollectionPairs(Of DuctVector)(list)

            For Each objectPair In collectionPairs.UniquePairs
                ' Any exception while comparing a pair is swallowed, so that pair is skipped and
                ' the search continues.
                Try
                    Dim first As DuctVector = objectPair.A
                    Dim second As DuctVector = objectPair.B
                    If Not (first.Segment Is Nothing) And Not (second.Segment Is Nothing) Then
                        ' The overlap test applies only to segments that are parallel within a
                        ' tolerance of 0.1.
                        If first.Segment.IsParallelToVector(second.Segment, 0.1) Then
                            Dim vector As Geometry.Vector = first.Segment.Clone()
                            ' Clones of both segments are rotated by the same angle, taken from
                            ' the first segment, about the origin, leaving the originals
                            ' unchanged.
                            vector.Rotate(Geometry.PointG.Origin, first.Segment.AngleRadians)
                            Dim vector2 As Geometry.Vector = second.Segment.Clone()
                            vector2.Rotate(Geometry.PointG.Origin, first.Segment.AngleRadians)
                            ' The segments count as collinear only when both pairs of rotated Y
                            ' endpoints agree within 1 unit.
                            If (Math.Abs(vector.Y1 - vector2.Y1) < 1) And (Math.Abs(vector.Y2 - vector2.Y2) < 1) Then
                                ' Zeroing Y on both clones leaves FindCommonVector to decide
                                ' overlap from their X extents alone.
                                vector.Y1 = 0
                                vector.Y2 = 0
                                vector2.Y1 = 0
                                vector2.Y2 = 0
                                If vector.FindCommonVector(vector2) IsNot Nothing Then
                                    If Not ductVectorCollection.ContainsDuctVector(first) Then
                                        ductVectorCollection.Add(first)
                                    End If
                                    If Not ductVectorCollection.ContainsDuctVector(second) Then
                                        ductVectorCollection.Add(second)
                                    End If
                                End If
                            End If
                        End If
                        ' An endpoint within 2 units of the other segment but not on it flags both
                        ' segments. Endpoints shared by connected segments lie on the vector and
                        ' are not flagged. The four checks cover both endpoints of each segment
                        ' against the other.
                        If first.Segment.DistanceToPoint(second.Segment.Point1) < 2 Then
                            If Not first.Segment.IsPointOnVector(second.Segment.Point1) Then
                                If Not ductVectorCollection.ContainsDuctVector(first) Then
                                    ductVectorCollection.Add(first)
                                End If
                                If Not ductVectorCollection.ContainsDuctVector(second) Then
                                    ductVectorCollection.Add(second)
                                End If
                            End If
                        End If
                        If first.Segment.DistanceToPoint(second.Segment.Point2) < 2 Then
                            If Not first.Segment.IsPointOnVector(second.Segment.Point2) Then
                                If Not ductVectorCollection.ContainsDuctVector(first) Then
                                    ductVectorCollection.Add(first)
                                End If
                                If Not ductVectorCollection.ContainsDuctVector(second) Then
                                    ductVectorCollection.Add(second)
                                End If
                            End If
                        End If
                        ' The same near-miss test with the roles swapped, so either segment's
                        ' endpoints can trigger it.
                        If second.Segment.DistanceToPoint(first.Segment.Point1) < 2 Then
                            If Not second.Segment.IsPointOnVector(first.Segment.Point1) Then
                                If Not ductVectorCollection.ContainsDuctVector(first) Then
                                    ductVectorCollection.Add(first)
                                End If
                                If Not ductVectorCollection.ContainsDuctVector(second) Then
                                    ductVectorCollection.Add(second)
                                End If
                            End If
                        End If
                        If second.Segment.DistanceToPoint(first.Segment.Point2) < 2 Then
                            If Not second.Segment.IsPointOnVector(first.Segment.Point2) Then
                                If Not ductVectorCollection.ContainsDuctVector(first) Then
                                    ductVectorCollection.Add(first)
                                End If
                                If Not ductVectorCollection.ContainsDuctVector(second) Then
                                    ductVectorCollection.Add(second)
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next

            Return ductVectorCollection
        End Function

        Public Sub AfterPaint(renderer As ViewRenderer) Implements CAD.Application.IRenderView.AfterPaint
            ' One red 3-unit pen is used for all duct markers and room outlines drawn below.
            renderer.SetPen(Color.Red, 3)

            ' The full pairwise search runs again on every paint.
            For Each current In FindDuctProblems()
                If Not (current.Segment Is Nothing) Then
                    ' Segments under 6 units in 2D length would be hard to see as lines. They get
                    ' a full circle of size 12 at their midpoint, drawn as two 180-degree arcs.
                    If current.Segment.Length < 6 Then
                        renderer.DrawArc(current.Segment.GetMidPoint.ToPointF, 12, 0, 180)
                        renderer.DrawArc(current.Segment.GetMidPoint.ToPointF, 12, 180, 180)
                    Else
                        renderer.DrawLine(current.Segment.Point1.ToPointF, current.Segment.Point2.ToPointF)
                    End If
                End If
            Next

            ' Only rooms on the current floorplan are checked. A room whose geometry throws is
            ' skipped.
            For Each rm As Room In AW.CurrentDocument.CurrentFloorplan.Rooms
                Try
                    ' A room is outlined when its edges cross one another somewhere other than
                    ' their ends, or when its area is below 10.
                    If (rm.Polygon.EdgeVectors.IntersectPointsNoEnds.Count > 0) Or (rm.Polygon.Area < 10) Then
                        renderer.DrawPolygon(rm.Polygon.Points.ToPointF)
                    End If
                Catch ex As Exception
                End Try
            Next

        End Sub

        Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements CAD.Application.IRenderView.AfterRenderDrawing

        End Sub

        Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements CAD.Application.IRenderView.AfterRenderEntity

        End Sub

        Public Sub BeforePaint(renderer As ViewRenderer) Implements CAD.Application.IRenderView.BeforePaint

        End Sub

        Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements CAD.Application.IRenderView.BeforeRenderDrawing

        End Sub

        Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements CAD.Application.IRenderView.BeforeRenderEntity

        End Sub

        Private ReadOnly Property Name As String Implements CAD.Application.IRenderView.Name
            Get
                Return "Potential Duct Problems"
            End Get
        End Property

        Public Sub New()

        End Sub
    End Class
