' Part of the stand-in for the drawing engine: the 2D render list that entities and render
' views fill and the GDI+ renderer draws in order.
Imports System.Collections.ObjectModel
Imports System.Drawing.Drawing2D
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering.Entities2D

Namespace Belderio.CAD.Rendering

    ''' <summary>
    ''' An ordered list of 2D display entities. Style items (pen, brush) apply to the shape items
    ''' after them, so order matters.
    ''' </summary>
    Public Class EntityList2D
        Inherits Collection(Of Entity2D)

#Region "Adding"
        ''' <summary>Adds the items in order.</summary>
        Public Sub AddRange(ByVal items As IEnumerable(Of Entity2D))
            ' A copy first, so that a list can be added to itself.
            For Each item As Entity2D In items.ToList
                Add(item)
            Next
        End Sub

        ''' <summary>Adds one line for each vector.</summary>
        Public Sub AddLines(ByVal vectors As IEnumerable(Of Vector))
            For Each v As Vector In vectors
                Add(New CADLine(v))
            Next
        End Sub
#End Region

#Region "Derived lists"
        ''' <summary>
        ''' The smallest rectangle holding every point of the list, in drawing units; empty when
        ''' the list has no points.
        ''' </summary>
        Public ReadOnly Property BoundingRectangle() As RectangleF
            Get
                Dim first As Boolean = True
                Dim minX, minY, maxX, maxY As Single
                For Each item As Entity2D In Me
                    For Each p As PointF In item.Points
                        If first Then
                            minX = p.X : maxX = p.X : minY = p.Y : maxY = p.Y
                            first = False
                        Else
                            minX = Math.Min(minX, p.X) : maxX = Math.Max(maxX, p.X)
                            minY = Math.Min(minY, p.Y) : maxY = Math.Max(maxY, p.Y)
                        End If
                    Next
                Next
                If first Then Return RectangleF.Empty
                Return RectangleF.FromLTRB(minX, minY, maxX, maxY)
            End Get
        End Property

        ''' <summary>
        ''' The outlines only: lines, polylines, polygons, arcs and circles stay, fills become
        ''' their outlines, and styles and text are dropped, so the caller's pen draws them all.
        ''' </summary>
        Public Function FilterToLinesOnly() As EntityList2D
            Dim result As New EntityList2D
            For Each item As Entity2D In Me
                Dim outline As Entity2D = item.ToOutline
                If outline IsNot Nothing Then result.Add(outline)
            Next
            Return result
        End Function

        ''' <summary>A copy with every point passed through the matrix.</summary>
        Public Function Transform(ByVal matrix As Matrix) As EntityList2D
            Dim result As New EntityList2D
            For Each item As Entity2D In Me
                result.Add(item.Transform(matrix))
            Next
            Return result
        End Function

        ''' <summary>
        ''' A copy scaled about the origin, then turned by the rotation (radians,
        ''' counter-clockwise), then moved by the offset.
        ''' </summary>
        Public Function Transform(ByVal scale As Double, ByVal rotation As Double, Optional ByVal offset As PointF = Nothing) As EntityList2D
            Return Transform(MakeMatrix(offset.X, offset.Y, scale, scale, rotation))
        End Function

        ''' <summary>
        ''' A copy with each colour faded towards white: a factor of 1 keeps the colour, 0 gives
        ''' white.
        ''' </summary>
        Public Function FadeColor(ByVal factor As Double) As EntityList2D
            Return ChangeColors(Function(c As Color) Blend(c, Color.White, factor))
        End Function

        ''' <summary>
        ''' A copy with each colour's saturation cut to the factor: the colour is blended with the
        ''' grey of the same luminance (0.299 R + 0.587 G + 0.114 B); 1 keeps it, 0 gives grey.
        ''' </summary>
        Public Function MuteColors(ByVal factor As Double) As EntityList2D
            Return ChangeColors(Function(c As Color)
                                    Dim l As Integer = CInt(Math.Round(0.299 * c.R + 0.587 * c.G + 0.114 * c.B))
                                    Return Blend(c, Color.FromArgb(c.A, l, l, l), factor)
                                End Function)
        End Function

        Private Function ChangeColors(ByVal change As Func(Of Color, Color)) As EntityList2D
            Dim result As New EntityList2D
            For Each item As Entity2D In Me
                result.Add(item.ChangeColor(change))
            Next
            Return result
        End Function

        ''' <summary>target + (c - target) * factor per channel; alpha is kept.</summary>
        Private Shared Function Blend(ByVal c As Color, ByVal target As Color, ByVal factor As Double) As Color
            factor = Math.Max(0, Math.Min(1, factor))
            Return Color.FromArgb(c.A, CInt(target.R + (CInt(c.R) - target.R) * factor), CInt(target.G + (CInt(c.G) - target.G) * factor), CInt(target.B + (CInt(c.B) - target.B) * factor))
        End Function
#End Region

#Region "Rendering"
        ''' <summary>
        ''' Draws the list through the renderer, each point scaled by scaleX, scaleY, turned by
        ''' rotation (radians) and moved by offsetX, offsetY.
        ''' </summary>
        Public Sub Render2D(ByVal target As IEntityRenderer2D, Optional ByVal offsetX As Double = 0, Optional ByVal offsetY As Double = 0, Optional ByVal scaleX As Double = 1, Optional ByVal scaleY As Double = 1, Optional ByVal rotation As Double = 0)
            Dim items As IEnumerable(Of Entity2D) = Me
            If offsetX <> 0 Or offsetY <> 0 Or scaleX <> 1 Or scaleY <> 1 Or rotation <> 0 Then
                items = Transform(MakeMatrix(offsetX, offsetY, scaleX, scaleY, rotation))
            End If
            For Each item As Entity2D In items
                item.Render(target)
            Next
        End Sub

        ''' <summary>The matrix that scales, then rotates (radians), then translates.</summary>
        Friend Shared Function MakeMatrix(ByVal offsetX As Double, ByVal offsetY As Double, ByVal scaleX As Double, ByVal scaleY As Double, ByVal rotation As Double) As Matrix
            Dim m As New Matrix
            m.Translate(CSng(offsetX), CSng(offsetY))
            m.Rotate(CSng(rotation * 180 / Math.PI))
            m.Scale(CSng(scaleX), CSng(scaleY))
            Return m
        End Function
#End Region

    End Class

End Namespace
