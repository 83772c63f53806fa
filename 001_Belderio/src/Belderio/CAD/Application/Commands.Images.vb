Namespace Belderio.CAD.Application

    Partial Public Class CommandRouter

        Private m_Image As System.Drawing.Image

        ''' <summary>A command routed to handler, shown with image (which may be Nothing).</summary>
        Public Sub New(ByVal text As String, ByVal handler As RoutedCommand, ByVal image As System.Drawing.Image)
            m_Text = text
            m_Handler = handler
            m_Image = image
        End Sub

        ''' <summary>The image the command was made with, or Nothing.</summary>
        Public Overrides ReadOnly Property SmallImage As System.Drawing.Image
            Get
                Return m_Image
            End Get
        End Property
    End Class

    Partial Public Class StartOperationCommand

        Private m_Image As System.Drawing.Image

        ''' <summary>Starts operation, shown with image (which may be Nothing); on top of the running one when asked.</summary>
        Public Sub New(ByVal operation As DrawingOperationBase, ByVal text As String, ByVal image As System.Drawing.Image, ByVal asSubOperation As Boolean)
            m_Operation = operation
            m_Text = text
            m_Image = image
            m_AsSubOperation = asSubOperation
        End Sub

        ''' <summary>The image the command was made with, or Nothing.</summary>
        Public Overrides ReadOnly Property SmallImage As System.Drawing.Image
            Get
                Return m_Image
            End Get
        End Property
    End Class

End Namespace
