Imports System.Drawing.Drawing2D
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Rendering
Imports DataDynamics.ActiveReports

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' A part of a drawing printed on a page of a drawing report: the drawing (by ID) and the
    ''' rectangle of it shown, in world coordinates (an empty rectangle shows the whole drawing).
    ''' </summary>
    Public Class DrawingReportView

#Region "Fields"
        Private ReadOnly m_Name As String
        Private ReadOnly m_DrawingID As Guid
        Private ReadOnly m_Rectangle As RectangleF
        Private m_Drawing As CADDrawing
#End Region

        ''' <summary>A view named name of the drawing drawingID showing rectangle.</summary>
        Public Sub New(ByVal name As String, ByVal drawingID As Guid, ByVal rectangle As RectangleF)
            m_Name = name
            m_DrawingID = drawingID
            m_Rectangle = rectangle
        End Sub

        ''' <summary>A view named name of drawing showing rectangle.</summary>
        Public Sub New(ByVal name As String, ByVal drawing As CADDrawing, ByVal rectangle As RectangleF)
            Me.New(name, drawing.ID, rectangle)
            m_Drawing = drawing
        End Sub

#Region "Properties"
        ''' <summary>The view's name.</summary>
        Public ReadOnly Property Name As String
            Get
                Return m_Name
            End Get
        End Property

        ''' <summary>The ID of the drawing shown.</summary>
        Public ReadOnly Property DrawingID As Guid
            Get
                Return m_DrawingID
            End Get
        End Property

        ''' <summary>The part of the drawing shown; empty for all of it.</summary>
        Public ReadOnly Property Rectangle As RectangleF
            Get
                Return m_Rectangle
            End Get
        End Property

        ''' <summary>
        ''' The drawing shown: the one given, else the current document's floorplan or current
        ''' drawing with the ID; Nothing when there is none.
        ''' </summary>
        Public ReadOnly Property Drawing As CADDrawing
            Get
                If m_Drawing IsNot Nothing Then Return m_Drawing
                Dim doc = App.AW.CurrentDocument
                If doc Is Nothing Then Return Nothing
                Dim found As CADDrawing = doc.Floorplans.FirstOrDefault(Function(f) f.ID = m_DrawingID)
                If found Is Nothing AndAlso doc.CurrentDrawing IsNot Nothing AndAlso doc.CurrentDrawing.ID = m_DrawingID Then found = doc.CurrentDrawing
                Return found
            End Get
        End Property
#End Region

    End Class

    ''' <summary>The views a drawing report prints, one page each, in order.</summary>
    Public Class DrawingReportViewCollection
        Inherits System.Collections.ObjectModel.Collection(Of DrawingReportView)

        ''' <summary>An empty list.</summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' A whole-drawing view of each of drawings or, roomByRoom, a view of each room of them
        ''' (the rectangle round the room's outline).
        ''' </summary>
        Public Sub New(ByVal drawings As IEnumerable(Of CADDrawing), Optional ByVal roomByRoom As Boolean = False)
            For Each plan As CADDrawing In drawings
                If Not roomByRoom Then
                    Add(New DrawingReportView(plan.Name, plan, RectangleF.Empty))
                    Continue For
                End If
                For Each room In plan.Entities.OfType(Of Room)()
                    If room.Polygon Is Nothing OrElse room.Polygon.Points.Count < 3 Then Continue For
                    Add(New DrawingReportView(room.Name, plan, room.Polygon.BoundingRectangle.ToRectangleF()))
                Next
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Prints drawings, a page per view: the view's part of the drawing's render list (scaled by
    ''' the options' drawing scale, or fitted to the page), the title block the owner makes for the
    ''' drawing (CreateTitleBlock) and the footnote.
    ''' </summary>
    Public Class DrawingReport
        Inherits ActiveReport

        ''' <summary>Asks the owner for the title block report of a drawing.</summary>
        Public Class CreateTitleBlockEventAgs
            Inherits EventArgs

            Private ReadOnly m_Drawing As CADDrawing

            ''' <summary>Arguments for drawing.</summary>
            Public Sub New(ByVal drawing As CADDrawing)
                m_Drawing = drawing
            End Sub

            ''' <summary>The drawing printed.</summary>
            Public ReadOnly Property Drawing As CADDrawing
                Get
                    Return m_Drawing
                End Get
            End Property

            ''' <summary>The title block report; Nothing prints none.</summary>
            Public Property Report As ActiveReport
        End Class

        ''' <summary>Raised for each page when the options ask for a title block.</summary>
        Public Event CreateTitleBlock(ByVal sender As Object, ByVal e As CreateTitleBlockEventAgs)

#Region "Fields"
        ''' <summary>Pixels per paper inch of the drawing images.</summary>
        Private Const ImageDpi As Single = 150
        Private Const FootnoteHeight As Single = 0.4!
        Private Const TitleBlockHeight As Single = 1.5!

        Private ReadOnly m_Views As DrawingReportViewCollection
        Private ReadOnly m_Options As DrawingReportOptions
        Private m_Index As Integer
        Private m_Current As DrawingReportView
        Private WithEvents Detail As Detail
        Private WithEvents PageFooter As PageFooter
        Private ReadOnly DrawingPicture As New Picture With {.Name = "DrawingPicture", .SizeMode = SizeModes.Clip}
        Private ReadOnly TitleBlockReport As New SubReport With {.Name = "TitleBlockReport"}
        Private ReadOnly FootnoteLabel As New Label With {.Name = "FootnoteLabel", .Style = "font-size: 7pt"}
#End Region

        ''' <summary>A report of views printed with options.</summary>
        Public Sub New(ByVal views As DrawingReportViewCollection, ByVal options As DrawingReportOptions)
            m_Views = If(views, New DrawingReportViewCollection)
            m_Options = If(options, New DrawingReportOptions)

            If m_Options.PaperSize IsNot Nothing Then
                PageSettings.PaperWidth = m_Options.PaperSize.Width / 100.0F
                PageSettings.PaperHeight = m_Options.PaperSize.Height / 100.0F
            Else
                PageSettings.PaperWidth = 11
                PageSettings.PaperHeight = 8.5
            End If
            Dim m = m_Options.Margins
            PageSettings.Margins.Left = m.Left / 100.0F
            PageSettings.Margins.Right = m.Right / 100.0F
            PageSettings.Margins.Top = m.Top / 100.0F
            PageSettings.Margins.Bottom = m.Bottom / 100.0F
            PrintWidth = PageSettings.PaperWidth - PageSettings.Margins.Left - PageSettings.Margins.Right
            Dim printHeight = PageSettings.PaperHeight - PageSettings.Margins.Top - PageSettings.Margins.Bottom - FootnoteHeight

            Detail = New Detail With {.Name = "Detail", .Height = printHeight, .CanGrow = False, .NewPage = NewPage.After}
            Dim pictureHeight = If(m_Options.TitleBlock, printHeight - TitleBlockHeight, printHeight)
            DrawingPicture.Location = New PointF(0, 0)
            DrawingPicture.Size = New SizeF(PrintWidth, pictureHeight)
            TitleBlockReport.Location = New PointF(0, pictureHeight)
            TitleBlockReport.Size = New SizeF(PrintWidth, TitleBlockHeight)
            TitleBlockReport.Visible = m_Options.TitleBlock
            Detail.Controls.AddRange(New ARControl() {DrawingPicture, TitleBlockReport})

            PageFooter = New PageFooter With {.Name = "PageFooter", .Height = FootnoteHeight}
            FootnoteLabel.Location = New PointF(0, 0)
            FootnoteLabel.Size = New SizeF(PrintWidth, FootnoteHeight)
            PageFooter.Controls.Add(FootnoteLabel)

            Sections.Add(Detail)
            Sections.Add(PageFooter)
        End Sub

#Region "Properties"
        ''' <summary>The text at the bottom of every page.</summary>
        Public Property Footnote As String = ""

        ''' <summary>The views printed.</summary>
        Public ReadOnly Property Views As DrawingReportViewCollection
            Get
                Return m_Views
            End Get
        End Property
#End Region

#Region "Rendering"
        ''' <summary>The analysis views active in the main window's drawing view, or none.</summary>
        Private Shared Function ActiveRenderViews() As IEnumerable(Of IRenderView)
            Dim drawingView = TryCast(App.AW.MainForm?.LastDrawingView, DrawingViewBase)
            If drawingView Is Nothing Then Return Enumerable.Empty(Of IRenderView)()
            Return drawingView.ActiveRenderingViews.Cast(Of IRenderView)().ToList()
        End Function

        ''' <summary>
        ''' The picture of view on a page area of size (inches): its rectangle (the list's extent
        ''' when empty) centred, at the options' scale or fitted, grey when not printed in colour.
        ''' </summary>
        Public Function RenderView(ByVal view As DrawingReportView, ByVal list As EntityList2D, ByVal size As SizeF) As Bitmap
            Dim device As New Rectangle(0, 0, Math.Max(1, CInt(size.Width * ImageDpi)), Math.Max(1, CInt(size.Height * ImageDpi)))
            Dim bmp As New Bitmap(device.Width, device.Height)
            Dim world = If(view.Rectangle.IsEmpty, list.BoundingRectangle, view.Rectangle)
            Using g = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                If world.Width > 0 OrElse world.Height > 0 Then
                    Dim scale = m_Options.DefaultDrawingScale
                    Dim matrix As Matrix
                    If scale Is Nothing OrElse scale.FitsToPage Then
                        matrix = Renderers.GDIPlusRenderer.FitMatrix(world, device, 0.02)
                    Else
                        Dim center As New PointF(world.X + world.Width / 2, world.Y + world.Height / 2)
                        matrix = Renderers.GDIPlusRenderer.WorldToDevice(center, ImageDpi / scale.DrawingInchesPerPaperInch, device)
                    End If
                    Dim printed = If(m_Options.PrintColor, list, list.MuteColors(0))
                    Using r As New ViewRenderer(g, matrix, device)
                        printed.Render2D(r.Engine)
                    End Using
                End If
            End Using
            Return bmp
        End Function
#End Region

#Region "Report events"
        Private Sub DrawingReport_ReportStart(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ReportStart
            m_Index = 0
            m_Current = Nothing
        End Sub

        Private Sub DrawingReport_FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs) Handles Me.FetchData
            eArgs.EOF = m_Index >= m_Views.Count
            If eArgs.EOF Then Exit Sub
            m_Current = m_Views(m_Index)
            m_Index += 1
        End Sub

        Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
            Dim drawing = m_Current?.Drawing
            DrawingPicture.Image = Nothing
            TitleBlockReport.Report = Nothing
            If drawing Is Nothing Then Exit Sub
            ' The entities are labelled as the drawing view labels them before it draws, so that
            ' names and loads changed since in another view (Building Data) are printed.
            Dim drawingView = TryCast(App.AW.MainForm?.LastDrawingView, DrawingViewBase)
            If drawingView IsNot Nothing Then
                For Each entity As CADEntity In drawing.Entities
                    drawingView.PreRenderEntity(entity)
                Next
            End If
            DrawingPicture.Image = RenderView(m_Current, DrawingRenderList.Build(drawing, ActiveRenderViews()), DrawingPicture.Size)
            If m_Options.TitleBlock Then
                Dim args As New CreateTitleBlockEventAgs(drawing)
                RaiseEvent CreateTitleBlock(Me, args)
                TitleBlockReport.Report = args.Report
            End If
        End Sub

        Private Sub PageFooter_Format(ByVal sender As Object, ByVal e As EventArgs) Handles PageFooter.Format
            FootnoteLabel.Text = Footnote
        End Sub
#End Region

    End Class

End Namespace
