' Stand-in for the licence module type of the IntelliLock licensing SDK, which no registry serves.
' The protected code names it only as the type under which it saves licence data in a LicenseContext.

Namespace IntelliLock.Licensing

''' <summary>
''' The type a LicenseContext keeps the protected code's saved licence data under.
''' </summary>
Friend NotInheritable Class ILLicenseModule
End Class

End Namespace
