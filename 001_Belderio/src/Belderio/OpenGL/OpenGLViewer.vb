' Stand-in for the 3D view control: no 3D drawing engine is part of this build, so the view
' keeps its settings and model and paints a note saying that it shows nothing.
Imports Belderio.CAD.Rendering

Namespace Belderio.OpenGL

    ''' <summary>The 3D view.</summary>
    Public Class OpenGLViewer
        Inherits UserControl

        ''' <summary>How the mouse moves the view.</summary>
        Public Enum MotionModes
            Picking = 0
            Rotating = 1
            Panning = 2
            Zooming = 3
        End Enum

        ''' <summary>The smoothing filter.</summary>
        Public Enum AntiAliasQualityModes
            None = 0
            BoxFilter = 1
            CubicFilter = 2
        End Enum

        ''' <summary>Buffer depths of the drawing surface, in bits.</summary>
        Public Property AccumBits As Byte
        Public Property ColorBits As Byte = 32
        Public Property DepthBits As Byte = 16
        Public Property StencilBits As Byte
        ''' <summary>Camera angles (degrees), distance and offset.</summary>
        Public Property AngleY As Double
        Public Property AngleZ As Double
        Public Property DistanceToCamera As Double = 500
        Public Property OffsetX As Double
        Public Property OffsetY As Double
        Public Property OffsetZ As Double
        ''' <summary>Smoothing.</summary>
        Public Property AntiAlias As Boolean
        Public Property AntiAliasQuality As AntiAliasQualityModes
        ''' <summary>When the surface is checked, finished, made current and swapped.</summary>
        Public Property AutoCheckErrors As Boolean
        Public Property AutoFinish As Boolean
        Public Property AutoMakeCurrent As Boolean = True
        Public Property AutoSwapBuffers As Boolean = True
        ''' <summary>What the mouse does.</summary>
        Public Property Mode As MotionModes

        Private m_model As EntityList3D

        ''' <summary>The model shown.</summary>
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Property Model As EntityList3D
            Get
                Return m_model
            End Get
            Set(ByVal value As EntityList3D)
                m_model = value
                Invalidate()
            End Set
        End Property

        ''' <summary>A view with a resize-redrawn surface.</summary>
        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Using f As New Font("Arial", 8), b As New SolidBrush(If(BackColor.GetBrightness < 0.5, Color.LightGray, Color.DimGray)), sf As New StringFormat
                sf.Alignment = StringAlignment.Center
                sf.LineAlignment = StringAlignment.Center
                e.Graphics.DrawString("3D view not drawn in this build", f, b, ClientRectangle, sf)
            End Using
        End Sub
    End Class

End Namespace
