Imports System.ComponentModel

Namespace Belderio.Library

    Partial Public Class SortedBindingList(Of T)
        Implements ITypedList

        ''' <summary>
        ''' The properties of T that a grid binds its columns to, so that items of the several
        ''' classes implementing T show in one grid (Mono would take them from the first item's class).
        ''' </summary>
        Public Function GetItemProperties(listAccessors() As PropertyDescriptor) As PropertyDescriptorCollection Implements ITypedList.GetItemProperties
            Return TypeDescriptor.GetProperties(GetType(T))
        End Function

        ''' <summary>The name of the list: its item type's.</summary>
        Public Function GetListName(listAccessors() As PropertyDescriptor) As String Implements ITypedList.GetListName
            Return GetType(T).Name
        End Function

    End Class

End Namespace
