' Lets the user pick a point on a circuit and cuts a gap one drawing spacing long out of that
' circuit there, replacing it with up to two pieces. It reuses the point-picking flow of
' CircuitInsertPointOperation but builds its own snap segments, each one a circuit segment
' shortened by the spacing. While dragging, it previews the gap as an outline. The snap list
' depends on the document's spacing, so a spacing change event clears and rebuilds it. Finish
' splits only the first circuit found under the point, inside one undoable transaction.
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application

Public Class CircuitInsertGapOperation
    Inherits CircuitInsertPointOperation

    ''' <summary>
    ''' Held WithEvents so that the spacing-change handler below fires for the document defaults
    ''' captured in the constructor.
    ''' </summary>
    Private WithEvents m_RadiantSettings As CAD.Document.RadiantDesignDefaults

    Sub New()
        m_RadiantSettings = App.AW.CurrentDocument.RadiantDesignDefaults
    End Sub

    Private Sub m_RadiantSettings_CircuitDrawSpacingChanged(sender As Object, e As EventArgs) Handles m_RadiantSettings.CircuitDrawSpacingChanged
        ResetSnap()
    End Sub

    ''' <summary>
    ''' Clearing first matters: SetupSnap only appends, so without it the segments shortened by the
    ''' old spacing would stay alongside the new ones.
    ''' </summary>
    Public Sub ResetSnap()
        m_SnapData.SnapVectors.Clear()
        SetupSnap()
    End Sub

    ''' <summary>
    ''' The transaction is opened and committed even when no circuit lies under the point, so a
    ''' click off every circuit still commits an empty transaction.
    ''' </summary>
    Protected Overrides Sub Finish()

        App.AW.BeginTransaction("InsertGap")

        Dim newCircuit, newCircuit2 As Circuit
        newCircuit = Nothing
        newCircuit2 = Nothing
        Dim gapMade As Boolean = False

        For Each cir As Circuit In App.AW.CurrentDocument.CurrentFloorplan.Circuits

            If cir.Polyline.IsXYOnPolyLine(SelectedPoint.X, SelectedPoint.Y) Then
                ' Only the first segment containing the point is handled; Exit For leaves the loop
                ' whether or not the gap fitted.
                For Each tvector As Vector In cir.Polyline.SequentialVectorization
                    cir.OpenForWrite()
                    If tvector.IsPointOnVector(SelectedPoint) Then
                        Dim newGapVector As New Vector(SelectedPoint, GapSize)
                        Dim tVector2 As Vector = tvector
                        newGapVector.Rotate(SelectedPoint, tVector2.AngleRadians)

                        ' The gap must lie wholly on one segment; if it would cross a vertex, one
                        ' endpoint falls off tVector2, gapMade stays False and the circuit is left
                        ' whole.
                        If tVector2.IsPointOnVector(newGapVector.Point1) AndAlso tVector2.IsPointOnVector(newGapVector.Point2) Then
                            gapMade = True
                            Dim polyL As CAD.Geometry.PolylineCollection
                            ' The first split supplies the part before the gap as piece 0; the
                            ' second split, at the far end of the gap, supplies the part after it
                            ' as piece 1.
                            polyL = cir.Polyline.SplitPolyline(newGapVector.Point1)
                            If polyL.Count > 0 Then
                                newCircuit = New Circuit(polyL(0).Points)
                                cir.CopyPropertiesTo(newCircuit)
                            End If
                            polyL = cir.Polyline.SplitPolyline(newGapVector.Point2)
                            If polyL.Count > 1 Then
                                newCircuit2 = New Circuit(polyL(1).Points)
                                cir.CopyPropertiesTo(newCircuit2)
                            End If

                            ' A gap reaching either end of the polyline leaves nothing on that
                            ' side, so the piece for that side is dropped instead of being added.
                            If newGapVector.Point2.IsEqualTo(cir.Polyline.Points.LastPoint) Then
                                newCircuit2 = Nothing
                            End If
                            If newGapVector.Point1.IsEqualTo(cir.Polyline.Points.FirstPoint) Then
                                newCircuit = Nothing
                            End If


                        End If
                        Exit For
                    End If
                Next

                If newCircuit IsNot Nothing Then
                    cir.Floorplan.Entities.Add(newCircuit)
                End If
                If newCircuit2 IsNot Nothing Then
                    cir.Floorplan.Entities.Add(newCircuit2)
                End If

                ' The original is deleted only when the gap fitted on one segment.
                If gapMade Then
                    cir.Delete()
                End If

                Exit For

            End If
        Next
        App.AW.CommitTransaction()
    End Sub

    ''' <summary>
    ''' Read on each use, so a change to the document spacing applies to the next gap without
    ''' recreating the operation.
    ''' </summary>
    Private ReadOnly Property GapSize As Double
        Get
            Return SpacingWorld
        End Get
    End Property

    Protected Overrides Function GetDragObjects(point As CAD.Geometry.PointG, SnapResults As Snap.SnapResult) As DragObjectsCollection
        Dim dragObjects As New DragObjectsCollection
        ' VectorAtXY gives Nothing when the cursor is not over a snap segment, and the preview is
        ' then empty.
        Dim vect As CAD.Geometry.Vector = m_SnapData.SnapVectors.VectorAtXY(point.X, point.Y)
        If vect IsNot Nothing Then

            Dim newGapVector As New Vector(point.Clone, point.Clone)
            newGapVector.SetLength(GapSize)
            newGapVector.Rotate(point, vect.AngleRadians)
            dragObjects.AddVectors(newGapVector.BoundingPolygon(2).EdgeVectors)
        End If
        Return dragObjects
    End Function

    ''' <summary>
    ''' Converts the document's circuit spacing into world units of the current floorplan; both the
    ''' gap length and the snap shortening come from it.
    ''' </summary>
    Protected Overridable ReadOnly Property SpacingWorld() As Double
        Get
            Return App.AW.CurrentDocument.CurrentFloorplan.ConvertToWorld(App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing)
        End Get
    End Property


    Protected Overrides Sub SetupSnap()
        Dim offset As Double = SpacingWorld
        For Each p As Circuit In App.AW.CurrentDocument.CurrentFloorplan.Circuits
            For Each v As Vector In p.Polyline.SequentialVectorization
                Dim newV As Vector
                newV = v.Clone
                ' Example: a 100-unit segment with a spacing of 6 gives a 94-unit snap segment;
                ' the clone keeps the circuit's own segment unchanged.
                newV.SetLength(v.Length - offset)
                m_SnapData.SnapVectors.Add(newV)
            Next
        Next
        m_SnapData.ForceSnapToNearest = True
    End Sub

    ''' <summary>
    ''' MyBase here is CircuitInsertPointOperation, whose ValidatePoint accepts every point.
    ''' </summary>
    Protected Overrides Function ValidatePoint(point As CAD.Geometry.PointG) As Boolean
        Return MyBase.ValidatePoint(point)
    End Function
End Class
