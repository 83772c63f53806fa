Imports System.Runtime.CompilerServices

Namespace Belderio.Units

    ''' <summary>Lengths got from areas.</summary>
    Public Module MeasureAreaExtensions

        ''' <summary>The side of a square of the given area.</summary>
        <Extension()>
        Public Function Sqrt(ByVal area As Measure(Of UnitArea)) As Measure(Of UnitLength)
            Dim m2 = area.ConvertTo(UnitArea.Meters2)
            If m2 < 0 Then Throw New ArgumentOutOfRangeException("area", "An area below zero has no side.")
            Return Math.Sqrt(m2) * UnitLength.Meters
        End Function

    End Module

End Namespace
