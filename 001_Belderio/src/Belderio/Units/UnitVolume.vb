' Defines the volume units as fixed shared instances whose factors are given in cubic metres:
' Meters3 is 1 and Liters 0.001, and cubic feet and both gallons are exact metre-based values.
Namespace Belderio.Units

    ''' <summary>
    ''' Units of a volume; the SI base unit is L.
    ''' </summary>
    Public NotInheritable Class UnitVolume
        Inherits UnitBase(Of UnitVolume)

#Region "Constructors"
        Private Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double)
            ' Volumes pass a zero offset, so conversion is by factor alone: 10 US gal is 10 ×
            ' 0.003785411784 = 0.03785 m³, or 37.85 L.
            MyBase.New(name, symbol, factor, 0, Dimension.Volume)
        End Sub
#End Region

#Region "Units"
        ''' <summary>m³</summary>
        Public Shared ReadOnly Meters3 As New UnitVolume("Meters3", "m³", 1)
        ''' <summary>L</summary>
        Public Shared ReadOnly Liters As New UnitVolume("Liters", "L", 0.001)
        ''' <summary>ft³</summary>
        Public Shared ReadOnly Feet3 As New UnitVolume("Feet3", "ft³", 0.028316846592)
        ''' <summary>US gal</summary>
        Public Shared ReadOnly GallonsUS As New UnitVolume("GallonsUS", "US gal", 0.003785411784)
        ''' <summary>Imp gal</summary>
        Public Shared ReadOnly GallonsIMP As New UnitVolume("GallonsIMP", "Imp gal", 0.00454609)
#End Region

        ''' <summary>
        ''' Zero liters.
        ''' </summary>
        Public Shared ReadOnly Property Zero As Measure(Of UnitVolume)
            Get
                Return Measure(Of UnitVolume).Zero
            End Get
        End Property

    End Class

End Namespace
