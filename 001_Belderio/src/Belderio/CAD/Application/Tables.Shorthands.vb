Imports System.Reflection

Namespace Belderio.CAD.Application

    Partial Public Class TableFieldCollection

        ''' <summary>Adds a column whose header is its ID and returns it.</summary>
        Public Overloads Function Add(ByVal id As String) As TableField
            Return Add(id, id)
        End Function

        ''' <summary>Adds a column with a footnote and returns it.</summary>
        Public Overloads Function Add(ByVal id As String, ByVal name As String, ByVal category As String, ByVal footnote As String) As TableField
            Dim field = Add(id, name, category)
            field.Footnote = If(footnote, "")
            Return field
        End Function

    End Class

    Partial Public MustInherit Class TableBuilderBase

        ''' <summary>The category of a property (its Category attribute), or "".</summary>
        Protected Shared Function GetPropCategoryName(ByVal info As PropertyInfo) As String
            Return GetPropertyCategory(info)
        End Function

        ''' <summary>The header of a property: its DisplayName attribute, or its name.</summary>
        Protected Shared Function GetPropDisplayName(ByVal info As PropertyInfo) As String
            Return GetPropertyDisplayName(info)
        End Function

        ''' <summary>False when the property is marked not browsable.</summary>
        Protected Shared Function IsPropBrowseable(ByVal info As PropertyInfo) As Boolean
            Return GetPropertyBrowsable(info)
        End Function

    End Class

End Namespace
