Namespace Belderio.Units

    ''' <summary>
    ''' A quantity of one kind (length, area, temperature ...) kept in SI base units, built as
    ''' value * unit (e.g. 12 * UnitLength.Inches) and read back in any unit of its kind.
    ''' Measure(Of UnitGeneric) holds the result of combining kinds and converts to the kind
    ''' of its dimension.
    ''' </summary>
    <Serializable()>
    Public Class Measure(Of TUnit As Unit)
        Inherits MeasureBase
        Implements IComparable, IComparable(Of Measure(Of TUnit))

#Region "Fields"
        Private Shared ReadOnly s_Kind As Dimension? = KindDimensions.Of(GetType(TUnit))
        Private Shared ReadOnly s_Zero As Measure(Of TUnit) = If(s_Kind.HasValue, New Measure(Of TUnit)(0, s_Kind.Value), Nothing)
#End Region

#Region "Constructors"
        ''' <summary>
        ''' A measure of baseValue SI base units of dimension.
        ''' </summary>
        Friend Sub New(ByVal baseValue As Double, ByVal dimension As Dimension)
            MyBase.New(baseValue, dimension)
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
        ''' value limited to the range from min to max.
        ''' </summary>
        Public Shared Function Clamp(ByVal value As Measure(Of TUnit), ByVal min As Measure(Of TUnit), ByVal max As Measure(Of TUnit)) As Measure(Of TUnit)
            If value < min Then Return min
            If value > max Then Return max
            Return value
        End Function

        Private Shared Function Make(ByVal baseValue As Double, ByVal dimension As Dimension) As Measure(Of TUnit)
            Return New Measure(Of TUnit)(baseValue, dimension)
        End Function
#End Region

#Region "Methods"
        ''' <summary>
        ''' True when the two measures differ by no more than 1E-6 of the larger (or 1E-9 in base units near zero).
        ''' </summary>
        Public Function ApproxEqualTo(ByVal other As Measure(Of TUnit)) As Boolean
            If other Is Nothing Then Return False
            Dim tolerance = Math.Max(1.0E-09, 1.0E-06 * Math.Max(Math.Abs(BaseValue), Math.Abs(other.BaseValue)))
            Return Math.Abs(BaseValue - other.BaseValue) <= tolerance
        End Function

        ''' <summary>
        ''' True when the two measures differ by no more than tolerance SI base units.
        ''' </summary>
        Public Function ApproxEqualTo(ByVal other As Measure(Of TUnit), ByVal tolerance As Double) As Boolean
            If other Is Nothing Then Return False
            Return Math.Abs(BaseValue - other.BaseValue) <= tolerance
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
            Return ApproxEqualTo(other, Math.Abs(tolerance.BaseValue))
        End Function

        ''' <summary>
        ''' Compares by value.
        ''' </summary>
        Public Function CompareTo(ByVal other As Measure(Of TUnit)) As Integer Implements IComparable(Of Measure(Of TUnit)).CompareTo
            If other Is Nothing Then Return 1
            Return BaseValue.CompareTo(other.BaseValue)
        End Function

        Private Function CompareToObject(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Return CompareTo(TryCast(obj, Measure(Of TUnit)))
        End Function
#End Region

#Region "Conversions"
        ''' <summary>
        ''' A measure of combined kinds as a measure of this kind; its dimension must be this kind's.
        ''' </summary>
        Public Shared Widening Operator CType(ByVal m As Measure(Of UnitGeneric)) As Measure(Of TUnit)
            If m Is Nothing Then Return Nothing
            If s_Kind.HasValue AndAlso m.Dimension <> s_Kind.Value Then
                Throw New InvalidCastException("A measure of dimension " & m.Dimension.ToString() & " is not a " & GetType(TUnit).Name & " measure.")
            End If
            Return Make(m.BaseValue, m.Dimension)
        End Operator

        ''' <summary>
        ''' The measure as a measure of any kind, for combining with other kinds.
        ''' </summary>
        Public Shared Narrowing Operator CType(ByVal m As Measure(Of TUnit)) As Measure(Of UnitGeneric)
            If m Is Nothing Then Return Nothing
            Return New Measure(Of UnitGeneric)(m.BaseValue, m.Dimension)
        End Operator
#End Region

#Region "Operators"
        ''' <summary>Sum.</summary>
        Public Shared Operator +(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of TUnit)) As Measure(Of TUnit)
            a.CheckSameDimension(b)
            Return Make(a.BaseValue + b.BaseValue, a.Dimension)
        End Operator

        ''' <summary>Difference.</summary>
        Public Shared Operator -(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of TUnit)) As Measure(Of TUnit)
            a.CheckSameDimension(b)
            Return Make(a.BaseValue - b.BaseValue, a.Dimension)
        End Operator

        ''' <summary>Negation.</summary>
        Public Shared Operator -(ByVal a As Measure(Of TUnit)) As Measure(Of TUnit)
            Return Make(-a.BaseValue, a.Dimension)
        End Operator

        ''' <summary>The difference of two temperatures is a temperature difference.</summary>
        Public Shared Operator -(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of UnitTemperature)) As Measure(Of UnitTemperatureDiff)
            a.CheckSameDimension(b)
            Return New Measure(Of UnitTemperatureDiff)(a.BaseValue - b.BaseValue, a.Dimension)
        End Operator

        ''' <summary>A temperature less a temperature difference is a temperature.</summary>
        Public Shared Operator -(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of UnitTemperatureDiff)) As Measure(Of TUnit)
            a.CheckSameDimension(b)
            Return Make(a.BaseValue - b.BaseValue, a.Dimension)
        End Operator

        ''' <summary>A temperature plus a temperature difference is a temperature.</summary>
        Public Shared Operator +(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of UnitTemperatureDiff)) As Measure(Of TUnit)
            a.CheckSameDimension(b)
            Return Make(a.BaseValue + b.BaseValue, a.Dimension)
        End Operator

        ''' <summary>The measure times a number.</summary>
        Public Shared Operator *(ByVal a As Measure(Of TUnit), ByVal b As Double) As Measure(Of TUnit)
            Return Make(a.BaseValue * b, a.Dimension)
        End Operator

        ''' <summary>A number times the measure.</summary>
        Public Shared Operator *(ByVal a As Double, ByVal b As Measure(Of TUnit)) As Measure(Of TUnit)
            Return Make(a * b.BaseValue, b.Dimension)
        End Operator

        ''' <summary>The measure divided by a number.</summary>
        Public Shared Operator /(ByVal a As Measure(Of TUnit), ByVal b As Double) As Measure(Of TUnit)
            Return Make(a.BaseValue / b, a.Dimension)
        End Operator

        ''' <summary>The ratio of two measures of one kind.</summary>
        Public Shared Operator /(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of TUnit)) As Double
            a.CheckSameDimension(b)
            Return a.BaseValue / b.BaseValue
        End Operator

        ''' <summary>Product with a measure of another kind.</summary>
        Public Shared Operator *(ByVal a As Measure(Of TUnit), ByVal b As MeasureBase) As Measure(Of UnitGeneric)
            Return CType(a, MeasureBase) * b
        End Operator

        ''' <summary>Quotient by a measure of another kind.</summary>
        Public Shared Operator /(ByVal a As Measure(Of TUnit), ByVal b As MeasureBase) As Measure(Of UnitGeneric)
            Return CType(a, MeasureBase) / b
        End Operator

        ''' <summary>A number divided by the measure, of the inverse dimension.</summary>
        Public Shared Operator /(ByVal a As Double, ByVal b As Measure(Of TUnit)) As Measure(Of UnitGeneric)
            Return a / CType(b, MeasureBase)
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
            Return a.BaseValue < b.BaseValue
        End Operator

        ''' <summary>Greater than.</summary>
        Public Shared Operator >(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of TUnit)) As Boolean
            a.CheckSameDimension(b)
            Return a.BaseValue > b.BaseValue
        End Operator

        ''' <summary>Less than or equal.</summary>
        Public Shared Operator <=(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of TUnit)) As Boolean
            a.CheckSameDimension(b)
            Return a.BaseValue <= b.BaseValue
        End Operator

        ''' <summary>Greater than or equal.</summary>
        Public Shared Operator >=(ByVal a As Measure(Of TUnit), ByVal b As Measure(Of TUnit)) As Boolean
            a.CheckSameDimension(b)
            Return a.BaseValue >= b.BaseValue
        End Operator
#End Region

    End Class

End Namespace
