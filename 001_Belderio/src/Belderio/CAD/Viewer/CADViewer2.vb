' Stand-in for the drawing engine's view control: a plain WinForms control that draws the
' drawing's 2D render list with GDI+, pans (middle button drag) and zooms (wheel) about the
' cursor, turns mouse positions into drawing coordinates and hands mouse and key input to
' the current operation or editor. A DWG background is read as an empty drawing (DWG
' entities are not decoded here) and the view says so in its corner.
Imports System.Drawing.Drawing2D
Imports Belderio.CAD.AutoCAD
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Renderers

Namespace Belderio.CAD.Application

    ''' <summary>Gives the renderer a view is painting with.</summary>
    Public Class ViewRenderEventArgs
        Inherits EventArgs

        Private m_renderer As ViewRenderer

        ''' <summary>Event data for the renderer.</summary>
        Public Sub New(ByVal renderer As ViewRenderer)
            m_renderer = renderer
        End Sub

        ''' <summary>The renderer, in drawing units.</summary>
        Public ReadOnly Property Renderer() As ViewRenderer
            Get
                Return m_renderer
            End Get
        End Property
    End Class

    ''' <summary>The drawing view.</summary>
    Public Class CADViewer2
        Inherits UserControl

#Region "Constants"
        ''' <summary>How much one wheel notch zooms.</summary>
        Public Const WheelZoomFactor As Double = 1.25
        ''' <summary>The margin ZoomExtents leaves on each side, as a fraction of the view.</summary>
        Public Const ExtentsMargin As Double = 0.05
#End Region

#Region "Variables"
        Private m_zoom As Double = 1
        Private m_center As PointF
        Private m_entities As New EntityList2D
        Private m_renderMode As Integer
        Private m_inputHandler As IViewInputHandler
        Private m_panStart As Point
        Private m_panning As Boolean

        ' background drawing
        Private m_dwgInfo As DWGInfo
        Private m_dwgEntities As New EntityList2D
        Private m_dwgLayers As New Dictionary(Of String, Boolean)
        Private m_dwgVisible As Boolean = True
        Private m_dwgInsert As PointF
        Private m_dwgScale As Double = 1
        Private m_dwgRotation As Double
        Private m_monochrome As Boolean
        Private m_monochromeColor As Color = Color.Gray
        Private m_mutedFactor As Double = 1
#End Region

#Region "Events"
        ''' <summary>Raised before the render list is drawn; render views' BeforePaint go here.</summary>
        Public Event BeforeRender As EventHandler(Of ViewRenderEventArgs)
        ''' <summary>Raised after the render list is drawn; views, commands and editors paint here.</summary>
        Public Event AfterRender As EventHandler(Of ViewRenderEventArgs)
