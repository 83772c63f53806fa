Namespace Belderio.Units

    ''' <summary>
    ''' A unit of measure: its symbol and how a value in it maps onto the SI base value of its
    ''' dimension (base = value * Factor + Offset; only absolute temperatures have an offset).
    ''' </summary>
    Public MustInherit Class Unit

#Region "Fields"
        Private ReadOnly m_Name As String
        Private ReadOnly m_Symbol As String
        Private ReadOnly m_Factor As Double
        Private ReadOnly m_Offset As Double
        Private ReadOnly m_Dimension As Dimension
#End Region

#Region "Constructors"
        ''' <summary>
        ''' A unit worth factor SI base units (plus offset) of the given dimension.
        ''' </summary>
        Protected Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double, ByVal offset As Double, ByVal dimension As Dimension)
            m_Name = name.Replace("_", " ")
            m_Symbol = symbol
            m_Factor = factor
            m_Offset = offset
            m_Dimension = dimension
        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' The unit's name, e.g. "Feet".
        ''' </summary>
        Public ReadOnly Property UnitName As String
            Get
                Return m_Name
            End Get
        End Property

        ''' <summary>
        ''' The unit's symbol, e.g. "ft".
        ''' </summary>
        Public ReadOnly Property Symbol As String
            Get
                Return m_Symbol
            End Get
        End Property

        ''' <summary>
        ''' The unit's symbol, e.g. "ft" (same as <see cref="Symbol"/>).
        ''' </summary>
        Public ReadOnly Property UnitSymbol As String
            Get
                Return m_Symbol
            End Get
        End Property

        ''' <summary>
        ''' SI base units in one of this unit.
        ''' </summary>
        Public ReadOnly Property Factor As Double
            Get
                Return m_Factor
            End Get
        End Property

        ''' <summary>
        ''' SI base value of zero in this unit (non zero only for absolute temperatures).
        ''' </summary>
        Public ReadOnly Property Offset As Double
            Get
                Return m_Offset
            End Get
        End Property

        ''' <summary>
        ''' The dimension the unit measures.
        ''' </summary>
        Public ReadOnly Property Dimension As Dimension
            Get
                Return m_Dimension
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' The SI base value of value in this unit.
        ''' </summary>
        Public Function ToBase(ByVal value As Double) As Double
            Return value * m_Factor + m_Offset
        End Function

        ''' <summary>
        ''' The value in this unit of an SI base value.
        ''' </summary>
        Public Function FromBase(ByVal baseValue As Double) As Double
            Return (baseValue - m_Offset) / m_Factor
        End Function

        ''' <summary>
        ''' value in this unit expressed in toUnit (a unit of the same dimension).
        ''' </summary>
        Public Function Convert(ByVal value As Double, ByVal toUnit As Unit) As Double
            If toUnit.Dimension <> m_Dimension Then
                Throw New ArgumentException(m_Symbol & " can't be converted to " & toUnit.Symbol & ".", "toUnit")
            End If
            Return toUnit.FromBase(ToBase(value))
        End Function

        ''' <summary>
        ''' The symbol.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return m_Symbol
        End Function
#End Region

    End Class

    ''' <summary>
    ''' A unit of any dimension. Every unit is one; a value times a UnitGeneric gives a
    ''' Measure(Of UnitGeneric), which converts to the measure of its dimension.
    ''' </summary>
    Public Class UnitGeneric
        Inherits Unit

        ''' <summary>
        ''' A unit worth factor SI base units (plus offset) of the given dimension.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double, ByVal offset As Double, ByVal dimension As Dimension)
            MyBase.New(name, symbol, factor, offset, dimension)
        End Sub

        ''' <summary>
        ''' value in unit, as a measure of the unit's dimension.
        ''' </summary>
        Public Shared Operator *(ByVal value As Double, ByVal unit As UnitGeneric) As Measure(Of UnitGeneric)
            Return New Measure(Of UnitGeneric)(unit.ToBase(value), unit.Dimension)
        End Operator

    End Class

    ''' <summary>
    ''' Base of the unit classes of one kind: a value times such a unit gives a Measure of that kind.
    ''' </summary>
    Public MustInherit Class UnitBase(Of TUnit As Unit)
        Inherits UnitGeneric

        ''' <summary>
        ''' A unit worth factor SI base units (plus offset) of the given dimension.
        ''' </summary>
        Protected Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double, ByVal offset As Double, ByVal dimension As Dimension)
            MyBase.New(name, symbol, factor, offset, dimension)
        End Sub

        ''' <summary>
        ''' value in unit, e.g. 12 * UnitLength.Inches.
        ''' </summary>
        Public Shared Overloads Operator *(ByVal value As Double, ByVal unit As UnitBase(Of TUnit)) As Measure(Of TUnit)
            Return New Measure(Of TUnit)(unit.ToBase(value), unit.Dimension)
        End Operator

    End Class

End Namespace
