Namespace Belderio.Library

    ''' <summary>
    ''' A long job that reports how far it has come and what it is doing.
    ''' </summary>
    Public Interface IProgressStatusProvider

        ''' <summary>Raised with both the percentage and the description.</summary>
        Event ProgressStatusChanged As EventHandler(Of ProgressStatusChangedEventArgs)

        ''' <summary>Raised when only the percentage changed.</summary>
        Event ProgressPercentChanged As EventHandler(Of ProgressPercentChangedEventArgs)

        ''' <summary>Raised when only the description changed.</summary>
        Event ProgressStatusDescriptionChanged As EventHandler(Of ProgressStatusDescriptionChangedEventArgs)

    End Interface

    ''' <summary>
    ''' Percentage done and the text describing the current step.
    ''' </summary>
    Public Class ProgressStatusChangedEventArgs
        Inherits EventArgs

        Private m_Percent As Integer
        Private m_StatusDescription As String

        Public Sub New(percent As Integer, statusDescription As String)
            m_Percent = percent
            m_StatusDescription = statusDescription
        End Sub

        ''' <summary>Percentage done, 0 to 100.</summary>
        Public ReadOnly Property Percent As Integer
            Get
                Return m_Percent
            End Get
        End Property

        ''' <summary>Text describing the current step.</summary>
        Public ReadOnly Property StatusDescription As String
            Get
                Return m_StatusDescription
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Percentage done.
    ''' </summary>
    Public Class ProgressPercentChangedEventArgs
        Inherits EventArgs

        Private m_Percent As Integer

        Public Sub New(percent As Integer)
            m_Percent = percent
        End Sub

        ''' <summary>Percentage done, 0 to 100.</summary>
        Public ReadOnly Property Percent As Integer
            Get
                Return m_Percent
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Text describing the current step.
    ''' </summary>
    Public Class ProgressStatusDescriptionChangedEventArgs
        Inherits EventArgs

        Private m_StatusDescription As String

        Public Sub New(statusDescription As String)
            m_StatusDescription = statusDescription
        End Sub

        ''' <summary>Text describing the current step.</summary>
        Public ReadOnly Property StatusDescription As String
            Get
                Return m_StatusDescription
            End Get
        End Property

    End Class

End Namespace
