' Part of the stand-in for the drawing engine: what a 2D display entity needs from a renderer.
' The GDI+ renderer implements it; points are in drawing units.
Imports System.Drawing.Drawing2D

Namespace Belderio.CAD.Rendering

    ''' <summary>
    ''' The drawing calls 2D display entities make. Points are in drawing units; the renderer
    ''' maps them to the device.
    ''' </summary>
    Public Interface IEntityRenderer2D
        ''' <summary>Sets the pen for the lines that follow (width in screen pixels).</summary>
        Sub SetPen(ByVal color As Color, ByVal width As Single, ByVal dashStyle As DashStyle)
        ''' <summary>Sets the brush for the fills and text that follow.</summary>
        Sub SetBrush(ByVal color As Color)
        ''' <summary>Draws an open chain through the points with the pen.</summary>
        Sub DrawPolyline(ByVal points As PointF())
        ''' <summary>Draws a closed outline through the points with the pen.</summary>
        Sub DrawPolygon(ByVal points As PointF())
        ''' <summary>Fills the polygon with the colour, or with the brush when the colour is empty.</summary>
        Sub FillPolygon(ByVal points As PointF(), ByVal fillColor As Color)
        ''' <summary>Draws text of the height (drawing units) at the point with the brush colour.</summary>
        Sub DrawText(ByVal point As PointF, ByVal text As String, ByVal height As Single, ByVal alignment As ContentAlignment, ByVal fontName As String, ByVal style As FontStyle, ByVal angle As Single)
    End Interface

End Namespace
