Imports System.ComponentModel
Imports Belderio.Units

Namespace Belderio.UI

    ''' <summary>
    ''' The common part of the controls that show a measure: the value, the input template that
    ''' formats and reads it, and the binding of the value to a property of another object.
    ''' BindValue adds a "Value" binding to DataBindings, so clearing DataBindings unbinds it and
    ''' Binding.ReadValue reads the property again; a value the user enters is written back into
    ''' the bound property by the control itself.
    ''' </summary>
    <DesignerCategory("Code")>
    Public MustInherit Class MeasureValueControl
        Inherits UserControl

#Region "Fields"
        Private m_Value As Object
        Private m_Template As IMeasureInputTemplate
        Private m_ValueBinding As Binding
        Private m_NotifyingSource As INotifyPropertyChanged
        Private m_AllowEmpty As Boolean = True
#End Region

#Region "Events"
        ''' <summary>
        ''' Raised when the value changes, by the user or by code.
        ''' </summary>
        Public Event ValueChanged As EventHandler
#End Region

        Protected Sub New()
            MyBase.New()
            AutoSize = True
            AutoSizeMode = AutoSizeMode.GrowAndShrink
        End Sub

#Region "Properties"

        ''' <summary>
        ''' The measure shown (a Measure(Of T)), or Nothing for no value.
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Bindable(True)>
        Public Property Value As Object
            Get
                Return m_Value
            End Get
            Set(value As Object)
                If value Is DBNull.Value Then value = Nothing
                Dim changed = Not Object.Equals(m_Value, value)
                m_Value = value
                ShowValue()
                If changed Then OnValueChanged(EventArgs.Empty)
            End Set
        End Property

        ''' <summary>
        ''' The template that formats the value and reads typed text; Nothing shows no value.
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Template As IMeasureInputTemplate
            Get
                Return m_Template
            End Get
            Set(value As IMeasureInputTemplate)
                m_Template = value
                ShowValue()
            End Set
        End Property

        ''' <summary>
        ''' True when an empty entry is accepted as no value (Nothing).
        ''' </summary>
        <DefaultValue(True)>
        Public Property AllowEmpty As Boolean
            Get
                Return m_AllowEmpty
            End Get
            Set(value As Boolean)
                m_AllowEmpty = value
            End Set
        End Property

        ''' <summary>
        ''' The value as text in the template's unit and format, without the symbol.
        ''' </summary>
        Protected ReadOnly Property ValueText As String
            Get
                If m_Value Is Nothing OrElse m_Template Is Nothing Then Return String.Empty
                Dim measure = TryCast(m_Value, MeasureBase)
                If measure Is Nothing Then Return m_Value.ToString
                Return m_Template.Format(measure)
            End Get
        End Property

        ''' <summary>
        ''' The unit symbol of the template, or String.Empty without one.
        ''' </summary>
        Protected ReadOnly Property UnitsText As String
            Get
                If m_Template Is Nothing Then Return String.Empty
                Return m_Template.UnitsText
            End Get
        End Property

#End Region

#Region "Binding"

        ''' <summary>
        ''' True while the value binding made by BindValue is still in DataBindings.
        ''' </summary>
        Protected ReadOnly Property IsValueBound As Boolean
            Get
                Return m_ValueBinding IsNot Nothing AndAlso DataBindings.Cast(Of Binding).Contains(m_ValueBinding)
            End Get
        End Property

        ''' <summary>
        ''' Shows the named property of source through the template, and writes values the user
        ''' enters back into it. A previous value binding is replaced.
        ''' </summary>
        Public Sub BindValue(source As Object, propertyName As String, template As IMeasureInputTemplate)
            m_Template = template
            If IsValueBound Then DataBindings.Remove(m_ValueBinding)
            m_ValueBinding = Nothing
            If m_NotifyingSource IsNot Nothing Then RemoveHandler m_NotifyingSource.PropertyChanged, AddressOf Source_PropertyChanged
            m_NotifyingSource = Nothing
            If source Is Nothing Then
                Value = Nothing
                Return
            End If
            m_ValueBinding = New Binding("Value", source, propertyName, False, DataSourceUpdateMode.Never)
            DataBindings.Add(m_ValueBinding)
            ' A change the source announces is read at once, whatever the binding engine does.
            m_NotifyingSource = TryCast(source, INotifyPropertyChanged)
            If m_NotifyingSource IsNot Nothing Then AddHandler m_NotifyingSource.PropertyChanged, AddressOf Source_PropertyChanged
            ShowValue()
        End Sub

        Private Sub Source_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            If Not IsValueBound OrElse IsDisposed Then Return
            If String.IsNullOrEmpty(e.PropertyName) OrElse e.PropertyName = m_ValueBinding.BindingMemberInfo.BindingField Then
                If InvokeRequired Then
                    BeginInvoke(New Action(AddressOf Rebind))
                Else
                    Rebind()
                End If
            End If
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso m_NotifyingSource IsNot Nothing Then
                RemoveHandler m_NotifyingSource.PropertyChanged, AddressOf Source_PropertyChanged
                m_NotifyingSource = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' Reads the bound property again.
        ''' </summary>
        Public Sub Rebind()
            If IsValueBound Then m_ValueBinding.ReadValue()
            ShowValue()
        End Sub

        ''' <summary>
        ''' Shows a value without a binding; a template given replaces the current one.
        ''' </summary>
        Public Sub SetValue(value As Object, Optional template As IMeasureInputTemplate = Nothing)
            If template IsNot Nothing Then m_Template = template
            Me.Value = value
        End Sub

        ''' <summary>
        ''' Shows no value.
        ''' </summary>
        Public Sub ClearValue()
            Value = Nothing
        End Sub

        ''' <summary>
        ''' Reads text through the template. Returns False when the text is not a valid value (out
        ''' of the template's limits, not a measure of its kind, or empty where AllowEmpty is
        ''' False); otherwise sets result (Nothing for empty text).
        ''' </summary>
        Public Function TryParseText(text As String, ByRef result As Object) As Boolean
            result = Nothing
            If String.IsNullOrWhiteSpace(text) Then Return m_AllowEmpty
            If m_Template Is Nothing OrElse Not m_Template.Validate(text) Then Return False
            result = m_Template.ParseMeasure(text)
            Return result IsNot Nothing
        End Function

        ''' <summary>
        ''' Takes text the user entered: a valid entry becomes the value and is written into the
        ''' bound property; an invalid one is refused and the value shown again. Returns True when
        ''' the entry was taken.
        ''' </summary>
        Protected Function CommitText(text As String) As Boolean
            Dim parsed As Object = Nothing
            If Not TryParseText(text, parsed) Then
                ShowValue()
                OnEntryRefused(text)
                Return False
            End If
            If Object.Equals(parsed, m_Value) Then
                ShowValue()
                Return True
            End If
            m_Value = parsed
            WriteBoundProperty()
            ShowValue()
            OnValueChanged(EventArgs.Empty)
            Return True
        End Function

        Private Sub WriteBoundProperty()
            If Not IsValueBound Then Return
            Dim source = m_ValueBinding.DataSource
            ' A dotted name ("AdditionalLength.value") is written into the object its path leads to.
            For Each part In m_ValueBinding.BindingMemberInfo.BindingPath.Split("."c).Where(Function(p) p.Length > 0)
                Dim member = TypeDescriptor.GetProperties(source).Find(part, True)
                If member Is Nothing Then Return
                source = member.GetValue(source)
            Next
            Dim path = m_ValueBinding.BindingMemberInfo.BindingField
            Dim prop = TypeDescriptor.GetProperties(source).Find(path, True)
            If prop Is Nothing OrElse prop.IsReadOnly Then Return
            prop.SetValue(source, m_Value)
        End Sub

#End Region

#Region "Overridables"

        ''' <summary>
        ''' Shows the current value in the control's parts.
        ''' </summary>
        Protected MustOverride Sub ShowValue()

        ''' <summary>
        ''' Called when the user's entry was refused; tells what may be typed.
        ''' </summary>
        Protected Overridable Sub OnEntryRefused(text As String)
        End Sub

        Protected Overridable Sub OnValueChanged(e As EventArgs)
            RaiseEvent ValueChanged(Me, e)
        End Sub

#End Region

    End Class

End Namespace
