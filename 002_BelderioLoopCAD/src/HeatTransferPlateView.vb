' Draws heat transfer plates along a room's exposed radiant tubing where the tubing runs in
' joists, and labels the room with a plate count. Everything happens in BeforeRenderEntity; the
' other interface members are empty or return fixed values. Each circuit segment's path is
' filleted and then split by the floorplan's joist lines. Each piece is then divided into
' plate-sized spans and drawn as filled polygons. A polygon collection shared across the room's
' segments makes sure plates never overlap.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Geometry
Public Class HeatTransferPlateView
    Implements IRenderView

    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity
    End Sub

    ''' <summary>
    ''' Only rooms whose panel structure has tubing in joists with heat transfer plates get any
    ''' drawing. Every other entity is passed over.
    ''' </summary>
    Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity
        If TypeOf entity Is Room Then
            Dim currentRoom As Room = entity
            Dim polygonCollection As New PolygonCollection

            If currentRoom.FloorRadiantPanel.RadiantPanel.PanelStructure.IsTubingInJoists AndAlso currentRoom.FloorRadiantPanel.RadiantPanel.PanelStructure.TubingLayer.HasHeatTransferPlates Then

                ' Plate sizes are taken in inches, so the spacing values and the 6 used for the
                ' fillet are in the same inch units.
                Dim PlateSpacing As Double = 1
                Dim PlateWidth = currentRoom.FloorRadiantPanel.RadiantPanel.PanelStructure.TubingLayer.HeatTransferPlate.Width.ConvertTo(Units.UnitLength.Inches)
                Dim PlateLength = currentRoom.FloorRadiantPanel.RadiantPanel.PanelStructure.TubingLayer.HeatTransferPlate.Length.ConvertTo(Units.UnitLength.Inches)

                PlateSpacing = 2
                Dim TotalPlateLength As Double = 0

                ' Segments that are below or covered get no plates. The collision set and the
                ' running plate length span all the remaining segments of the room.
                For Each circuitSegment In currentRoom.FloorRadiantPanel.CircuitSegments
                    If circuitSegment.IsBelow = False And circuitSegment.IsCovered = False Then
                        Dim newVectorCollection As New VectorCollection
                        ' Filleting a clone keeps any change Fillet makes off the segment's own
                        ' polyline.
                        Dim filletPolyline = circuitSegment.Polyline.Clone()
                        filletPolyline.Fillet(6)

                        For Each fv As Vector In filletPolyline.FilletVectors
                            newVectorCollection.Add(fv)
                        Next

                        Dim interruptedJoistVectors = newVectorCollection.CutVectors(currentRoom.Floorplan.JoistAreas.AllJoistVectors)

                        renderlist.Add(New CADPenStyle(Color.Black, 1))
                        renderlist.Add(New CADBrushStyle(Color.LightGray))

                        For Each joistArea In interruptedJoistVectors
                            ' A piece is plated only if it is longer than half a plate plus one
                            ' gap. For example, with 24-inch plates a piece must exceed 12 + 2 =
                            ' 14 inches.
                            If joistArea.Length > (PlateLength / 2) + PlateSpacing Then

                                Dim subjoistvectors = joistArea.SubdivideToLengths(PlateLength + PlateSpacing, 1)
                                For Each subjoistarea In subjoistvectors
                                    ' Each span is shortened from Point1 by the spacing, so a
                                    ' 26-inch span for a 24-inch plate leaves a 2-inch gap before
                                    ' the next one.
                                    subjoistarea.SetLengthFromEndPoint(subjoistarea.Point1, subjoistarea.Length - PlateSpacing)

                                    Dim plate = subjoistarea.BoundingPolygon(PlateWidth)

                                    ' A plate that overlaps any plate already placed in this room
                                    ' is dropped. It adds nothing to the count.
                                    If polygonCollection.IntersectsWithAny(plate, False) = False Then
                                        polygonCollection.Add(plate)

                                        Dim plt = New CADFilledPolygon(plate.Points.ToPointF)
                                        renderlist.Add(plt)
                                        TotalPlateLength += subjoistarea.Length

                                    End If
                                Next
                            End If
                        Next


                    End If
                Next
                ' The Double-to-Integer conversion rounds to the nearest whole number, with ties
                ' going to even. For example, 60 inches of 24-inch plates gives 2.5, which becomes
                ' 2.
                Dim PlateCount As Integer = TotalPlateLength / PlateLength

                ' Add a background shape at the room centre for the count text
                renderlist.Add(New CADBrushStyle(Color.Azure))
                ' The azure backdrop is drawn first so that the black count text, centred on the
                ' same centroid, lands on top of it.
                renderlist.Add(New CADFilledPolygon(New Polygon(currentRoom.Polygon.Centroid, 12, 8).Points.ToPointF))

                renderlist.Add(New CADBrushStyle(Color.Black))

                renderlist.Add(New CADText(currentRoom.Polygon.Centroid.ToPointF, PlateCount.ToString, 10, ContentAlignment.MiddleCenter, "ARIAL", FontStyle.Regular))
            End If

        End If
    End Sub

    ''' <summary>
    ''' No entity is hidden by this view.
    ''' </summary>
    Public Function IsEntityVisible(entity As CADEntity) Implements IRenderView.IsEntityVisible
        Return True
    End Function

    Private ReadOnly Property Name() As String Implements IRenderView.Name
        Get
            Return "Heat Transfer Plates"
        End Get
    End Property


    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing

    End Sub

    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing

    End Sub

    Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint
    End Sub

    Public Sub BeforePaint(renderer As ViewRenderer) Implements IRenderView.BeforePaint
    End Sub
End Class
