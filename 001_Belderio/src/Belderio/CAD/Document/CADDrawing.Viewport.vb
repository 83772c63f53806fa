Namespace Belderio.CAD.Document

    ' The part of the drawing last shown on screen, which the current view report prints.
    Partial Public Class CADDrawing

        ''' <summary>
        ''' The world rectangle the drawing's view showed when last drawn (empty before it was
        ''' shown; not saved).
        ''' </summary>
        <NonSerialized()> Private m_LastViewport As RectangleF = RectangleF.Empty

        ''' <summary>The world rectangle the drawing's view showed when last drawn (empty before it was shown).</summary>
        Public Property LastViewport As RectangleF
            Get
                Return m_LastViewport
            End Get
            Set(value As RectangleF)
                m_LastViewport = value
            End Set
        End Property

    End Class

End Namespace
