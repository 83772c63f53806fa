' Hides circuit-area entities and draws, before each circuit and room is rendered, filled squares
' on their grid points. Each circuit segment's grid points are drawn in a lightened circuit color.
' Each room's floor panel draws its cached unheated points in gray and then its cached heated
' points in light salmon. IsEntityVisible and AfterRenderEntity both act on CircuitArea, so those
' entities contribute no geometry of their own. The private TextArea helper formats an area value
' as square feet.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Tools
Imports Belderio.Library
Imports Belderio.Units

Public Class CircuitHeatedAreaView
    Implements IRenderView

    Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint

    End Sub

    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing

    End Sub

    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity
        ' Empties the render list passed for a circuit area, discarding whatever was added for it.
        If TypeOf (entity) Is CircuitArea Then
            renderlist.Clear()
        End If
    End Sub

    Public Sub BeforePaint(renderer As ViewRenderer) Implements IRenderView.BeforePaint

    End Sub

    Public Function IsEntityVisible(entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
        ' Returns a boxed Boolean because the interface declares Object; only circuit areas are
        ' hidden.
        If TypeOf (entity) Is CircuitArea Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing

    End Sub

    Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity
        If TypeOf (entity) Is Circuit Then
            Dim circ As Circuit = entity
            ' The circuit color is converted to HLS and lightened by 0.7, so the grid fill stays
            ' paler than the circuit itself.
            Dim coly As New HLSColor(circ.Color)
            coly.LightenColor(0.7)
            Dim col As Color = coly.Color

            ' Brush and pen use the same color, so each square's fill and outline match; both
            ' styles apply to the polygons added after them.
            renderlist.Add(New CADBrushStyle(col))
            renderlist.Add(New CADPenStyle(col, 1.0))

            ' A circuit with no segments adds only the two style entries.
            If circ.Segments IsNot Nothing Then
                For Each seg As CircuitSegment In circ.Segments
                    For Each gridpt As PointG In seg.GridPoints
                        ' Half of the fine grid point size is passed as the square's extent around
                        ' each grid point.
                        renderlist.Add(New CADFilledPolygon(gridpt.SurroundingSquare(TubingAreaCalculator.FineGridPointSize / 2.0).Points.ToPointF))
                    Next
                Next
            End If

        End If

        If TypeOf (entity) Is Room Then
            Dim rm As Room = entity
            ' Style entries apply in list order, so gray covers the unheated squares and the later
            ' salmon brush covers the heated ones.
            renderlist.Add(New CADBrushStyle(Color.Gray))
            For Each gridpt As PointG In rm.FloorRadiantPanel.CachedUnheatedGridPoints
                renderlist.Add(New CADFilledPolygon(gridpt.SurroundingSquare(TubingAreaCalculator.UnheatedGridPointSize / 2.0).Points.ToPointF))
            Next
            renderlist.Add(New CADBrushStyle(Color.LightSalmon))
            For Each gridpt As PointG In rm.FloorRadiantPanel.CachedHeatedGridPoints
                ' Heated points use the unheated grid size too, so both sets of squares are drawn
                ' at the same scale.
                renderlist.Add(New CADFilledPolygon(gridpt.SurroundingSquare(TubingAreaCalculator.UnheatedGridPointSize / 2.0).Points.ToPointF))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Formats a numeric value or an area measure as square feet
    ''' </summary>
    Private Function TextArea(ByVal [object] As Object) As String
        Dim area As Measure(Of UnitArea) = Nothing

        ' A plain Double is read as square inches.
        If TypeOf ([object]) Is Double Then
            Dim value As Double = CDbl([object])
            area = value * UnitArea.Inches2
        End If

        If TypeOf ([object]) Is Measure(Of UnitArea) Then
            area = [object]
        ElseIf TypeOf ([object]) Is Measure(Of UnitGeneric) Then
            Dim v As Measure(Of UnitGeneric) = [object]
            If v.CompatibleWithUnits(UnitArea.Inches2) Then
                area = v
            End If
        End If

        ' For example, 144.0 becomes 144 in², which formats as 1.0 in square feet; any unmatched
        ' input, such as a string, gives "-".
        If area IsNot Nothing Then
            Return area.ToString(UnitArea.Feet2, "0.0")
        Else
            Return "-"
        End If
    End Function

    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Circuit Area"
        End Get
    End Property
End Class
