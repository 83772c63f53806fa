''' <summary>
''' Creates a CircuitArea from a radiant area's outline and makes it the only selected object. The
''' source area comes from the constructor or, if none was given, from a selection holding exactly
''' one IRadiantArea. When a point was given, existing circuit areas are subtracted from the outline
''' and the result is narrowed to the single piece at that point. After Execute, the new area is
''' available through AddedCircuitArea.
''' </summary>
Public Class ConvertRoomToCircuitAreaCommand
    Inherits CAD.Application.CommandBase

    Private _area As CAD.Document.IRadiantArea
    Private _point As CAD.Geometry.PointG
    ''' <summary>
    ''' Set only when Execute adds an area; otherwise it stays Nothing.
    ''' </summary>
    Private _circuitArea As CAD.Document.CircuitArea

    Public Sub New()
    End Sub

    Public Sub New(ByVal area As CAD.Document.IRadiantArea)
        Me._area = area
    End Sub

    Public Sub New(ByVal area As CAD.Document.IRadiantArea, ByVal point As CAD.Geometry.PointG)
        Me._area = area
        Me._point = point
    End Sub

    Public ReadOnly Property AddedCircuitArea() As CAD.Document.CircuitArea
        Get
            Return _circuitArea
        End Get
    End Property

    Public Overrides ReadOnly Property Text() As String
        Get
            Return "Convert To Circuit Area"
        End Get
    End Property

    Public Overrides Sub Execute()
        Dim radiantArea As CAD.Document.IRadiantArea = Nothing
        If Me._area IsNot Nothing Then
            radiantArea = Me._area
        Else
            Dim roomEnts As CAD.Document.EntityCollection = CAD.Application.App.AW.CurrentDocument.SelectedObjects.FilterByInterface(GetType(CAD.Document.IRadiantArea))
            ' Zero or several selected radiant areas leave radiantArea as Nothing, so Execute does
            ' nothing.
            If roomEnts.Count = 1 Then
                radiantArea = roomEnts(0)
            End If
        End If

        If radiantArea IsNot Nothing Then
            CAD.Application.App.AW.BeginTransaction("Create Circuit Area")
            Dim newCircuitArea As New CAD.Document.CircuitArea

            Dim tempPolygon As CAD.Geometry.Polygon = radiantArea.Polygon.Clone
            tempPolygon.RemoveCollinearPoints()
            If Me._point IsNot Nothing Then
                ' Any exception during the subtraction is caught and ignored, so the full outline
                ' is used instead.
                Try
                    Dim polys As CAD.Geometry.PolygonCollection = CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.CircuitAreaEntities.Polygons
                    Dim newPolys As CAD.Geometry.PolygonCollection = tempPolygon.SubtractPolygons(polys)
                    newPolys = newPolys.PolygonsAtPoint(Me._point)
                    ' If the point lies in none of the remaining pieces, or in more than one, the
                    ' full outline is kept. For a room half covered by an existing circuit area,
                    ' with the point in the free half, the result is one piece: that free half.
                    If newPolys.Count = 1 Then
                        tempPolygon = newPolys(0)
                    End If
                Catch ex As Exception
                End Try
            End If

            newCircuitArea.Polygon = tempPolygon
            radiantArea.Drawing.Entities.Add(newCircuitArea)
            _circuitArea = newCircuitArea
            ' The selection is reset to hold only the newly added circuit area.
            CAD.Application.App.AW.CurrentDocument.SelectedObjects.Clear()
            CAD.Application.App.AW.CurrentDocument.SelectedObjects.Add(newCircuitArea)
            CAD.Application.App.AW.CommitTransaction()
        End If
    End Sub
End Class
