Namespace Belderio.Units

    ''' <summary>
    ''' Shows measures of one kind in one unit with a .NET number format, and reads typed text back:
    ''' a number alone is in the template's unit, a number followed by the symbol or name of any
    ''' unit of the kind is in that unit (e.g. "12", "12 in", "1 ft").
    ''' </summary>
    Public Class MeasureTemplate(Of TUnit As Unit)
        Implements IMeasureViewTemplate, Belderio.CAD.Application.IMeasureDisplayTemplate

#Region "Fields"
        Private ReadOnly m_Unit As TUnit
        Private m_FormatString As String
#End Region

#Region "Constructors"
        ''' <summary>
        ''' A template showing values in unit with formatString (such as "#,##0").
        ''' </summary>
        Public Sub New(ByVal unit As TUnit, ByVal formatString As String)
            m_Unit = unit
            m_FormatString = formatString
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The unit values are shown in.</summary>
        Public ReadOnly Property Unit As TUnit
            Get
                Return m_Unit
            End Get
        End Property

        Private ReadOnly Property ViewUnit As Unit Implements IMeasureViewTemplate.Unit
            Get
                Return m_Unit
            End Get
        End Property

        ''' <summary>The unit values are shown in (same as <see cref="Unit"/>).</summary>
        Public ReadOnly Property DisplayUnit As TUnit
            Get
                Return m_Unit
            End Get
        End Property

        ''' <summary>The .NET number format of the values.</summary>
        Public Property FormatString As String
            Get
                Return m_FormatString
            End Get
            Set(ByVal value As String)
                m_FormatString = value
            End Set
        End Property

        ''' <summary>The unit's symbol.</summary>
        Public ReadOnly Property UnitsText As String
            Get
                Return m_Unit.Symbol
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' The value in the template's unit and format, without the symbol; empty for Nothing.
        ''' </summary>
        Public Function ValueText(ByVal measure As Measure(Of TUnit)) As String
            If measure Is Nothing Then Return String.Empty
            Return measure.ToString(m_Unit, m_FormatString)
        End Function

        Private Function DisplayValueText(ByVal measure As MeasureBase) As String Implements Belderio.CAD.Application.IMeasureDisplayTemplate.ValueText
            Return ValueText(DirectCast(measure, Measure(Of TUnit)))
        End Function

        ''' <summary>
        ''' The value in the template's unit and format followed by the symbol; empty for Nothing.
        ''' </summary>
        Public Overridable Function ValueUnitsText(ByVal measure As Measure(Of TUnit)) As String
            If measure Is Nothing Then Return String.Empty
            Return ValueText(measure) & " " & m_Unit.Symbol
        End Function

        ''' <summary>
        ''' The value in the template's unit and format (same as <see cref="ValueText"/>).
        ''' </summary>
        Public Function Format(ByVal measure As Measure(Of TUnit)) As String
            Return ValueText(measure)
        End Function

        ''' <summary>
        ''' The measure text stands for. Throws FormatException when it isn't a number, optionally
        ''' followed by a unit of this kind.
        ''' </summary>
        Public Function Parse(ByVal text As String) As Measure(Of TUnit)
            Dim result As Measure(Of TUnit) = Nothing
            If Not TryParse(text, result) Then
                Throw New FormatException("'" & text & "' is not a value in " & m_Unit.Symbol & ".")
            End If
            Return result
        End Function

        ''' <summary>
        ''' Reads text into result; False when it isn't a number, optionally followed by a unit of this kind.
        ''' </summary>
        Public Function TryParse(ByVal text As String, ByRef result As Measure(Of TUnit)) As Boolean
            result = Nothing
            If text Is Nothing Then Return False
            Dim trimmed = text.Trim()
            Dim unit As Unit = m_Unit
            ' The number is the longest leading part that reads as one; the rest names the unit.
            Dim numberLength = trimmed.Length
            Dim value As Double
            Do While numberLength > 0
                If Double.TryParse(trimmed.Substring(0, numberLength), Globalization.NumberStyles.Float Or Globalization.NumberStyles.AllowThousands, Globalization.CultureInfo.CurrentCulture, value) Then Exit Do
                numberLength -= 1
            Loop
            If numberLength = 0 Then Return False
            Dim unitText = trimmed.Substring(numberLength).Trim()
            If unitText.Length > 0 Then
                unit = FindUnit(unitText)
                If unit Is Nothing Then Return False
            End If
            result = New Measure(Of TUnit)(unit.ToBase(value), unit.Dimension)
            Return True
        End Function

        ''' <summary>
        ''' The unit of this kind whose symbol or name is text (case ignored), or Nothing.
        ''' </summary>
        Private Function FindUnit(ByVal text As String) As Unit
            For Each field In GetType(TUnit).GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
                Dim candidate = TryCast(field.GetValue(Nothing), Unit)
                If candidate Is Nothing OrElse candidate.Dimension <> m_Unit.Dimension Then Continue For
                If String.Equals(candidate.Symbol, text, StringComparison.OrdinalIgnoreCase) OrElse
                   String.Equals(candidate.UnitName, text, StringComparison.OrdinalIgnoreCase) OrElse
                   String.Equals(field.Name, text, StringComparison.OrdinalIgnoreCase) Then
                    ' The template's own unit wins when two units share a symbol.
                    If String.Equals(m_Unit.Symbol, text, StringComparison.OrdinalIgnoreCase) Then Return m_Unit
                    Return candidate
                End If
            Next
            Return Nothing
        End Function
#End Region

    End Class

    ''' <summary>
    ''' An R-value template that writes the symbol before the value the way R-values are
    ''' written: "R-12.0", "RSI-2.11".
    ''' </summary>
    Public Class MeasureRvSimpleTemplate
        Inherits MeasureTemplate(Of UnitRValue)

        ''' <summary>
        ''' A template showing R-values in unit with formatString.
        ''' </summary>
        Public Sub New(ByVal unit As UnitRValue, ByVal formatString As String)
            MyBase.New(unit, formatString)
        End Sub

        ''' <summary>
        ''' The symbol, a dash and the value, e.g. "R-12.0"; empty for Nothing.
        ''' </summary>
        Public Overrides Function ValueUnitsText(ByVal measure As Measure(Of UnitRValue)) As String
            If measure Is Nothing Then Return String.Empty
            Return Unit.Symbol & "-" & ValueText(measure)
        End Function

    End Class

End Namespace
