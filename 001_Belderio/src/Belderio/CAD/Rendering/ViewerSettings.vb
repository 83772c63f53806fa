' Part of the stand-in for the drawing engine: the graphics settings the viewer draws with.
' The program assigns them at start from its loaded application settings.

Namespace Belderio.CAD

    ''' <summary>The graphics settings of the drawing views.</summary>
    <Serializable()>
    Public Class GraphicsSettings

#Region "Variables"
        Private m_antiAlias As Boolean = True
        Private m_backColor As Color = Color.White
#End Region

        ''' <summary>Whether lines and text are drawn smoothed.</summary>
        Public Property AntiAlias() As Boolean
            Get
                Return m_antiAlias
            End Get
            Set(ByVal value As Boolean)
                m_antiAlias = value
            End Set
        End Property

        ''' <summary>The colour behind the drawing.</summary>
        Public Property BackColor() As Color
            Get
                Return m_backColor
            End Get
            Set(ByVal value As Color)
                m_backColor = value
            End Set
        End Property
    End Class

    ''' <summary>Holds the graphics settings every drawing view uses.</summary>
    Public NotInheritable Class ViewerSettings

        Private Shared m_settings As New GraphicsSettings

        Private Sub New()
        End Sub

        ''' <summary>The current graphics settings; never Nothing.</summary>
        Public Shared Property Settings() As GraphicsSettings
            Get
                Return m_settings
            End Get
            Set(ByVal value As GraphicsSettings)
                m_settings = If(value, New GraphicsSettings)
            End Set
        End Property
    End Class

End Namespace
