Imports System.ComponentModel
Imports System.Reflection

Namespace Belderio.EnumHelper

    ''' <summary>
    ''' The text shown to the user for an enum member.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Field, AllowMultiple:=False)>
    Public Class EnumDescription
        Inherits Attribute

        Private m_Text As String

        Public Sub New(text As String)
            m_Text = text
        End Sub

        ''' <summary>The text shown for the member.</summary>
        Public ReadOnly Property Text As String
            Get
                Return m_Text
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Looks up the text shown for enum members and lists an enum for a drop-down.
    ''' </summary>
    Public Class EnumHelper

        ''' <summary>
        ''' The member's <see cref="EnumDescription"/> text, else its Description attribute, else
        ''' its name. Nothing gives String.Empty; a value that is no single member gives its
        ''' number or flag names as ToString writes them.
        ''' </summary>
        Public Shared Function GetDescription(value As [Enum]) As String
            If value Is Nothing Then Return String.Empty
            Dim name = [Enum].GetName(value.GetType, value)
            If name Is Nothing Then Return value.ToString
            Dim field = value.GetType.GetField(name, BindingFlags.Public Or BindingFlags.Static)
            Dim own = CType(Attribute.GetCustomAttribute(field, GetType(EnumDescription)), EnumDescription)
            If own IsNot Nothing Then Return own.Text
            Dim described = CType(Attribute.GetCustomAttribute(field, GetType(DescriptionAttribute)), DescriptionAttribute)
            If described IsNot Nothing Then Return described.Description
            Return name
        End Function

        ''' <summary>
        ''' Every member of the enum, in declared order, as KeyValuePair(Of [Enum], String) of the
        ''' member and its description, for a combo box with ValueMember "Key" and DisplayMember
        ''' "Value".
        ''' </summary>
        Public Shared Function EnumToList(enumType As Type) As IList
            If enumType Is Nothing OrElse Not enumType.IsEnum Then Throw New ArgumentException("An enum type is required.", NameOf(enumType))
            Dim list As New ArrayList
            For Each field In enumType.GetFields(BindingFlags.Public Or BindingFlags.Static)
                Dim member = CType(field.GetValue(Nothing), [Enum])
                ' A second name for a value already listed (an alias) is not listed again.
                If list.Cast(Of KeyValuePair(Of [Enum], String)).Any(Function(kv) kv.Key.Equals(member)) Then Continue For
                list.Add(New KeyValuePair(Of [Enum], String)(member, GetDescription(member)))
            Next
            Return list
        End Function

    End Class

End Namespace
