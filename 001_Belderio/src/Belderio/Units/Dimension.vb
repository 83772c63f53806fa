Namespace Belderio.Units

    ''' <summary>
    ''' The physical dimension of a quantity as exponents of length, mass, time and temperature.
    ''' Measures multiply and divide by adding and subtracting these exponents.
    ''' </summary>
    <Serializable()>
    Public Structure Dimension

#Region "Fields"
        Private ReadOnly m_Length As Integer
        Private ReadOnly m_Mass As Integer
        Private ReadOnly m_Time As Integer
        Private ReadOnly m_Temperature As Integer
#End Region

#Region "Constructors"
        ''' <summary>
        ''' A dimension of the given exponents.
        ''' </summary>
        Public Sub New(ByVal length As Integer, ByVal mass As Integer, ByVal time As Integer, ByVal temperature As Integer)
            m_Length = length
            m_Mass = mass
            m_Time = time
            m_Temperature = temperature
        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' True for a pure number (all exponents zero).
        ''' </summary>
        Public ReadOnly Property IsDimensionless As Boolean
            Get
                Return m_Length = 0 AndAlso m_Mass = 0 AndAlso m_Time = 0 AndAlso m_Temperature = 0
            End Get
        End Property
#End Region

#Region "Operators"
        ''' <summary>
        ''' The dimension of a product.
        ''' </summary>
        Public Shared Operator *(ByVal a As Dimension, ByVal b As Dimension) As Dimension
            Return New Dimension(a.m_Length + b.m_Length, a.m_Mass + b.m_Mass, a.m_Time + b.m_Time, a.m_Temperature + b.m_Temperature)
        End Operator

        ''' <summary>
        ''' The dimension of a quotient.
        ''' </summary>
        Public Shared Operator /(ByVal a As Dimension, ByVal b As Dimension) As Dimension
            Return New Dimension(a.m_Length - b.m_Length, a.m_Mass - b.m_Mass, a.m_Time - b.m_Time, a.m_Temperature - b.m_Temperature)
        End Operator

        ''' <summary>
        ''' The dimension raised to a whole power.
        ''' </summary>
        Public Shared Operator ^(ByVal a As Dimension, ByVal power As Integer) As Dimension
            Return New Dimension(a.m_Length * power, a.m_Mass * power, a.m_Time * power, a.m_Temperature * power)
        End Operator

        ''' <summary>
        ''' Same exponents.
        ''' </summary>
        Public Shared Operator =(ByVal a As Dimension, ByVal b As Dimension) As Boolean
            Return a.m_Length = b.m_Length AndAlso a.m_Mass = b.m_Mass AndAlso a.m_Time = b.m_Time AndAlso a.m_Temperature = b.m_Temperature
        End Operator

        ''' <summary>
        ''' Different exponents.
        ''' </summary>
        Public Shared Operator <>(ByVal a As Dimension, ByVal b As Dimension) As Boolean
            Return Not a = b
        End Operator
#End Region

#Region "Methods"
        ''' <summary>
        ''' Same exponents.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return TypeOf obj Is Dimension AndAlso DirectCast(obj, Dimension) = Me
        End Function

        ''' <summary>
        ''' Hash of the exponents.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return ((m_Length * 31 + m_Mass) * 31 + m_Time) * 31 + m_Temperature
        End Function

        ''' <summary>
        ''' The exponents in SI base symbols, e.g. "m^2 kg s^-3".
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim parts As New List(Of String)
            AddPart(parts, "m", m_Length)
            AddPart(parts, "kg", m_Mass)
            AddPart(parts, "s", m_Time)
            AddPart(parts, "K", m_Temperature)
            Return String.Join(" ", parts.ToArray())
        End Function

        Private Shared Sub AddPart(ByVal parts As List(Of String), ByVal symbol As String, ByVal exponent As Integer)
            If exponent = 1 Then
                parts.Add(symbol)
            ElseIf exponent <> 0 Then
                parts.Add(symbol & "^" & exponent.ToString())
            End If
        End Sub
#End Region

#Region "Shared dimensions"
        ''' <summary>A pure number.</summary>
        Public Shared ReadOnly None As New Dimension(0, 0, 0, 0)
        ''' <summary>m</summary>
        Public Shared ReadOnly Length As New Dimension(1, 0, 0, 0)
        ''' <summary>m2</summary>
        Public Shared ReadOnly Area As New Dimension(2, 0, 0, 0)
        ''' <summary>m3</summary>
        Public Shared ReadOnly Volume As New Dimension(3, 0, 0, 0)
        ''' <summary>K</summary>
        Public Shared ReadOnly Temperature As New Dimension(0, 0, 0, 1)
        ''' <summary>W = kg m2 / s3</summary>
        Public Shared ReadOnly Power As New Dimension(2, 1, -3, 0)
        ''' <summary>W/m2</summary>
        Public Shared ReadOnly PowerFlux As New Dimension(0, 1, -3, 0)
        ''' <summary>m2 K / W</summary>
        Public Shared ReadOnly RValue As New Dimension(0, -1, 3, 1)
        ''' <summary>W / m2 K</summary>
        Public Shared ReadOnly UValue As New Dimension(0, 1, -3, -1)
        ''' <summary>Pa</summary>
        Public Shared ReadOnly Pressure As New Dimension(-1, 1, -2, 0)
        ''' <summary>m/s</summary>
        Public Shared ReadOnly Velocity As New Dimension(1, 0, -1, 0)
        ''' <summary>m3/s</summary>
        Public Shared ReadOnly VolumetricFlowRate As New Dimension(3, 0, -1, 0)
        ''' <summary>Pa/m</summary>
        Public Shared ReadOnly FrictionRate As New Dimension(-2, 1, -2, 0)
        ''' <summary>W / m K</summary>
        Public Shared ReadOnly ThermalConductivity As New Dimension(1, 1, -3, -1)
        ''' <summary>1/s</summary>
        Public Shared ReadOnly Rate As New Dimension(0, 0, -1, 0)
        ''' <summary>kg/m3</summary>
        Public Shared ReadOnly Density As New Dimension(-3, 1, 0, 0)
        ''' <summary>Pa s</summary>
        Public Shared ReadOnly Viscosity As New Dimension(-1, 1, -1, 0)
        ''' <summary>J / kg K</summary>
        Public Shared ReadOnly SpecificHeat As New Dimension(2, 0, -2, -1)
        ''' <summary>m K / W (thermal resistivity, 1 / conductivity)</summary>
        Public Shared ReadOnly ThermalResistance As New Dimension(-1, -1, 3, 1)
#End Region

    End Structure

End Namespace