#End Region

        ''' <summary>A view at scale 1 centred on the origin.</summary>
        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
        End Sub

#Region "Properties"
        ''' <summary>The render mode the form sets.</summary>
        Public Property RenderMode() As Integer
            Get
                Return m_renderMode
            End Get
            Set(ByVal value As Integer)
                m_renderMode = value
            End Set
        End Property

        ''' <summary>The render list drawn: the drawing's entities as the render views built them.</summary>
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Property Entities() As EntityList2D
            Get
                Return m_entities
            End Get
            Set(ByVal value As EntityList2D)
                m_entities = If(value, New EntityList2D)
                Invalidate()
            End Set
        End Property

        ''' <summary>The operation or editor that gets mouse and key input.</summary>
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Property InputHandler() As IViewInputHandler
            Get
                Return m_inputHandler
            End Get
            Set(ByVal value As IViewInputHandler)
                m_inputHandler = value
            End Set
        End Property

        ''' <summary>Pixels per drawing unit.</summary>
        Public Property Zoom() As Double
            Get
                Return m_zoom
            End Get
            Set(ByVal value As Double)
                If value <= 0 Or Double.IsNaN(value) Or Double.IsInfinity(value) Then Throw New ArgumentOutOfRangeException("value", "The zoom must be a positive number.")
                m_zoom = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The drawing point at the middle of the view.</summary>
        Public Property Center() As PointF
            Get
                Return m_center
            End Get
            Set(ByVal value As PointF)
                m_center = value
                Invalidate()
            End Set
        End Property
#End Region

#Region "Coordinates"
        ''' <summary>The matrix from drawing units to pixels of this view (drawing y points up).</summary>
        Public Function WorldToScreenMatrix() As Matrix
            Return GDIPlusRenderer.WorldToDevice(m_center, m_zoom, ClientRectangle)
        End Function

        ''' <summary>The drawing point under the pixel x, y.</summary>
        Public Function ScreenToWorld(ByVal x As Double, ByVal y As Double) As PointF
            Dim w As Rectangle = ClientRectangle
            Return New PointF(CSng(m_center.X + (x - w.Width / 2) / m_zoom), CSng(m_center.Y - (y - w.Height / 2) / m_zoom))
        End Function

        ''' <summary>The pixel of this view showing the drawing point (rounded).</summary>
        Public Function WorldToWindow(ByVal location As PointF) As Point
            Dim pts As PointF() = {location}
            WorldToScreenMatrix.TransformPoints(pts)
            Return System.Drawing.Point.Round(pts(0))
        End Function

        ''' <summary>Zooms by the factor keeping the drawing point under the pixel x, y in place.</summary>
        Public Sub ZoomAt(ByVal factor As Double, ByVal x As Double, ByVal y As Double)
            Dim before As PointF = ScreenToWorld(x, y)
            Zoom = m_zoom * factor
            Dim after As PointF = ScreenToWorld(x, y)
            Center = New PointF(m_center.X + before.X - after.X, m_center.Y + before.Y - after.Y)
        End Sub

        ''' <summary>Moves the drawing with the mouse by dx, dy pixels.</summary>
        Public Sub Pan(ByVal dx As Double, ByVal dy As Double)
            Center = New PointF(CSng(m_center.X - dx / m_zoom), CSng(m_center.Y + dy / m_zoom))
        End Sub

        ''' <summary>Fits the rectangle (drawing units) into the view with a margin.</summary>
        Public Sub ZoomExtents(ByVal extents As RectangleF)
            If extents.Width <= 0 And extents.Height <= 0 Then Return
            If ClientSize.Width <= 0 Or ClientSize.Height <= 0 Then Return
            Dim m As Matrix = GDIPlusRenderer.FitMatrix(extents, ClientRectangle, ExtentsMargin)
            m_zoom = m.Elements(0)
            Center = New PointF(extents.X + extents.Width / 2, extents.Y + extents.Height / 2)
        End Sub

        ''' <summary>Fits the render list, and the background drawing's extents, into the view.</summary>
        Public Sub ZoomExtents()
            Dim r As RectangleF = m_entities.BoundingRectangle
            Dim bg As RectangleF = BackgroundExtents()
            If Not bg.IsEmpty Then r = If(r.IsEmpty, bg, RectangleF.Union(r, bg))
            ZoomExtents(r)
        End Sub

        ''' <summary>
        ''' A renderer drawing straight on the view, for drawing between paints; the caller
        ''' disposes it.
        ''' </summary>
        Public Function GetRender() As ViewRenderer
            Return New ViewRenderer(CreateGraphics, WorldToScreenMatrix, ClientRectangle, True)
        End Function
#End Region

#Region "Painting"
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(ViewerSettings.Settings.BackColor)
            g.SmoothingMode = If(ViewerSettings.Settings.AntiAlias, SmoothingMode.AntiAlias, SmoothingMode.None)
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            Using r As New ViewRenderer(g, WorldToScreenMatrix, ClientRectangle)
                PaintBackground(r)
                RaiseEvent BeforeRender(Me, New ViewRenderEventArgs(r))
                m_entities.Render2D(r.Engine)
                RaiseEvent AfterRender(Me, New ViewRenderEventArgs(r))
            End Using
            MyBase.OnPaint(e)
        End Sub

        Private Sub PaintBackground(ByVal r As ViewRenderer)
            If m_dwgInfo Is Nothing Or Not m_dwgVisible Then Return
            Dim ents As EntityList2D = m_dwgEntities.Transform(BackgroundMatrix)
            If m_monochrome Then
                Dim c As Color = m_monochromeColor
                Dim mono As New EntityList2D
                For Each item In ents
                    mono.Add(item.ChangeColor(Function(x As Color) Color.FromArgb(x.A, c)))
                Next
                ents = mono
            Else
                ents = ents.FadeColor(m_mutedFactor)
            End If
            ents.Render2D(r.Engine)
            Using f As New Font("Arial", 8), b As New SolidBrush(Color.Gray)
                r.Engine.DrawDeviceText("Background " & IO.Path.GetFileName(m_dwgInfo.FileName) & ": DWG content is not read by this build's stand-in viewer", f, b, New PointF(4, ClientSize.Height - 4), ContentAlignment.BottomLeft, 0)
            End Using
        End Sub
