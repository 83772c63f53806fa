Namespace Belderio.Units

    ''' <summary>
    ''' A quantity of one kind (length, area, temperature ...) kept in SI base units, built as
    ''' value * unit (e.g. 12 * UnitLength.Inches) and read back in any unit of its kind.
    ''' Measure(Of UnitGeneric) holds the result of combining kinds and converts to the kind
    ''' of its dimension.
    ''' A temperature is absolute; a temperature difference, or a measure of any kind with the
    ''' temperature dimension, becomes a temperature as that many degrees above 0 °F (so
    ''' 40 * UnitTemperatureDiff.Fahernheit stands for 40 °F), and a temperature becomes a
    ''' difference as its distance above 0 °F.
    ''' </summary>
    <Serializable()>
    Public Class Measure(Of TUnit As Unit)
        Inherits MeasureBase
        Implements IComparable, IComparable(Of Measure(Of TUnit))

#Region "Fields"
        Private Shared ReadOnly s_Kind As Dimension? = KindDimensions.Of(GetType(TUnit))
        Private Shared ReadOnly s_IsTemperature As Boolean = GetType(TUnit) Is GetType(UnitTemperature)
        Private Shared ReadOnly s_Zero As Measure(Of TUnit) = If(s_Kind.HasValue, New Measure(Of TUnit)(0, s_Kind.Value), Nothing)
#End Region

#Region "Constructors"
        ''' <summary>
        ''' A measure of rawValue SI base units of dimension.
        ''' </summary>
        Friend Sub New(ByVal rawValue As Double, ByVal dimension As Dimension)
            MyBase.New(rawValue, dimension)
        End Sub

        ''' <summary>
        ''' value in unit.
        ''' </summary>
        Public Sub New(ByVal value As Double, ByVal unit As TUnit)
            MyBase.New(unit.ToBase(value), unit.Dimension)
        End Sub
#End Region

