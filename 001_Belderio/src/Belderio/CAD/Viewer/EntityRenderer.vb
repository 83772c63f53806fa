' Part of the stand-in for the drawing engine: lets a render list be drawn through the
' renderer a command or editor is painting with, using that renderer's current pen and fill.
Imports System.Drawing.Drawing2D
Imports Belderio.CAD.Rendering

Namespace Belderio.CAD.Application

    ''' <summary>Draws 2D display entities through a view renderer.</summary>
    Public Class EntityRenderer
        Implements IEntityRenderer2D

        Private m_renderer As ViewRenderer

        ''' <summary>Draws through the renderer.</summary>
        Public Sub New(ByVal renderer As ViewRenderer)
            m_renderer = renderer
        End Sub

        Public Sub SetPen(ByVal color As Color, ByVal width As Single, ByVal dashStyle As DashStyle) Implements IEntityRenderer2D.SetPen
            m_renderer.Engine.SetPen(color, width, dashStyle)
        End Sub

        Public Sub SetBrush(ByVal color As Color) Implements IEntityRenderer2D.SetBrush
            m_renderer.Engine.SetBrush(color)
        End Sub

        Public Sub DrawPolyline(ByVal points As PointF()) Implements IEntityRenderer2D.DrawPolyline
            m_renderer.Engine.DrawPolyline(points)
        End Sub

        Public Sub DrawPolygon(ByVal points As PointF()) Implements IEntityRenderer2D.DrawPolygon
            m_renderer.Engine.DrawPolygon(points)
        End Sub

        Public Sub FillPolygon(ByVal points As PointF(), ByVal fillColor As Color) Implements IEntityRenderer2D.FillPolygon
            m_renderer.Engine.FillPolygon(points, fillColor)
        End Sub

        Public Sub DrawText(ByVal point As PointF, ByVal text As String, ByVal height As Single, ByVal alignment As ContentAlignment, ByVal fontName As String, ByVal style As FontStyle, ByVal angle As Single) Implements IEntityRenderer2D.DrawText
            m_renderer.Engine.DrawText(point, text, height, alignment, fontName, style, angle)
        End Sub
    End Class

    ''' <summary>
    ''' Receives the drawing view's mouse and key input: the current operation or editor.
    ''' Screen positions are pixels of the view; world positions are drawing units.
    ''' </summary>
    Public Interface IViewInputHandler
        ''' <summary>A mouse button went down.</summary>
        Sub MouseDown(ByVal Button As MouseButtons, ByVal xScreen As Long, ByVal yScreen As Long, ByVal xWorld As Double, ByVal yWorld As Double)
        ''' <summary>The mouse moved.</summary>
        Sub MouseMove(ByVal Button As MouseButtons, ByVal xScreen As Long, ByVal yScreen As Long, ByVal xWorld As Double, ByVal yWorld As Double)
        ''' <summary>A mouse button came up.</summary>
        Sub MouseUp(ByVal Button As MouseButtons, ByVal xScreen As Long, ByVal yScreen As Long, ByVal xWorld As Double, ByVal yWorld As Double)
        ''' <summary>A key went down; Shift holds 1 for Shift, 2 for Ctrl, 4 for Alt, added.</summary>
        Sub KeyDown(ByVal KeyCode As Keys, ByVal Shift As Integer)
    End Interface

End Namespace
