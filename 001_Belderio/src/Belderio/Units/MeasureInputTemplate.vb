Namespace Belderio.Units

    ''' <summary>
    ''' A typed value offered in a list of an input template (its text in the template's unit).
    ''' </summary>
    Public Class MeasureInputValueItem

        Private ReadOnly m_Text As String

        ''' <summary>
        ''' An item showing text.
        ''' </summary>
        Public Sub New(ByVal text As String)
            m_Text = text
        End Sub

        ''' <summary>The value as typed, in the template's unit.</summary>
        Public ReadOnly Property Text As String
            Get
                Return m_Text
            End Get
        End Property

        ''' <summary>The value as typed, in the template's unit (same as <see cref="Text"/>).</summary>
        Public ReadOnly Property Value As String
            Get
                Return m_Text
            End Get
        End Property

        ''' <summary>The text.</summary>
        Public Overrides Function ToString() As String
            Return m_Text
        End Function

    End Class

    ''' <summary>
    ''' The values an input template offers in a drop down list.
    ''' </summary>
    Public Class MeasureInputValueItemCollection
        Inherits ObjectModel.Collection(Of MeasureInputValueItem)

        ''' <summary>
        ''' Adds an item showing text.
        ''' </summary>
        Public Overloads Sub Add(ByVal text As String)
            Add(New MeasureInputValueItem(text))
        End Sub

    End Class

    ''' <summary>
    ''' How a measure of one kind is typed: the unit and number format it is shown in, the limits it
    ''' must keep (Min and Max, either may be Nothing) and values offered in a list.
    ''' </summary>
    Public Class MeasureInputTemplate(Of TUnit As Unit)
        Implements IMeasureInputTemplate, IMeasureViewTemplate, ICloneable

#Region "Fields"
        Private m_MeasureTemplate As MeasureTemplate(Of TUnit)
        Private m_Min As Measure(Of TUnit)
        Private m_Max As Measure(Of TUnit)
        Private m_ValueList As New MeasureInputValueItemCollection
        Private m_RoundLimitsToDisplayFormat As Boolean
#End Region

#Region "Constructors"
        ''' <summary>
        ''' A template typing values in unit, shown with formatString.
        ''' </summary>
        Public Sub New(ByVal unit As TUnit, ByVal formatString As String)
            m_MeasureTemplate = New MeasureTemplate(Of TUnit)(unit, formatString)
        End Sub

        ''' <summary>
        ''' A template typing values in unit, shown with formatString, limited to min and max.
        ''' </summary>
        Public Sub New(ByVal unit As TUnit, ByVal formatString As String, ByVal min As Measure(Of TUnit), ByVal max As Measure(Of TUnit))
            Me.New(unit, formatString)
            m_Min = min
            m_Max = max
        End Sub

        ''' <summary>
        ''' A template typing values in the unit and format of measureTemplate.
        ''' </summary>
        Public Sub New(ByVal measureTemplate As MeasureTemplate(Of TUnit))
            m_MeasureTemplate = New MeasureTemplate(Of TUnit)(measureTemplate.Unit, measureTemplate.FormatString)
        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' When True, values are checked against the limits as shown in the display format, so a
        ''' limit of 10.4 ft² shown as "10" accepts a typed 10.
        ''' </summary>
        Public Property RoundLimitsToDisplayFormat As Boolean
            Get
                Return m_RoundLimitsToDisplayFormat
            End Get
            Set(ByVal value As Boolean)
                m_RoundLimitsToDisplayFormat = value
            End Set
        End Property

        ''' <summary>The template that shows and reads the values.</summary>
        Public ReadOnly Property MeasureTemplate As MeasureTemplate(Of TUnit)
            Get
                Return m_MeasureTemplate
            End Get
        End Property

        ''' <summary>The unit values are typed in.</summary>
        Public ReadOnly Property Unit As TUnit
            Get
                Return m_MeasureTemplate.Unit
            End Get
        End Property

        Private ReadOnly Property ViewUnit As Unit Implements IMeasureViewTemplate.Unit
            Get
                Return m_MeasureTemplate.Unit
            End Get
        End Property

        ''' <summary>The unit's symbol.</summary>
        Public ReadOnly Property UnitsText As String Implements IMeasureInputTemplate.UnitsText
            Get
                Return m_MeasureTemplate.UnitsText
            End Get
        End Property

        ''' <summary>The smallest value allowed (Nothing for no limit).</summary>
        Public Property Min As Measure(Of TUnit)
            Get
                Return m_Min
            End Get
            Set(ByVal value As Measure(Of TUnit))
                m_Min = value
            End Set
        End Property

        ''' <summary>The largest value allowed (Nothing for no limit).</summary>
        Public Property Max As Measure(Of TUnit)
            Get
                Return m_Max
            End Get
            Set(ByVal value As Measure(Of TUnit))
                m_Max = value
            End Set
        End Property

        ''' <summary>Values offered in a list, as text in the template's unit.</summary>
        Public ReadOnly Property ValueList As MeasureInputValueItemCollection
            Get
                Return m_ValueList
            End Get
        End Property

        ''' <summary>
        ''' What may be typed: the range in the template's unit, e.g. "Enter a value from 0.0 to 69.2 ft hd."
        ''' </summary>
        Public ReadOnly Property ValidationText As String Implements IMeasureInputTemplate.ValidationText, IMeasureInputTemplate.ErrorText
            Get
                Dim symbol = m_MeasureTemplate.UnitsText
                If m_Min IsNot Nothing AndAlso m_Max IsNot Nothing Then
                    Return "Enter a value from " & ValueText(m_Min) & " to " & ValueText(m_Max) & " " & symbol & "."
                ElseIf m_Min IsNot Nothing Then
                    Return "Enter a value of at least " & ValueText(m_Min) & " " & symbol & "."
                ElseIf m_Max IsNot Nothing Then
                    Return "Enter a value of at most " & ValueText(m_Max) & " " & symbol & "."
                End If
                Return "Enter a value in " & symbol & "."
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>The value in the template's unit and format; empty for Nothing.</summary>
        Public Function ValueText(ByVal measure As Measure(Of TUnit)) As String
            Return m_MeasureTemplate.ValueText(measure)
        End Function

        ''' <summary>The value in the template's unit and format with the symbol; empty for Nothing.</summary>
        Public Function ValueUnitsText(ByVal measure As Measure(Of TUnit)) As String
            Return m_MeasureTemplate.ValueUnitsText(measure)
        End Function

        ''' <summary>The value in the template's unit and format, for a text box.</summary>
        Public Function Format(ByVal measure As Measure(Of TUnit)) As String
            Return m_MeasureTemplate.ValueText(measure)
        End Function

        Private Function FormatAny(ByVal measure As MeasureBase) As String Implements IMeasureInputTemplate.Format
            If measure Is Nothing Then Return String.Empty
            Return measure.ToString(Unit, m_MeasureTemplate.FormatString)
        End Function

        ''' <summary>
        ''' The measure text stands for; throws FormatException for text that isn't a value of this kind.
        ''' </summary>
        Public Function Parse(ByVal text As String) As Measure(Of TUnit)
            Return m_MeasureTemplate.Parse(text)
        End Function

        Private Function ParseAny(ByVal text As String) As MeasureBase Implements IMeasureInputTemplate.ParseMeasure
            Return m_MeasureTemplate.Parse(text)
        End Function

        ''' <summary>
        ''' Reads text into result; False when it isn't a value of this kind.
        ''' </summary>
        Public Function TryParse(ByVal text As String, ByRef result As Measure(Of TUnit)) As Boolean
            Return m_MeasureTemplate.TryParse(text, result)
        End Function

        ''' <summary>
        ''' True when text reads as a value within Min and Max.
        ''' </summary>
        Public Function Validate(ByVal text As String) As Boolean
            Dim value As Measure(Of TUnit) = Nothing
            Return TryParse(text, value) AndAlso InRange(value)
        End Function

        ''' <summary>
        ''' True when value (a measure of this kind, or text) lies within Min and Max.
        ''' </summary>
        Public Function ValidateValue(ByVal value As Object) As Boolean Implements IMeasureInputTemplate.Validate
            If TypeOf value Is String Then Return Validate(DirectCast(value, String))
            Dim measure = TryCast(value, Measure(Of TUnit))
            Return measure IsNot Nothing AndAlso InRange(measure)
        End Function

        Private Function InRange(ByVal value As Measure(Of TUnit)) As Boolean
            If m_Min IsNot Nothing AndAlso value < Shown(m_Min) Then Return False
            If m_Max IsNot Nothing AndAlso value > Shown(m_Max) Then Return False
            Return True
        End Function

        ''' <summary>
        ''' The limit as shown in the display format when RoundLimitsToDisplayFormat is set.
        ''' </summary>
        Private Function Shown(ByVal limit As Measure(Of TUnit)) As Measure(Of TUnit)
            If Not m_RoundLimitsToDisplayFormat Then Return limit
            Return Parse(ValueText(limit))
        End Function

        ''' <summary>
        ''' A copy whose limits, format and value list can change without touching this one.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim copy = New MeasureInputTemplate(Of TUnit)(Unit, m_MeasureTemplate.FormatString)
            copy.m_Min = m_Min
            copy.m_Max = m_Max
            copy.m_RoundLimitsToDisplayFormat = m_RoundLimitsToDisplayFormat
            For Each item In m_ValueList
                copy.m_ValueList.Add(item)
            Next
            Return copy
        End Function
#End Region

    End Class

End Namespace