#End Region

#Region "Input"
        Private Shared Function ShiftState() As Integer
            Dim s As Integer = 0
            If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then s += 1
            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then s += 2
            If (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then s += 4
            Return s
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            If e.Button = MouseButtons.Middle Then
                m_panning = True
                m_panStart = e.Location
                Return
            End If
            Dim w As PointF = ScreenToWorld(e.X, e.Y)
            If m_inputHandler IsNot Nothing Then m_inputHandler.MouseDown(e.Button, e.X, e.Y, w.X, w.Y)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If m_panning Then
                Pan(e.X - m_panStart.X, e.Y - m_panStart.Y)
                m_panStart = e.Location
                Return
            End If
            Dim w As PointF = ScreenToWorld(e.X, e.Y)
            If m_inputHandler IsNot Nothing Then m_inputHandler.MouseMove(e.Button, e.X, e.Y, w.X, w.Y)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button = MouseButtons.Middle And m_panning Then
                m_panning = False
                Return
            End If
            Dim w As PointF = ScreenToWorld(e.X, e.Y)
            If m_inputHandler IsNot Nothing Then m_inputHandler.MouseUp(e.Button, e.X, e.Y, w.X, w.Y)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            ZoomAt(Math.Pow(WheelZoomFactor, e.Delta / 120.0), e.X, e.Y)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If m_inputHandler IsNot Nothing Then m_inputHandler.KeyDown(e.KeyCode, ShiftState)
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            ' Arrow keys and Escape go to the operation rather than moving focus.
            Select Case keyData And Keys.KeyCode
                Case Keys.Left, Keys.Right, Keys.Up, Keys.Down, Keys.Escape, Keys.Enter
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function
#End Region

#Region "Background drawing"
        ''' <summary>
        ''' The matrix placing the background drawing: scaled by its unit length, turned by its
        ''' rotation (degrees, counter-clockwise), moved to its insert point.
        ''' </summary>
        Public Function BackgroundMatrix() As Matrix
            Return EntityList2D.MakeMatrix(m_dwgInsert.X, m_dwgInsert.Y, m_dwgScale, m_dwgScale, m_dwgRotation * Math.PI / 180)
        End Function

        ''' <summary>Places the background drawing at the insert point, scale and rotation (degrees).</summary>
        Public Sub SetBackgroundDrawingTransform(ByVal insertPoint As PointF, ByVal scale As Double, ByVal rotation As Double)
            m_dwgInsert = insertPoint
            m_dwgScale = scale
            m_dwgRotation = rotation
            Invalidate()
        End Sub

        ''' <summary>
        ''' Loads the DWG file as the background, or clears it for an empty name. The file must
        ''' start with a DWG version code (AC10..); its entities are not decoded, so it reads as
        ''' an empty drawing with layer 0.
        ''' </summary>
        Public Function SetBackgroundDrawing(ByVal filename As String) As DWGInfo
            If String.IsNullOrEmpty(filename) Then
                m_dwgEntities = New EntityList2D
                m_dwgLayers.Clear()
                m_dwgInfo = Nothing
                Invalidate()
                Return Nothing
            End If
            Dim head(5) As Byte
            Using fs As New IO.FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                If fs.Read(head, 0, 6) < 6 Then Throw New IO.InvalidDataException(filename & " is not a DWG file.")
            End Using
            Dim version As String = System.Text.Encoding.ASCII.GetString(head)
            If Not version.StartsWith("AC10") And Not version.StartsWith("AC2") Then Throw New IO.InvalidDataException(filename & " is not a DWG file.")
            ' The file is a drawing: the old one goes.
            m_dwgEntities = New EntityList2D
            m_dwgLayers.Clear()
            m_dwgLayers("0") = True
            m_dwgInfo = New DWGInfo(filename, version, m_dwgEntities.BoundingRectangle)
            Invalidate()
            Return m_dwgInfo
        End Function

        ''' <summary>The background drawing's extents placed in the drawing; empty with none.</summary>
        Public Function BackgroundExtents() As RectangleF
            If m_dwgInfo Is Nothing OrElse m_dwgInfo.Extents.IsEmpty Then Return RectangleF.Empty
            Dim r As RectangleF = m_dwgInfo.Extents
            Dim pts As PointF() = {r.Location, New PointF(r.Right, r.Top), New PointF(r.Right, r.Bottom), New PointF(r.Left, r.Bottom)}
            BackgroundMatrix.TransformPoints(pts)
            Return RectangleF.FromLTRB(pts.Min(Function(p) p.X), pts.Min(Function(p) p.Y), pts.Max(Function(p) p.X), pts.Max(Function(p) p.Y))
        End Function

        ''' <summary>The background drawing's layer names.</summary>
        Public Function GetLayerNames() As MainSheet.Collection(Of String)
            Dim names As New MainSheet.Collection(Of String)
            For Each name As String In m_dwgLayers.Keys
                names.Add(name)
            Next
            Return names
        End Function

        ''' <summary>Whether the layer is shown; False for a layer the drawing lacks.</summary>
        Public Function GetLayerVisible(ByVal layername As String) As Boolean
            Dim visible As Boolean
            Return m_dwgLayers.TryGetValue(layername, visible) AndAlso visible
        End Function

        ''' <summary>Shows or hides a layer of the background drawing.</summary>
        Public Sub SetLayerVisible(ByVal layername As String, ByVal value As Boolean)
            If m_dwgLayers.ContainsKey(layername) Then
                m_dwgLayers(layername) = value
                Invalidate()
            End If
        End Sub

        ''' <summary>Shows or hides the whole background drawing.</summary>
        Public Sub SetDrawingVisible(ByVal value As Boolean)
            m_dwgVisible = value
            Invalidate()
        End Sub

        ''' <summary>Draws the background in the one colour.</summary>
        Public Sub SetMonochromePalette(ByVal color As Color)
            m_monochrome = True
            m_monochromeColor = color
            Invalidate()
        End Sub

        ''' <summary>Draws the background in its colours faded to the factor (1 full, 0 white).</summary>
        Public Sub SetMutedPalette(ByVal factor As Double)
            m_monochrome = False
            m_mutedFactor = factor
            Invalidate()
        End Sub

        ''' <summary>The background drawing's snap points (line ends) placed in the drawing.</summary>
        Public Function DWGSnapPoints() As List(Of PointF)
            Dim result As New List(Of PointF)
            For Each item In m_dwgEntities.Transform(BackgroundMatrix)
                result.AddRange(item.Points)
            Next
            Return result
        End Function

        ''' <summary>The background drawing's line segments placed in the drawing.</summary>
        Public Function DWGSnapVectors() As VectorCollection
            Dim result As New VectorCollection
            For Each item In m_dwgEntities.Transform(BackgroundMatrix).FilterToLinesOnly
                Dim pts As PointF() = item.Points
                For i As Integer = 0 To pts.Length - 2
                    result.Add(New Vector(pts(i).X, pts(i).Y, pts(i + 1).X, pts(i + 1).Y))
                Next
            Next
            Return result
        End Function

        ''' <summary>
        ''' The background snap point nearest x, y; with no snap points a point at the far end of
        ''' the number range, so that no distance test accepts it.
        ''' </summary>
        Public Function SnapToDWG(ByVal x As Double, ByVal y As Double) As PointF
            Dim best As New PointF(Single.MaxValue, Single.MaxValue)
            Dim bestDistance As Double = Double.MaxValue
            For Each p As PointF In DWGSnapPoints()
                Dim d As Double = (p.X - x) * (p.X - x) + (p.Y - y) * (p.Y - y)
                If d < bestDistance Then
                    bestDistance = d
                    best = p
                End If
            Next
            Return best
        End Function
#End Region

    End Class

End Namespace
