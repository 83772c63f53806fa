Imports Belderio.Library

Namespace Belderio.Quotation

    ''' <summary>
    ''' A message raised while a materials list is calculated, with how serious it is.
    ''' </summary>
    <Serializable()>
    Public Class MaterialsError

#Region "Fields"
        Private m_Description As String
        Private m_Severity As ErrorSeverity
#End Region

#Region "Constructors"
        ''' <summary>
        ''' A materials error with its text and severity.
        ''' </summary>
        Public Sub New(ByVal description As String, ByVal severity As ErrorSeverity)
            m_Description = description
            m_Severity = severity
        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' The text shown to the user.
        ''' </summary>
        Public Property Description As String
            Get
                Return m_Description
            End Get
            Set(ByVal value As String)
                m_Description = value
            End Set
        End Property

        ''' <summary>
        ''' How serious the error is.
        ''' </summary>
        Public Property Severity As ErrorSeverity
            Get
                Return m_Severity
            End Get
            Set(ByVal value As ErrorSeverity)
                m_Severity = value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' The error's text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return m_Description
        End Function

    End Class

    ''' <summary>
    ''' The errors raised while a materials list is calculated, in the order they were added.
    ''' </summary>
    <Serializable()>
    Public Class MaterialsErrorCollection
        Inherits Collections.ObjectModel.Collection(Of MaterialsError)

    End Class

End Namespace
