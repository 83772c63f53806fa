' Declares two integer-backed enums: one names the possible outcomes of a license check, the other
' names where a license is stored. Every member has an explicit number, so its integer value stays
' the same if members are reordered or added.
Option Strict On
Option Explicit On

Imports System.Reflection

Namespace IntelliLock.Licensing
<Obfuscation(Exclude:=True, ApplyToMembers:=True, StripAfterObfuscation:=True)> _
Friend Enum LicenseStatus As Integer
    ''' <summary>
    ''' Zero is also the value of a status field that was never assigned.
    ''' </summary>
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)> NotChecked = 0
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)> Licensed = 1
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)> EvaluationMode = 2
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)> EvaluationExpired = 3
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)> LicenseFileNotFound = 4
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)> HardwareNotMatched = 5
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)> InvalidSignature = 6
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)> ServerValidationFailed = 7
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)> Deactivated = 8
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)> Reactivated = 9
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)> FloatingLicenseUserExceeded = 10
    ''' <summary>
    ''' Twelve members cover 0 through 11 with no gaps; an integer outside that range still converts
    ''' to LicenseStatus without error but matches no member.
    ''' </summary>
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)> FloatingLicenseServerError = 11
End Enum

<Obfuscation(Exclude:=True, ApplyToMembers:=True, StripAfterObfuscation:=True)> _
Friend Enum LicenseLocation As Integer
    ''' <summary>
    ''' Being zero, Inbuilt is the value of any LicenseLocation field that was never assigned.
    ''' </summary>
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)> Inbuilt = 0
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)> ExternalAssembly = 1
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)> HDD = 2
End Enum

End Namespace
