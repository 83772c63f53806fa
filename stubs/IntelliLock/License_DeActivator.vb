' Stand-in for the deactivation class of the IntelliLock licensing SDK, which no registry serves, for
' the program part (002), whose DataSignHelper names it only as the type it hands LicenseCore.Decrypt.
' The framework part (001) holds its own License_DeActivator, which its code binds to instead.

Namespace IntelliLock.Licensing

''' <summary>
''' The type the program part's DataSignHelper passes with its signature checks.
''' </summary>
Friend NotInheritable Class License_DeActivator
End Class

End Namespace
