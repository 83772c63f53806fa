' Defines the fixed set of area units, each scaling a value onto a base value with square meters
' at factor 1. Multiplying a number by one of them yields a Measure(Of UnitArea) through the
' inherited operator.
Namespace Belderio.Units

    ''' <summary>
    ''' Units of an area; the SI base unit is cm².
    ''' </summary>
    Public NotInheritable Class UnitArea
        Inherits UnitBase(Of UnitArea)

#Region "Constructors"
        ''' <summary>
        ''' Private, so the shared fields below are the only area units that can exist.
        ''' </summary>
        Private Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double)
            ' Offset is always zero, so ToBase is a pure scale; for example, 10 ft² gives 10 ×
            ' 0.09290304 = 0.9290304.
            MyBase.New(name, symbol, factor, 0, Dimension.Area)
        End Sub
#End Region

#Region "Units"
        ''' <summary>cm²</summary>
        Public Shared ReadOnly Centimeters2 As New UnitArea("Centimeters2", "cm²", 0.0001)
        ''' <summary>m²</summary>
        Public Shared ReadOnly Meters2 As New UnitArea("Meters2", "m²", 1)
        ''' <summary>in²</summary>
        Public Shared ReadOnly Inches2 As New UnitArea("Inches2", "in²", 0.00064516)
        ''' <summary>ft²</summary>
        Public Shared ReadOnly Feet2 As New UnitArea("Feet2", "ft²", 0.09290304)
#End Region

        ''' <summary>
        ''' Zero centimeters2.
        ''' </summary>
        Public Shared ReadOnly Property Zero As Measure(Of UnitArea)
            Get
                ' Delegates to Measure(Of UnitArea).Zero rather than building a value from one of
                ' the units above.
                Return Measure(Of UnitArea).Zero
            End Get
        End Property

    End Class

End Namespace
