' Stand-in for the licence status values of the IntelliLock licensing SDK, which no registry serves.
' The protected code declares its own LicenseStatus enum (001's System.ComponentModel.License.vb) in its
' own assembly, out of this one's sight; these are the same values, for the stand-in's own checks.

Namespace IntelliLock.Licensing

''' <summary>
''' The outcome of a licence check, with the values of the protected code's LicenseStatus.
''' </summary>
Friend Enum LicenseStatus As Integer
    NotChecked = 0
    Licensed = 1
    LicenseFileNotFound = 4
    InvalidSignature = 6
End Enum

End Namespace
