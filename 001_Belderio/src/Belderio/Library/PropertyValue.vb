Imports System.Collections.ObjectModel
Imports System.Reflection

Namespace Belderio.Library

    ''' <summary>
    ''' One named property read across a set of objects, as a property editor shows it for a
    ''' selection: one value when all objects agree, "multiple values" when they differ.
    ''' </summary>
    Public Interface IPropertyValue

        ''' <summary>The common value, or the type's default when the objects differ.</summary>
        Property Value As Object

        ''' <summary>The type of the property.</summary>
        ReadOnly Property DataType As Type

        ''' <summary>True when the objects hold different values and none was set since.</summary>
        ReadOnly Property HasMultipleValues As Boolean

        ''' <summary>True when a value was set since the objects were read.</summary>
        ReadOnly Property IsValueChanged As Boolean

        ''' <summary>Forgets a set value, so UpdateObjects leaves the objects as they are.</summary>
        Sub ClearIsChangedFlag()

        ''' <summary>Writes a set value into every object.</summary>
        Sub UpdateObjects()

    End Interface

    ''' <summary>
    ''' A property of type T read by name from every object of a list. Setting Value marks it
    ''' changed; UpdateObjects then writes it into every object.
    ''' </summary>
    Public Class PropertyValue(Of T)
        Implements IPropertyValue

