' Defines the rubber-band shapes drawn while an operation or editor follows the mouse, and the
' collection that holds them. Each shape keeps its geometry, colour and pen width, and supplies
' Render, which sets the renderer's pen and then draws, and Translate, which moves the geometry.
' DragObjectsCollection gathers the shapes. It renders or moves all of them in the order they were
' added, so that the whole rubber band can be drawn or shifted with one call.
Imports System.Drawing.Drawing2D
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' A shape drawn over the drawing while an operation or editor follows the mouse (rubber band).
    ''' </summary>
    Public MustInherit Class DragObjectBase
        ''' <summary>Draws the shape.</summary>
        Public MustOverride Sub Render(ByVal renderer As ViewRenderer)
        ''' <summary>Moves the shape by dx, dy.</summary>
        Public MustOverride Sub Translate(ByVal dx As Double, ByVal dy As Double)
    End Class

    ''' <summary>A line drawn with a colour, width and optional dash style (a DashStyle value).</summary>
    Public Class DragVector
        Inherits DragObjectBase

        ''' <summary>
        ''' An omitted colour arrives as the empty Color, the default of the structure, and is drawn
        ''' black. An omitted dashStyle of 0 casts to DashStyle.Solid.
        ''' </summary>
        Public Sub New(ByVal vector As Vector, Optional ByVal color As Color = Nothing, Optional ByVal width As Single = 1, Optional ByVal dashStyle As Integer = 0)
            Me.Vector = vector
            Me.Color = If(color.IsEmpty, Color.Black, color)
            Me.Width = width
            Me.DashStyle = CType(dashStyle, DashStyle)
        End Sub

        Public Property Vector As Vector
        Public Property Color As Color
        Public Property Width As Single
        Public Property DashStyle As DashStyle

        Public Overrides Sub Render(ByVal renderer As ViewRenderer)
            ' The renderer keeps pen state between calls, so each shape sets its own pen first;
            ' otherwise it would draw with whatever pen the previous shape left.
            renderer.SetPen(Color, Width, DashStyle)
            renderer.DrawVector(Vector)
        End Sub

        Public Overrides Sub Translate(ByVal dx As Double, ByVal dy As Double)
            Vector.Translate(dx, dy)
        End Sub
    End Class

    ''' <summary>An arc drawn with a colour and width.</summary>
    Public Class DragArc
        Inherits DragObjectBase

        Public Sub New(ByVal arc As Arc, ByVal color As Color, ByVal width As Single)
            Me.Arc = arc
            Me.Color = color
            Me.Width = width
        End Sub

        Public Property Arc As Arc
        Public Property Color As Color
        Public Property Width As Single

        Public Overrides Sub Render(ByVal renderer As ViewRenderer)
            renderer.SetPen(Color, Width)
            ' The sweep is passed in degrees, as the renderer's DrawArc takes it for the circle (0
            ' to 360).
            renderer.DrawArc(Arc.Center.ToPointF(), Arc.Radius, Arc.StartAngle, Arc.SweepAngleDegrees)
        End Sub

        Public Overrides Sub Translate(ByVal dx As Double, ByVal dy As Double)
            ' Only the centre moves; the radius and the start and sweep angles stay the same, so
            ' the arc keeps its shape.
            Arc.Center.Translate(dx, dy)
        End Sub
    End Class

    ''' <summary>A circle drawn with a colour and width.</summary>
    Public Class DragCircle
        Inherits DragObjectBase

        Public Sub New(ByVal center As PointG, ByVal radius As Double, ByVal color As Color, ByVal width As Single)
            ' The centre is taken as Clone(), and Translate then moves that copy.
            Me.Center = center.Clone()
            Me.Radius = radius
            Me.Color = color
            Me.Width = width
        End Sub

        Public Property Center As PointG
        Public Property Radius As Double
        Public Property Color As Color
        Public Property Width As Single

        Public Overrides Sub Render(ByVal renderer As ViewRenderer)
            renderer.SetPen(Color, Width)
            ' A full circle is drawn as an arc from 0 through 360 degrees.
            renderer.DrawArc(Center.ToPointF(), Radius, 0, 360)
        End Sub

        Public Overrides Sub Translate(ByVal dx As Double, ByVal dy As Double)
            Center.Translate(dx, dy)
        End Sub
    End Class

    ''' <summary>A polyline drawn in black.</summary>
    Public Class DragPolyline
        Inherits DragObjectBase

        Public Sub New(ByVal polyline As Polyline)
            Me.Polyline = polyline
        End Sub

        Public Property Polyline As Polyline

        Public Overrides Sub Render(ByVal renderer As ViewRenderer)
            renderer.SetPen(Color.Black, 1)
            renderer.DrawPolyline(Polyline)
        End Sub

        Public Overrides Sub Translate(ByVal dx As Double, ByVal dy As Double)
            ' Moving the point collection moves every vertex by the same dx, dy.
            Polyline.Points.Translate(dx, dy)
        End Sub
    End Class

    ''' <summary>
    ''' A text of a height in screen pixels, with its middle at a point (or, when not centred, its
    ''' top left corner).
    ''' </summary>
    Public Class DragText
        Inherits DragObjectBase

        Public Sub New(ByVal text As String, ByVal height As Single, ByVal point As PointG, Optional ByVal centered As Boolean = True)
            Me.Text = text
            Me.Height = height
            Me.Point = point.Clone()
            Me.Centered = centered
        End Sub

        Public Property Text As String
        Public Property Height As Single
        Public Property Point As PointG
        Public Property Centered As Boolean

        Public Overrides Sub Render(ByVal renderer As ViewRenderer)
            ' The height is kept at 1 pixel or more, so a Height of 0 or below still gives a valid
            ' font. The font is created and disposed on every Render.
            Using font As New Font(SystemFonts.DefaultFont.FontFamily, Math.Max(1.0F, Height), GraphicsUnit.Pixel)
                Dim x = CSng(Point.X), y = CSng(Point.Y)
                renderer.DrawString(Text, font, Color.Black, x, y)
            End Using
        End Sub

        Public Overrides Sub Translate(ByVal dx As Double, ByVal dy As Double)
            Point.Translate(dx, dy)
        End Sub
    End Class

    ''' <summary>A measured line: the line, with its text at its middle.</summary>
    Public Class DragDimension
        Inherits DragObjectBase

        Public Sub New(ByVal vector As Vector, ByVal text As String, ByVal above As Boolean)
            Me.Vector = vector
            Me.Text = text
            Me.Above = above
        End Sub

        Public Property Vector As Vector
        Public Property Text As String
        Public Property Above As Boolean

        Public Overrides Sub Render(ByVal renderer As ViewRenderer)
            If Vector Is Nothing Then Exit Sub
            ' The measured line is dotted dim grey, whatever the shapes drawn before it used.
            renderer.SetPen(Color.DimGray, 1, DashStyle.Dot)
            renderer.DrawVector(Vector)
            ' The text is drawn 12 pixels high at the middle of the line, through a DragText made
            ' only for this call.
            Call New DragText(Text, 12, Vector.GetMidPoint()).Render(renderer)
        End Sub

        Public Overrides Sub Translate(ByVal dx As Double, ByVal dy As Double)
            Vector.Translate(dx, dy)
        End Sub
    End Class

    ''' <summary>
    ''' The shapes an operation or editor draws while following the mouse.
    ''' </summary>
    Public Class DragObjectsCollection
        Inherits System.Collections.ObjectModel.Collection(Of DragObjectBase)

        ''' <summary>Adds a line.</summary>
        Public Sub AddVector(ByVal vector As Vector, Optional ByVal width As Single = 1, Optional ByVal color As Color = Nothing)
            ' DragVector takes colour before width, while this method takes width before colour.
            ' The arguments are swapped here on purpose; keep that order if either signature
            ' changes.
            Add(New DragVector(vector, color, width))
        End Sub

        ''' <summary>Adds a line for each vector.</summary>
        Public Sub AddVectors(ByVal vectors As IEnumerable(Of Vector), Optional ByVal width As Single = 1, Optional ByVal color As Color = Nothing)
            ' A Nothing sequence adds nothing, rather than failing in For Each.
            If vectors Is Nothing Then Exit Sub
            For Each v In vectors
                AddVector(v, width, color)
            Next
        End Sub

        ''' <summary>Adds every shape of other.</summary>
        Public Sub AddRange(ByVal other As DragObjectsCollection)
            If other Is Nothing Then Exit Sub
            ' other is enumerated as a list taken first, so calling AddRange(Me) does not change
            ' the collection it is reading. In that case every shape is added a second time, and a
            ' collection of 3 becomes 6.
            For Each o In other.ToList()
                Add(o)
            Next
        End Sub

        ''' <summary>Moves every shape by dx, dy.</summary>
        Public Sub Translate(ByVal dx As Double, ByVal dy As Double)
            For Each o In Me
                o.Translate(dx, dy)
            Next
        End Sub

        ''' <summary>Draws every shape.</summary>
        Public Sub Render(ByVal renderer As ViewRenderer)
            ' Shapes render in the order they were added, so a later shape draws over an earlier
            ' one.
            For Each o In Me
                o.Render(renderer)
            Next
        End Sub
    End Class

End Namespace
