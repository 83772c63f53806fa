' Stand-in for the licence object of the IntelliLock licensing SDK, which no registry serves.
' It carries the outcome of the stand-in's local check; nothing in it grants a licence by itself.

Namespace IntelliLock.Licensing

''' <summary>
''' A checked licence: the status of the check overall, of a licence in an external assembly and of a
''' licence file on disk, and the licence data that was checked.
''' </summary>
Friend Class License
    Inherits System.ComponentModel.License

#Region "Variables"
    Private m_LicenseData As Byte() = New Byte() {}
#End Region

#Region "Properties"
    ''' <summary>
    ''' The status of the check, as the protected code's LicenseStatus value; NotChecked (0) until set.
    ''' </summary>
    Public Property LicenseStatus As Integer

    ''' <summary>
    ''' The status of a licence held in an external assembly; the stand-in looks for none, so it stays
    ''' NotChecked unless the code sets it.
    ''' </summary>
    Public Property LicenseStatus_ExternalAssembly As Integer

    ''' <summary>
    ''' The status of the licence file on disk, when the checked licence came from one.
    ''' </summary>
    Public Property LicenseStatus_HDD As Integer

    ''' <summary>
    ''' The licence data that was checked (signed content and signature); empty when there was none.
    ''' </summary>
    Friend Property LicenseData As Byte()
        Get
            Return m_LicenseData
        End Get
        Set(value As Byte())
            If value Is Nothing Then value = New Byte() {}
            m_LicenseData = value
        End Set
    End Property

    ''' <summary>
    ''' The checked licence data in Base64, the form in which the code saves it in a LicenseContext.
    ''' </summary>
    Public Overrides ReadOnly Property LicenseKey As String
        Get
            Return Convert.ToBase64String(m_LicenseData)
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Holds nothing to release; LicenseManager.Validate disposes every licence it is granted.
    ''' </summary>
    Public Overrides Sub Dispose()
    End Sub

End Class

End Namespace
