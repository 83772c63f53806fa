' Stand-in for the DataDynamics ActiveReports viewer control: shows a report Document's pages one under
' another, scrolled, at a zoom.
Namespace DataDynamics.ActiveReports.Viewer

    ''' <summary>
    ''' A scrolling view of a report document's pages.
    ''' </summary>
    Public Class Viewer
        Inherits ScrollableControl

        Private m_Document As Document.Document
        Private m_Zoom As Single = 1

        ''' <summary>
        ''' Unlike the library's viewer control, this stub builds no toolbar of its own; it only
        ''' scrolls, zooms and paints every page one under another.
        ''' </summary>
        Public Sub New()
            DoubleBuffered = True
            AutoScroll = True
            BackColor = SystemColors.AppWorkspace
        End Sub

        ''' <summary>The document shown.</summary>
        Public Property Document() As Document.Document
            Get
                Return m_Document
            End Get
            Set(ByVal value As Document.Document)
                m_Document = value
                UpdateLayout()
            End Set
        End Property

        ''' <summary>Zoom factor; 1 shows pages at 96 pixels an inch.</summary>
        Public Property Zoom() As Single
            Get
                Return m_Zoom
            End Get
            Set(ByVal value As Single)
                m_Zoom = Math.Max(0.1F, value)
                UpdateLayout()
            End Set
        End Property

        Private ReadOnly Property Dpi() As Single
            Get
                Return 96 * m_Zoom
            End Get
        End Property

        Private Sub UpdateLayout()
            Dim w As Single = 0, h As Single = 10
            If m_Document IsNot Nothing Then
                For Each p As Document.Page In m_Document.Pages
                    w = Math.Max(w, p.Width * Dpi + 20)
                    h += p.Height * Dpi + 10
                Next
            End If
            AutoScrollMinSize = New Size(CInt(w), CInt(h))
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If m_Document Is Nothing Then Return
            Dim y As Single = 10 + AutoScrollPosition.Y
            For Each p As Document.Page In m_Document.Pages
                Dim state = e.Graphics.Save()
                e.Graphics.TranslateTransform(10 + AutoScrollPosition.X, y)
                p.Draw(e.Graphics, Dpi)
                e.Graphics.Restore(state)
                y += p.Height * Dpi + 10
            Next
        End Sub

    End Class

End Namespace
