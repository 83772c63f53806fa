Namespace Belderio.CAD.Application

    ''' <summary>Who uses the program: the name and company put on the files it writes.</summary>
    Public Class UserInformation
        ''' <summary>The user's first name.</summary>
        Public Property FirstName As String = ""
        ''' <summary>The user's last name.</summary>
        Public Property LastName As String = ""
        ''' <summary>The user's company.</summary>
        Public Property Company As String = ""
    End Class

    Partial Public Class ApplicationSettings

        Private m_UserInformation As New UserInformation

        ''' <summary>The user's name and company, as written into exported files.</summary>
        Public Property UserInformation As UserInformation
            Get
                Return m_UserInformation
            End Get
            Set(value As UserInformation)
                m_UserInformation = If(value, New UserInformation)
            End Set
        End Property

    End Class

End Namespace