#Region "Types"
        ''' <summary>
        ''' Decides whether two values of the objects count as the same value.
        ''' </summary>
        Public Delegate Function PropertyEquality(Of TValue)(a As TValue, b As TValue) As Boolean
#End Region

#Region "Fields"
        Private m_Equality As PropertyEquality(Of T)
        Private m_Objects As New List(Of Object)
        Private m_PropertyName As String
        Private m_Value As T
        Private m_HasMultipleValues As Boolean
        Private m_IsChanged As Boolean
#End Region

#Region "Constructors"

        ''' <summary>
        ''' Reads the named property from each object of the list. The name may be a dotted path
        ''' ("FloorRadiantPanel.RadiantPanel.PanelStructure"); objects lacking the property, or
        ''' with Nothing on the way, are skipped.
        ''' </summary>
        Public Sub New(objects As IEnumerable, propertyName As String)
            Me.New(objects, propertyName, Nothing)
        End Sub

        ''' <summary>
        ''' Reads the named property from each object of the list, comparing the values with
        ''' equality (Equals when Nothing).
        ''' </summary>
        Public Sub New(objects As IEnumerable, propertyName As String, equality As PropertyEquality(Of T))
            m_Equality = equality
            m_PropertyName = propertyName
            If objects IsNot Nothing Then
                For Each o In objects
                    If o IsNot Nothing Then m_Objects.Add(o)
                Next
            End If
            ReadValue()
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' The value all objects share, or the default of T when they differ. Setting it makes
        ''' it the one value and marks it changed.
        ''' </summary>
        Public Property Value As T
            Get
                Return m_Value
            End Get
            Set(value As T)
                m_Value = value
                m_HasMultipleValues = False
                m_IsChanged = True
            End Set
        End Property

        Private Property ValueObject As Object Implements IPropertyValue.Value
            Get
                Return m_Value
            End Get
            Set(value As Object)
                Me.Value = CType(value, T)
            End Set
        End Property

        ''' <summary>
        ''' The name of the property read from the objects.
        ''' </summary>
        Public ReadOnly Property PropertyName As String
            Get
                Return m_PropertyName
            End Get
        End Property

        ''' <summary>
        ''' The type T.
        ''' </summary>
        Public ReadOnly Property DataType As Type Implements IPropertyValue.DataType
            Get
                Return GetType(T)
            End Get
        End Property

        ''' <summary>
        ''' True when the objects hold different values and no value was set since.
        ''' </summary>
        Public ReadOnly Property HasMultipleValues As Boolean Implements IPropertyValue.HasMultipleValues
            Get
                Return m_HasMultipleValues
            End Get
        End Property

        ''' <summary>
        ''' True when a value was set since the objects were read.
        ''' </summary>
        Public ReadOnly Property IsValueChanged As Boolean Implements IPropertyValue.IsValueChanged
            Get
                Return m_IsChanged
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Forgets a set value, so UpdateObjects leaves the objects as they are.
        ''' </summary>
        Public Sub ClearIsChangedFlag() Implements IPropertyValue.ClearIsChangedFlag
            m_IsChanged = False
        End Sub

        ''' <summary>
        ''' Writes the set value into every object; does nothing when no value was set.
        ''' </summary>
        Public Sub UpdateObjects() Implements IPropertyValue.UpdateObjects
            If Not m_IsChanged Then Return
            For Each o In m_Objects
                Dim owner As Object = Nothing
                Dim p = FindProperty(o, owner)
                If p IsNot Nothing AndAlso p.CanWrite Then p.SetValue(owner, m_Value, Nothing)
            Next
        End Sub

        Private Sub ReadValue()
            m_HasMultipleValues = False
            m_IsChanged = False
            m_Value = Nothing
            Dim first As Boolean = True
            For Each o In m_Objects
                Dim owner As Object = Nothing
                Dim p = FindProperty(o, owner)
                If p Is Nothing OrElse Not p.CanRead Then Continue For
                Dim v = CType(p.GetValue(owner, Nothing), T)
                If first Then
                    m_Value = v
                    first = False
                ElseIf Not AreEqual(v, m_Value) Then
                    m_HasMultipleValues = True
                    m_Value = Nothing
                    Exit For
                End If
            Next
        End Sub

        Private Function AreEqual(a As T, b As T) As Boolean
            If m_Equality IsNot Nothing Then Return m_Equality(a, b)
            Return Object.Equals(a, b)
        End Function

        ''' <summary>
        ''' The property at the end of the path, and in owner the object that holds it.
        ''' </summary>
        Private Function FindProperty(o As Object, ByRef owner As Object) As PropertyInfo
            Dim parts = m_PropertyName.Split("."c)
            owner = o
            For i = 0 To parts.Length - 1
                If owner Is Nothing Then Return Nothing
                Dim p = GetProperty(owner.GetType, parts(i))
                If p Is Nothing Then Return Nothing
                If i = parts.Length - 1 Then Return p
                owner = p.GetValue(owner, Nothing)
            Next
            Return Nothing
        End Function

        Private Shared Function GetProperty(t As Type, name As String) As PropertyInfo
            Try
                Return t.GetProperty(name, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance)
            Catch ex As AmbiguousMatchException
                ' A property hidden by a derived class: take the most derived one.
                Do While t IsNot Nothing
                    Dim p = t.GetProperty(name, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
                    If p IsNot Nothing Then Return p
                    t = t.BaseType
                Loop
                Return Nothing
            End Try
        End Function

#End Region

    End Class

    ''' <summary>
    ''' A list of property values, so a dialog can ask whether any of them was changed.
    ''' </summary>
    Public Class PropertyValueCollection
        Inherits Collection(Of IPropertyValue)

        ''' <summary>
        ''' Adds every property value of another collection.
        ''' </summary>
        Public Overloads Sub Add(values As PropertyValueCollection)
            If values Is Nothing OrElse values Is Me Then Return
            For Each v In values
                Add(v)
            Next
        End Sub

        ''' <summary>
        ''' True when any property value of the collection was set.
        ''' </summary>
        Public Function HasAnyValueChanged() As Boolean
            For Each v In Me
                If v IsNot Nothing AndAlso v.IsValueChanged Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' Writes every changed value into its objects.
        ''' </summary>
        Public Sub UpdateObjects()
            For Each v In Me
                If v IsNot Nothing Then v.UpdateObjects()
            Next
        End Sub

    End Class

    ''' <summary>
    ''' A view of one or more objects whose properties are edited together through
    ''' <see cref="PropertyValue(Of T)"/> fields.
    ''' </summary>
    Public MustInherit Class PropertyViewBase

        ''' <summary>
        ''' How many objects the view covers.
        ''' </summary>
        Public MustOverride ReadOnly Property Count As Integer

        ''' <summary>
        ''' Writes the edited values back into the objects.
        ''' </summary>
        Public MustOverride Sub ApplyProperties()

        ''' <summary>
        ''' Reads the property values from the objects.
        ''' </summary>
        Protected MustOverride Sub ReadProperties()

    End Class

End Namespace
