Namespace Belderio.CAD.Application

    Partial Public Class AddOnInfo
        ''' <summary>The maker's web site (host and path, without "http://").</summary>
        Public Property OEMWebSite As String = ""
    End Class

End Namespace
