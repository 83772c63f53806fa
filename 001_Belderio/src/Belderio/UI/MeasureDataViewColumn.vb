Imports System.ComponentModel
Imports Belderio.Units

Namespace Belderio.UI

    ''' <summary>
    ''' A grid cell holding a measure: it shows the value through the column's input template
    ''' (value and unit symbol) and reads typed text back into a measure (a plain number is in the
    ''' template's unit). Text that is not a valid value fails with an ArgumentOutOfRangeException
    ''' holding the template's message, which the grid reports through its DataError event.
    ''' </summary>
    Public Class MeasureDataViewCell
        Inherits DataGridViewTextBoxCell

        ''' <summary>The template of the owning column.</summary>
        Protected ReadOnly Property Template As IMeasureInputTemplate
            Get
                Dim column = TryCast(OwningColumn, MeasureDataViewColumn)
                If column Is Nothing Then Return Nothing
                Return column.InputTemplate
            End Get
        End Property

        Public Overrides ReadOnly Property FormattedValueType As Type
            Get
                Return GetType(String)
            End Get
        End Property

        ''' <summary>
        ''' The measure as "value symbol"; empty for no value.
        ''' </summary>
        Public Shared Function FormatMeasure(template As IMeasureInputTemplate, value As Object) As String
            If value Is Nothing OrElse value Is DBNull.Value Then Return String.Empty
            Dim measure = TryCast(value, MeasureBase)
            If measure Is Nothing OrElse template Is Nothing Then Return value.ToString
            Return (template.Format(measure) & " " & template.UnitsText).TrimEnd
        End Function

        ''' <summary>
        ''' The measure typed text stands for; Nothing for empty text. Throws ArgumentOutOfRangeException
        ''' (its message the template's validation text) for text the template refuses.
        ''' </summary>
        Public Shared Function ParseMeasure(template As IMeasureInputTemplate, text As String) As Object
            If String.IsNullOrWhiteSpace(text) Then Return Nothing
            If template Is Nothing Then Throw New FormatException("The column has no input template.")
            If Not template.Validate(text) Then Throw New ArgumentOutOfRangeException(Nothing, template.ValidationText)
            Return template.ParseMeasure(text)
        End Function

        Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, valueTypeConverter As TypeConverter, formattedValueTypeConverter As TypeConverter, context As DataGridViewDataErrorContexts) As Object
            If TypeOf value Is MeasureBase OrElse value Is Nothing Then Return FormatMeasure(Template, value)
            Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
        End Function

        Public Overrides Function ParseFormattedValue(formattedValue As Object, cellStyle As DataGridViewCellStyle, formattedValueTypeConverter As TypeConverter, valueTypeConverter As TypeConverter) As Object
            Return ParseMeasure(Template, If(formattedValue, String.Empty).ToString)
        End Function

    End Class

    ''' <summary>
    ''' A grid column of measures shown and typed through an input template.
    ''' </summary>
    <DesignerCategory("Code")>
    Public Class MeasureDataViewColumn
        Inherits DataGridViewColumn

        Private m_InputTemplate As IMeasureInputTemplate

        Public Sub New()
            MyBase.New(New MeasureDataViewCell)
            SortMode = DataGridViewColumnSortMode.Automatic
        End Sub

        Public Sub New(template As IMeasureInputTemplate)
            Me.New()
            m_InputTemplate = template
        End Sub

        ''' <summary>The template the cells show and read values with.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property InputTemplate As IMeasureInputTemplate
            Get
                Return m_InputTemplate
            End Get
            Set(value As IMeasureInputTemplate)
                m_InputTemplate = value
                If DataGridView IsNot Nothing Then DataGridView.InvalidateColumn(Index)
            End Set
        End Property

        Public Overrides Function Clone() As Object
            Dim copy = CType(MyBase.Clone(), MeasureDataViewColumn)
            copy.m_InputTemplate = m_InputTemplate
            Return copy
        End Function

    End Class

End Namespace
