Imports Belderio.CAD.Rendering.Entities2D

Namespace Belderio.CAD.Rendering

    ''' <summary>
    ''' Small symbols as render lists, centred on the origin and about 2 units across, to be
    ''' scaled, turned and moved with EntityList2D.Transform. They carry no styles: the pen and
    ''' brush before them apply.
    ''' </summary>
    Public NotInheritable Class Shapes2D

        Private Sub New()
        End Sub

        ''' <summary>A square from -1 to 1, filled and outlined.</summary>
        Public Shared ReadOnly Property FilledRectangle() As EntityList2D
            Get
                Dim pts As PointF() = {New PointF(-1, -1), New PointF(1, -1), New PointF(1, 1), New PointF(-1, 1)}
                Dim l As New EntityList2D
                l.Add(New CADFilledPolygon(pts))
                l.Add(New CADPolygon(pts))
                Return l
            End Get
        End Property

        ''' <summary>The outline of a square from -1 to 1 with corners rounded to a radius of 0.25.</summary>
        Public Shared ReadOnly Property RoundedSquare() As EntityList2D
            Get
                Const r As Single = 0.25F
                Const c As Single = 1 - r
                Dim pts As New List(Of PointF)
                Dim corners As PointF() = {New PointF(c, c), New PointF(-c, c), New PointF(-c, -c), New PointF(c, -c)}
                For i As Integer = 0 To 3
                    pts.AddRange(CADArc.ArcPoints(corners(i), r, i * Math.PI / 2, Math.PI / 2))
                Next
                Dim l As New EntityList2D
                l.Add(New CADPolygon(pts.ToArray))
                Return l
            End Get
        End Property

        ''' <summary>A filled arrow from -1 to 1 along x, pointing towards +x, its head 0.8 long.</summary>
        Public Shared ReadOnly Property FilledArrow() As EntityList2D
            Get
                Dim l As New EntityList2D
                l.Add(New CADFilledPolygon(New PointF() {New PointF(-1, -0.1F), New PointF(0.2F, -0.1F), New PointF(0.2F, -0.4F), New PointF(1, 0), New PointF(0.2F, 0.4F), New PointF(0.2F, 0.1F), New PointF(-1, 0.1F)}))
                Return l
            End Get
        End Property
    End Class

End Namespace
