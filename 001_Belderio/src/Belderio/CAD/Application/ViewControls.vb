Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The drawing's settings panel: the user's snap settings (aperture, angle step, grid), edited in
    ''' a property grid and kept with the user's settings.
    ''' </summary>
    Public Class CADSettings
        Inherits UserControl

        Private ReadOnly m_Grid As New PropertyGrid

        Public Sub New()
            m_Grid.Dock = DockStyle.Fill
            m_Grid.ToolbarVisible = False
            Me.Controls.Add(m_Grid)
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            m_Grid.SelectedObject = App.AW.Settings.SnapSettings
        End Sub
    End Class

    ''' <summary>
    ''' The north arrow drawn in a corner of the drawing, turned by Angle (degrees, counter-clockwise
    ''' from up).
    ''' </summary>
    Public Class NorthIndicatorControl
        Inherits UserControl

        Private m_Angle As Double

        Public Sub New()
            Me.SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
            Me.BackColor = Color.Transparent
        End Sub

        ''' <summary>The direction of north, in degrees counter-clockwise from the top of the screen.</summary>
        Public Property Angle As Double
            Get
                Return m_Angle
            End Get
            Set(ByVal value As Double)
                m_Angle = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The arrow's tip, base corners and letter position for the control's size.</summary>
        Friend Function ArrowPoints() As PointF()
            Dim cx = Me.Width / 2.0, cy = Me.Height / 2.0
            Dim r = Math.Min(cx, cy) * 0.8
            Dim a = (90.0 + m_Angle) * Math.PI / 180.0
            Dim at = Function(angle As Double, length As Double) New PointF(CSng(cx + length * Math.Cos(angle)), CSng(cy - length * Math.Sin(angle)))
            Return {at(a, r), at(a + Math.PI * 0.8, r * 0.6), at(a - Math.PI * 0.8, r * 0.6)}
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            e.Graphics.FillPolygon(Brushes.Black, ArrowPoints())
            Using f As New Font(Me.Font.FontFamily, 8.0!, FontStyle.Bold)
                Dim tip = ArrowPoints()(0)
                e.Graphics.DrawString("N", f, Brushes.Black, tip.X - 5, tip.Y - 2)
            End Using
        End Sub
    End Class

End Namespace
