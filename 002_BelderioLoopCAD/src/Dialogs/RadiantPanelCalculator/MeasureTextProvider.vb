Imports System.ComponentModel

Namespace Dialogs.RadiantPanelCalculator

#Region "Measures as text"
    ''' <summary>
    ''' Gives one object's measure properties as text properties in a property grid (the
    ''' calculator's grids, the circuit settings dialog, a snow melt area's panel tab).
    ''' </summary>
    Friend Class MeasureTextProvider
        Inherits TypeDescriptionProvider

        ''' <summary>Shows the measures of instance as text from now on; gives instance back.</summary>
        Friend Shared Function ShowAsText(ByVal instance As Object) As Object
            TypeDescriptor.AddProvider(New MeasureTextProvider(instance), instance)
            Return instance
        End Function

        ' The template a measure property is shown and typed in, or Nothing for no measure.
        Friend Shared Function MeasureTemplate(ByVal p As PropertyDescriptor) As Object
            Return TemplateFor(p.PropertyType, p.Name)
        End Function

        Public Sub New(ByVal instance As Object)
            MyBase.New(TypeDescriptor.GetProvider(instance))
        End Sub

        Public Overrides Function GetTypeDescriptor(ByVal objectType As Type, ByVal instance As Object) As ICustomTypeDescriptor
            Return New MeasureTextTypeDescriptor(MyBase.GetTypeDescriptor(objectType, instance))
        End Function
    End Class

    Friend Class MeasureTextTypeDescriptor
        Inherits CustomTypeDescriptor

        Public Sub New(ByVal parent As ICustomTypeDescriptor)
            MyBase.New(parent)
        End Sub

        Public Overrides Function GetProperties() As PropertyDescriptorCollection
            Return GetProperties(Nothing)
        End Function

        Public Overrides Function GetProperties(ByVal attributes As Attribute()) As PropertyDescriptorCollection
            Return New PropertyDescriptorCollection(MyBase.GetProperties(attributes).Cast(Of PropertyDescriptor)().
                Select(Function(p) If(MeasureTextProvider.MeasureTemplate(p) Is Nothing, p, New MeasureTextProperty(p))).ToArray())
        End Function
    End Class

    ''' <summary>
    ''' A measure property as text: the value and symbol in the template's unit; typed text is a
    ''' number in that unit or a number and a unit of the kind (other text leaves the value as it was).
    ''' </summary>
    Friend Class MeasureTextProperty
        Inherits PropertyDescriptor

        Private ReadOnly m_Measure As PropertyDescriptor

        Public Sub New(ByVal measure As PropertyDescriptor)
            MyBase.New(measure)
            m_Measure = measure
        End Sub

        Public Overrides ReadOnly Property ComponentType As Type
            Get
                Return m_Measure.ComponentType
            End Get
        End Property

        Public Overrides ReadOnly Property IsReadOnly As Boolean
            Get
                Return m_Measure.IsReadOnly
            End Get
        End Property

        Public Overrides ReadOnly Property PropertyType As Type
            Get
                Return GetType(String)
            End Get
        End Property

        Public Overrides Function GetValue(ByVal component As Object) As Object
            Dim value = m_Measure.GetValue(component)
            If value Is Nothing Then Return String.Empty
            Return MeasureTextProvider.MeasureTemplate(m_Measure).ValueUnitsText(value)
        End Function

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            m_Measure.SetValue(component, MeasureTextProvider.MeasureTemplate(m_Measure).Parse(CStr(value)))
        End Sub

        Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
            Return False
        End Function

        Public Overrides Sub ResetValue(ByVal component As Object)
        End Sub

        Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
            Return False
        End Function
    End Class
#End Region

End Namespace
