Imports System.Runtime.CompilerServices

Namespace Belderio.EnumHelper

    ''' <summary>
    ''' <see cref="EnumHelper.GetDescription"/> as an extension of any enum value, and unqualified
    ''' where the namespace is imported.
    ''' </summary>
    Public Module EnumExtensions

        ''' <summary>The text shown to the user for <paramref name="value"/>.</summary>
        <Extension>
        Public Function GetDescription(value As [Enum]) As String
            Return EnumHelper.GetDescription(value)
        End Function

    End Module

End Namespace