#Region "Shared members"
        ''' <summary>
        ''' Zero of this kind.
        ''' </summary>
        Public Shared ReadOnly Property Zero As Measure(Of TUnit)
            Get
                Return s_Zero
            End Get
        End Property

        ''' <summary>
        ''' The larger of a and b.
        ''' </summary>
        Public Shared Function Max(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of TUnit)) As Measure(Of TUnit)
            Return If(a >= b, a, b)
        End Function

        ''' <summary>
        ''' The smaller of a and b.
        ''' </summary>
        Public Shared Function Min(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of TUnit)) As Measure(Of TUnit)
            Return If(a <= b, a, b)
        End Function

        ''' <summary>
        ''' value limited to the range from min to max; a bound that is Nothing leaves that side open
        ''' (as a template's Min and Max).
        ''' </summary>
        Public Shared Function Clamp(ByVal value As Measure(Of TUnit), ByVal min As Measure(Of TUnit), ByVal max As Measure(Of TUnit)) As Measure(Of TUnit)
            If min IsNot Nothing AndAlso value < min Then Return min
            If max IsNot Nothing AndAlso value > max Then Return max
            Return value
        End Function

        Private Shared Function Make(ByVal rawValue As Double, ByVal dimension As Dimension) As Measure(Of TUnit)
            Return New Measure(Of TUnit)(rawValue, dimension)
        End Function
#End Region

#Region "Methods"
        ''' <summary>
        ''' The absolute value.
        ''' </summary>
        Public Function Abs() As Measure(Of TUnit)
            Return Make(Math.Abs(RawValue), Dimension)
        End Function

        ''' <summary>
        ''' The value in the template's unit and format followed by the symbol, e.g. "36 in".
        ''' </summary>
        Public Overloads Function ToString(ByVal template As MeasureTemplate(Of TUnit)) As String
            Return template.ValueUnitsText(Me)
        End Function

        ''' <summary>
        ''' The value in the input template's unit and format followed by the symbol.
        ''' </summary>
        Public Overloads Function ToString(ByVal template As MeasureInputTemplate(Of TUnit)) As String
            Return template.ValueUnitsText(Me)
        End Function

        ''' <summary>
        ''' The value in the template's unit and format followed by the symbol.
        ''' </summary>
        Public Function toStringWithUnits(ByVal template As MeasureTemplate(Of TUnit)) As String
            Return template.ValueUnitsText(Me)
        End Function

        ''' <summary>
        ''' The value in the input template's unit and format followed by the symbol.
        ''' </summary>
        Public Function toStringWithUnits(ByVal template As MeasureInputTemplate(Of TUnit)) As String
            Return template.ValueUnitsText(Me)
        End Function

        ''' <summary>
        ''' The value in unit formatted with format, followed by the unit's symbol, e.g. "1.800 W/m·K".
        ''' </summary>
        Public Function toStringWithUnits(ByVal unit As TUnit, ByVal format As String) As String
            Return ToString(unit, format) & " " & unit.Symbol
        End Function

        ''' <summary>
        ''' True when the measure lies between low and high, both included.
        ''' </summary>
        Public Function IsBetween(ByVal low As Measure(Of TUnit), ByVal high As Measure(Of TUnit)) As Boolean
            Return Me >= low AndAlso Me <= high
        End Function

        ''' <summary>
        ''' The measure in the largest unit of its kind that holds it as a whole number, with the
        ''' symbol (30 mm gives "3 cm", 24 in gives "2 ft"); with no such unit, in the smallest unit
        ''' to two decimals.
        ''' </summary>
        Public Function ConvertLargestWholeUnit() As String
            Dim units = GetType(TUnit).GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static).
                Where(Function(f) GetType(Unit).IsAssignableFrom(f.FieldType)).
                Select(Function(f) DirectCast(f.GetValue(Nothing), Unit)).
                Where(Function(u) u.Dimension = Dimension).
                OrderByDescending(Function(u) u.Factor).ToList()
            If units.Count = 0 Then Return ToString()
            For Each u In units
                Dim v = ConvertTo(u)
                If v <> 0 AndAlso Math.Abs(v - Math.Round(v)) <= 0.000001 * Math.Max(1.0, Math.Abs(v)) Then
                    Return Math.Round(v).ToString("0") & " " & u.Symbol
                End If
            Next
            Return ToString(units(units.Count - 1))
        End Function

        ''' <summary>
        ''' True when the two measures differ by no more than 1E-6 of the larger (or 1E-9 in base units near zero).
        ''' </summary>
        Public Function ApproxEqualTo(ByVal other As Measure(Of TUnit)) As Boolean
            If other Is Nothing Then Return False
            Dim tolerance = Math.Max(0.000000001, 0.000001 * Math.Max(Math.Abs(RawValue), Math.Abs(other.RawValue)))
            Return Math.Abs(RawValue - other.RawValue) <= tolerance
        End Function

        ''' <summary>
        ''' True when the two measures differ by no more than tolerance SI base units.
        ''' </summary>
        Public Function ApproxEqualTo(ByVal other As Measure(Of TUnit), ByVal tolerance As Double) As Boolean
            If other Is Nothing Then Return False
            Return Math.Abs(RawValue - other.RawValue) <= tolerance
        End Function

        ''' <summary>
        ''' True when the two measures differ by no more than tolerance in unit (a unit of differences).
        ''' </summary>
        Public Function ApproxEqualTo(ByVal other As Measure(Of TUnit), ByVal tolerance As Double, ByVal unit As Unit) As Boolean
            Return ApproxEqualTo(other, tolerance * unit.Factor)
        End Function

        ''' <summary>
        ''' True when the two measures differ by no more than the tolerance measure.
        ''' </summary>
        Public Function ApproxEqualTo(ByVal other As Measure(Of TUnit), ByVal tolerance As MeasureBase) As Boolean
            Return ApproxEqualTo(other, Math.Abs(tolerance.RawValue))
        End Function

        ''' <summary>
        ''' Compares by value.
        ''' </summary>
        Public Function CompareTo(ByVal other As Measure(Of TUnit)) As Integer Implements IComparable(Of Measure(Of TUnit)).CompareTo
            If other Is Nothing Then Return 1
            Return RawValue.CompareTo(other.RawValue)
        End Function

        Private Function CompareToObject(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Return CompareTo(TryCast(obj, Measure(Of TUnit)))
        End Function
#End Region

#Region "Conversions"
        ' SI base value of 0 °F: a difference becomes a temperature as degrees above it.
        Private Const ZeroFahrenheitKelvin As Double = 273.15 - 32.0 * 5.0 / 9.0

        ''' <summary>
        ''' A difference of raw K (or a measure of the temperature dimension) as a measure of this kind.
        ''' </summary>
        Private Shared Function FromDifference(ByVal rawValue As Double, ByVal dimension As Dimension) As Measure(Of TUnit)
            If s_Kind.HasValue AndAlso dimension <> s_Kind.Value Then
                Throw New InvalidCastException("A measure of dimension " & dimension.ToString() & " is not a " & GetType(TUnit).Name & " measure.")
            End If
            If s_IsTemperature Then Return Make(rawValue + ZeroFahrenheitKelvin, dimension)
            Return Make(rawValue, dimension)
        End Function

        ''' <summary>
        ''' The raw value of m as a difference (a temperature counts from 0 °F).
        ''' </summary>
        Private Shared Function AsDifference(ByVal m As Measure(Of TUnit)) As Double
            If s_IsTemperature Then Return m.RawValue - ZeroFahrenheitKelvin
            Return m.RawValue
        End Function

        ''' <summary>
        ''' A measure of combined kinds as a measure of this kind; its dimension must be this kind's.
        ''' </summary>
        Public Shared Widening Operator CType(ByVal m As Measure(Of UnitGeneric)) As Measure(Of TUnit)
            If m Is Nothing Then Return Nothing
            Return FromDifference(m.RawValue, m.Dimension)
        End Operator

        ''' <summary>
        ''' The measure as a measure of any kind, for combining with other kinds.
        ''' </summary>
        Public Shared Narrowing Operator CType(ByVal m As Measure(Of TUnit)) As Measure(Of UnitGeneric)
            If m Is Nothing Then Return Nothing
            Return New Measure(Of UnitGeneric)(AsDifference(m), m.Dimension)
        End Operator

        ''' <summary>
        ''' A temperature difference as a temperature (degrees above 0 °F).
        ''' </summary>
        Public Shared Widening Operator CType(ByVal m As Measure(Of UnitTemperatureDiff)) As Measure(Of TUnit)
            If m Is Nothing Then Return Nothing
            Return FromDifference(m.RawValue, m.Dimension)
        End Operator

        ''' <summary>
        ''' A temperature as a temperature difference (its distance above 0 °F).
        ''' </summary>
        Public Shared Narrowing Operator CType(ByVal m As Measure(Of UnitTemperature)) As Measure(Of TUnit)
            If m Is Nothing Then Return Nothing
            Return FromDifference(m.RawValue - ZeroFahrenheitKelvin, m.Dimension)
        End Operator
#End Region

#Region "Operators"
        ''' <summary>Sum.</summary>
        Public Shared Operator +(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of TUnit)) As Measure(Of TUnit)
            a.CheckSameDimension(b)
            Return Make(a.RawValue + b.RawValue, a.Dimension)
        End Operator

        ''' <summary>Sum with a measure of combined kinds of this dimension (a difference, for temperatures).</summary>
        Public Shared Operator +(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of UnitGeneric)) As Measure(Of TUnit)
            a.CheckSameDimension(b)
            Return Make(a.RawValue + b.RawValue, a.Dimension)
        End Operator

        ''' <summary>A temperature plus a temperature difference is a temperature.</summary>
        Public Shared Operator +(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of UnitTemperatureDiff)) As Measure(Of TUnit)
            a.CheckSameDimension(b)
            Return Make(a.RawValue + b.RawValue, a.Dimension)
        End Operator

        ''' <summary>A temperature difference (or a measure of combined kinds of the temperature dimension) plus a temperature is a temperature.</summary>
        Public Shared Operator +(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of UnitTemperature)) As Measure(Of UnitTemperature)
            a.CheckSameDimension(b)
            Return New Measure(Of UnitTemperature)(a.RawValue + b.RawValue, a.Dimension)
        End Operator

        ''' <summary>Difference.</summary>
        Public Shared Operator -(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of TUnit)) As Measure(Of TUnit)
            a.CheckSameDimension(b)
            Return Make(a.RawValue - b.RawValue, a.Dimension)
        End Operator

        ''' <summary>Difference with a measure of combined kinds of this dimension (a difference, for temperatures).</summary>
        Public Shared Operator -(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of UnitGeneric)) As Measure(Of TUnit)
            a.CheckSameDimension(b)
            Return Make(a.RawValue - b.RawValue, a.Dimension)
        End Operator

        ''' <summary>The difference of two temperatures is a temperature difference.</summary>
        Public Shared Operator -(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of UnitTemperature)) As Measure(Of UnitTemperatureDiff)
            a.CheckSameDimension(b)
            Return New Measure(Of UnitTemperatureDiff)(a.RawValue - b.RawValue, a.Dimension)
        End Operator

        ''' <summary>A temperature less a temperature difference is a temperature.</summary>
        Public Shared Operator -(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of UnitTemperatureDiff)) As Measure(Of TUnit)
            a.CheckSameDimension(b)
            Return Make(a.RawValue - b.RawValue, a.Dimension)
        End Operator

        ''' <summary>Negation.</summary>
        Public Shared Operator -(ByVal a As Measure(Of TUnit)) As Measure(Of TUnit)
            Return Make(-a.RawValue, a.Dimension)
        End Operator

        ''' <summary>The measure times a number.</summary>
        Public Shared Overloads Operator *(ByVal a As Measure(Of TUnit), ByVal b As Double) As Measure(Of TUnit)
            Return Make(a.RawValue * b, a.Dimension)
        End Operator

        ''' <summary>A number times the measure.</summary>
        Public Shared Overloads Operator *(ByVal a As Double, ByVal b As Measure(Of TUnit)) As Measure(Of TUnit)
            Return Make(a * b.RawValue, b.Dimension)
        End Operator

        ''' <summary>The measure divided by a number.</summary>
        Public Shared Overloads Operator /(ByVal a As Measure(Of TUnit), ByVal b As Double) As Measure(Of TUnit)
            Return Make(a.RawValue / b, a.Dimension)
        End Operator

        ''' <summary>Product with another measure, of the product dimension.</summary>
        Public Shared Overloads Operator *(ByVal a As Measure(Of TUnit), ByVal b As MeasureBase) As Measure(Of UnitGeneric)
            Return CType(a, MeasureBase) * b
        End Operator

        ''' <summary>Quotient by another measure, of the quotient dimension (a pure number for two of one kind).</summary>
        Public Shared Overloads Operator /(ByVal a As Measure(Of TUnit), ByVal b As MeasureBase) As Measure(Of UnitGeneric)
            Return CType(a, MeasureBase) / b
        End Operator

        ''' <summary>A number divided by the measure, of the inverse dimension.</summary>
        Public Shared Overloads Operator /(ByVal a As Double, ByVal b As Measure(Of TUnit)) As Measure(Of UnitGeneric)
            Return a / CType(b, MeasureBase)
        End Operator

        ''' <summary>The measure raised to a whole power.</summary>
        Public Shared Overloads Operator ^(ByVal a As Measure(Of TUnit), ByVal power As Integer) As Measure(Of UnitGeneric)
            Return CType(a, MeasureBase) ^ power
        End Operator

        ''' <summary>Same value (Nothing equals only Nothing).</summary>
        Public Shared Operator =(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of TUnit)) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return a.CompareTo(b) = 0
        End Operator

        ''' <summary>Different value.</summary>
        Public Shared Operator <>(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of TUnit)) As Boolean
            Return Not a = b
        End Operator

        ''' <summary>Less than.</summary>
        Public Shared Operator <(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of TUnit)) As Boolean
            a.CheckSameDimension(b)
            Return a.RawValue < b.RawValue
        End Operator

        ''' <summary>Less than a measure of combined kinds, taken as this kind.</summary>
        Public Shared Operator <(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of UnitGeneric)) As Boolean
            Dim c As Measure(Of TUnit) = b
            a.CheckSameDimension(c)
            Return a.RawValue < c.RawValue
        End Operator

        ''' <summary>Greater than.</summary>
        Public Shared Operator >(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of TUnit)) As Boolean
            a.CheckSameDimension(b)
            Return a.RawValue > b.RawValue
        End Operator

        ''' <summary>Greater than a measure of combined kinds, taken as this kind.</summary>
        Public Shared Operator >(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of UnitGeneric)) As Boolean
            Dim c As Measure(Of TUnit) = b
            a.CheckSameDimension(c)
            Return a.RawValue > c.RawValue
        End Operator

        ''' <summary>Less than or equal.</summary>
        Public Shared Operator <=(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of TUnit)) As Boolean
            a.CheckSameDimension(b)
            Return a.RawValue <= b.RawValue
        End Operator

        ''' <summary>Less than or equal a measure of combined kinds, taken as this kind.</summary>
        Public Shared Operator <=(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of UnitGeneric)) As Boolean
            Dim c As Measure(Of TUnit) = b
            a.CheckSameDimension(c)
            Return a.RawValue <= c.RawValue
        End Operator

        ''' <summary>Greater than or equal.</summary>
        Public Shared Operator >=(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of TUnit)) As Boolean
            a.CheckSameDimension(b)
            Return a.RawValue >= b.RawValue
        End Operator

        ''' <summary>Greater than or equal a measure of combined kinds, taken as this kind.</summary>
        Public Shared Operator >=(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of UnitGeneric)) As Boolean
            Dim c As Measure(Of TUnit) = b
            a.CheckSameDimension(c)
            Return a.RawValue >= c.RawValue
        End Operator
#End Region

    End Class

End Namespace
