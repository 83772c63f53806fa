Namespace Belderio.Units

    ''' <summary>
    ''' A physical quantity kept as its SI base value with its dimension. Measures of different
    ''' kinds multiply and divide through this class into a Measure(Of UnitGeneric), which
    ''' converts to the measure of the resulting kind (length x length = area, and so on).
    ''' </summary>
    <Serializable()>
    Public MustInherit Class MeasureBase

#Region "Fields"
        Private ReadOnly m_RawValue As Double
        Private ReadOnly m_Dimension As Dimension
#End Region

#Region "Constructors"
        ''' <summary>
        ''' A measure of rawValue SI base units of dimension.
        ''' </summary>
        Protected Sub New(ByVal rawValue As Double, ByVal dimension As Dimension)
            m_RawValue = rawValue
            m_Dimension = dimension
        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' The value in SI base units (K for temperatures and their differences).
        ''' </summary>
        Public ReadOnly Property RawValue As Double
            Get
                Return m_RawValue
            End Get
        End Property

        ''' <summary>
        ''' The value in SI base units (same as <see cref="RawValue"/>).
        ''' </summary>
        Public ReadOnly Property Value As Double
            Get
                Return m_RawValue
            End Get
        End Property

        ''' <summary>
        ''' The value of a pure number, such as the ratio of two measures of one kind.
        ''' </summary>
        Public ReadOnly Property DimensionlessValue As Double
            Get
                If Not m_Dimension.IsDimensionless Then
                    Throw New InvalidOperationException("A measure of dimension " & m_Dimension.ToString() & " is not a pure number.")
                End If
                Return m_RawValue
            End Get
        End Property

        ''' <summary>
        ''' The dimension of the quantity.
        ''' </summary>
        Public ReadOnly Property Dimension As Dimension
            Get
                Return m_Dimension
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' The value in unit. The unit must be of the measure's dimension.
        ''' </summary>
        Public Function ConvertTo(ByVal unit As Unit) As Double
            If unit Is Nothing Then Throw New ArgumentNullException("unit")
            If unit.Dimension <> m_Dimension Then
                Throw New ArgumentException("A measure of dimension " & m_Dimension.ToString() & " can't be expressed in " & unit.Symbol & ".", "unit")
            End If
            Return unit.FromBase(m_RawValue)
        End Function

        ''' <summary>
        ''' True when the measure can be expressed in unit (same dimension).
        ''' </summary>
        Public Function CompatibleWithUnits(ByVal unit As Unit) As Boolean
            Return unit IsNot Nothing AndAlso unit.Dimension = m_Dimension
        End Function

        ''' <summary>
        ''' The value in unit followed by the unit's symbol, e.g. "12 in".
        ''' </summary>
        Public Overloads Function ToString(ByVal unit As Unit) As String
            Return ConvertTo(unit).ToString("0.##") & " " & unit.Symbol
        End Function

        ''' <summary>
        ''' The value in unit formatted with format (a .NET numeric format), without the symbol.
        ''' </summary>
        Public Overloads Function ToString(ByVal unit As Unit, ByVal format As String) As String
            Return ConvertTo(unit).ToString(format)
        End Function

        ''' <summary>
        ''' The SI base value and dimension.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim dimensionText = m_Dimension.ToString()
            If dimensionText.Length = 0 Then Return m_RawValue.ToString()
            Return m_RawValue.ToString() & " " & dimensionText
        End Function

        ''' <summary>
        ''' True when other is a measure of the same dimension and base value.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Dim other = TryCast(obj, MeasureBase)
            If other Is Nothing Then Return False
            Return other.m_Dimension = m_Dimension AndAlso other.m_RawValue = m_RawValue
        End Function

        ''' <summary>
        ''' Hash of value and dimension.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return m_RawValue.GetHashCode() Xor m_Dimension.GetHashCode()
        End Function

        ''' <summary>
        ''' Throws unless other has this measure's dimension.
        ''' </summary>
        Protected Sub CheckSameDimension(ByVal other As MeasureBase)
            If other.m_Dimension <> m_Dimension Then
                Throw New InvalidOperationException("Measures of dimensions " & m_Dimension.ToString() & " and " & other.m_Dimension.ToString() & " can't be combined.")
            End If
        End Sub
#End Region

#Region "Operators"
        ''' <summary>
        ''' Product of two measures, of the product dimension.
        ''' </summary>
        Public Shared Operator *(ByVal a As MeasureBase, ByVal b As MeasureBase) As Measure(Of UnitGeneric)
            If a Is Nothing OrElse b Is Nothing Then Return Nothing
            Return New Measure(Of UnitGeneric)(a.m_RawValue * b.m_RawValue, a.m_Dimension * b.m_Dimension)
        End Operator

        ''' <summary>
        ''' Quotient of two measures, of the quotient dimension.
        ''' </summary>
        Public Shared Operator /(ByVal a As MeasureBase, ByVal b As MeasureBase) As Measure(Of UnitGeneric)
            If a Is Nothing OrElse b Is Nothing Then Return Nothing
            Return New Measure(Of UnitGeneric)(a.m_RawValue / b.m_RawValue, a.m_Dimension / b.m_Dimension)
        End Operator

        ''' <summary>
        ''' The measure times a number.
        ''' </summary>
        Public Shared Operator *(ByVal a As MeasureBase, ByVal b As Double) As Measure(Of UnitGeneric)
            If a Is Nothing Then Return Nothing
            Return New Measure(Of UnitGeneric)(a.m_RawValue * b, a.m_Dimension)
        End Operator

        ''' <summary>
        ''' A number times the measure.
        ''' </summary>
        Public Shared Operator *(ByVal a As Double, ByVal b As MeasureBase) As Measure(Of UnitGeneric)
            Return b * a
        End Operator

        ''' <summary>
        ''' The measure divided by a number.
        ''' </summary>
        Public Shared Operator /(ByVal a As MeasureBase, ByVal b As Double) As Measure(Of UnitGeneric)
            Return a * (1.0 / b)
        End Operator

        ''' <summary>
        ''' The measure raised to a whole power, of the power of its dimension.
        ''' </summary>
        Public Shared Operator ^(ByVal a As MeasureBase, ByVal power As Integer) As Measure(Of UnitGeneric)
            If a Is Nothing Then Return Nothing
            Return New Measure(Of UnitGeneric)(Math.Pow(a.m_RawValue, power), a.m_Dimension ^ power)
        End Operator

        ''' <summary>
        ''' A number divided by the measure, of the inverse dimension.
        ''' </summary>
        Public Shared Operator /(ByVal a As Double, ByVal b As MeasureBase) As Measure(Of UnitGeneric)
            If b Is Nothing Then Return Nothing
            Return New Measure(Of UnitGeneric)(a / b.m_RawValue, Dimension.None / b.m_Dimension)
        End Operator
#End Region

    End Class

End Namespace
