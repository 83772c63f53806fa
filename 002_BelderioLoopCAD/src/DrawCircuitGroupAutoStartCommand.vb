' Highlights, as the cursor moves, the open ends of unconnected circuits that line up with the end
' under the cursor. Start caches the start and end points of every unconnected circuit once.
' GetDragObjects then works only from that cache on each mouse move. SetupSnap and Finish are
' empty, so the displayed hints are the whole effect.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Application.Snap
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities


Public Class DrawCircuitGroupAutoStartCommand : Inherits PickSinglePointOperation


    ''' <summary>
    ''' Filled once in Start. GetDragObjects reads and copies it but never changes it.
    ''' </summary>
    Private CircuitStartPointCollection As PointCollection

    Public Overrides Sub Start()

        MyBase.Start()
        Me.CircuitStartPointCollection = GetCircuitStartPoints()
    End Sub

    Private Function GetCircuitStartPoints() As PointCollection
        Dim Unconnected As CircuitsCollection = App.AW.CurrentDocument.CurrentFloorplan.Circuits.UnConnectedCircuits
        Dim FinalCollection As New PointCollection

        For Each circuit As Circuit In Unconnected

            ' Each start and end point is added only if the collection does not already include
            ' it, so ends shared by circuits appear once.
            If Not FinalCollection.Includes(circuit.Polyline.StartPoint, -1.0) Then FinalCollection.Add(circuit.Polyline.StartPoint)
            If Not FinalCollection.Includes(circuit.Polyline.EndPoint, -1.0) Then FinalCollection.Add(circuit.Polyline.EndPoint)
        Next


        Return FinalCollection
    End Function

    Protected Overrides Function GetDragObjects(ByVal point As PointG, ByVal SnapResults As SnapResult) As DragObjectsCollection
        Dim DragObjectCollection As DragObjectsCollection = MyBase.GetDragObjects(point, SnapResults)


        Dim SnapVectorEndPoint As PointG = Me.CircuitStartPointCollection.NearestPOint(point, False)

        ' Hints appear only when the nearest end lies within the snap aperture. The aperture is
        ' converted from pixels to world length, so its reach is constant on screen.
        If Not SnapVectorEndPoint Is Nothing AndAlso
            point.DistancePointToPoint(SnapVectorEndPoint) < App.AW.CurrentDrawingViewport.LenghtInWorld(App.AW.Settings.SnapSettings.SNAPAPERATURERADIUSPIXELS) Then


            ' The nearest end is removed from a copy, leaving the cache intact, so the
            ' next-nearest end can be found.
            Dim SnapVectorCollection As PointCollection = CircuitStartPointCollection.CopyCollection
            SnapVectorCollection.Remove(SnapVectorEndPoint)
            Dim SecondSnapVectorEndPoint As PointG = SnapVectorCollection.NearestPOint(point, False)

            Dim CollinearArrangement As New PointCollection

            ' A line is drawn only if the two nearest ends are under 24 units apart. Every cached
            ' end within 2 units of that line, measured perpendicular to it, is then treated as
            ' collinear.
            If SnapVectorEndPoint.DistancePointToPoint(SecondSnapVectorEndPoint) < 24.0 Then
                Dim ApparantVector As New Vector(SnapVectorEndPoint, SecondSnapVectorEndPoint)
                DragObjectCollection.AddVector(ApparantVector)

                For Each CircuitEndPoint As PointG In CircuitStartPointCollection
                    If ApparantVector.DistancePerpendicularToPoint(CircuitEndPoint) < 2.0 Then
                        CollinearArrangement.Add(CircuitEndPoint)
                    End If
                Next
            End If

            ' sort the collinear points by their distance from the point
            CollinearArrangement = CollinearArrangement.SortByDistanceFromPoint(point)

            ' Walks the points nearest first and keeps each one whose distance to the point before
            ' it in this order is under 24. The previous point advances even when a point is
            ' dropped. With gaps of 10, 30 and 10, the first, second and fourth points are kept
            ' and the third is dropped.
            Dim LengthSortedCollinearVectors As New PointCollection
            Dim prevPoint As PointG = Nothing
            For Each CollinearPoint As PointG In CollinearArrangement
                If prevPoint Is Nothing Then
                    LengthSortedCollinearVectors.Add(CollinearPoint)
                Else
                    If CollinearPoint.DistancePointToPoint(prevPoint) < 24.0 Then
                        LengthSortedCollinearVectors.Add(CollinearPoint)
                    End If
                End If
                prevPoint = CollinearPoint
            Next

            For Each CollinearPoint As PointG In LengthSortedCollinearVectors
                DragObjectCollection.Add(New DragCircle(CollinearPoint, 3.0, Color.Green, 2))
            Next


        End If

        ' Set whether or not any hints were added.
        DragObjectCollection.UseOverlay = True

        Return DragObjectCollection
    End Function

    Public Overrides Sub Paint(ByVal Render As ViewRenderer)
    End Sub

    Public Overrides Sub Paint3D()
    End Sub

    Protected Overrides Sub SetupSnap()
    End Sub
    Protected Overrides Sub Finish()

    End Sub

    Protected Overrides Function ValidatePoint(ByVal point As PointG) As Boolean
        Return True
    End Function

End Class
