Imports System.Collections.ObjectModel
Imports Belderio.Units

Namespace Belderio.Radiant.SupplyReturn

    ''' <summary>
    ''' How one connection of a fitting loses pressure: as an equivalent length of the pipe it joins,
    ''' or from the maker's own data (worked out elsewhere).
    ''' </summary>
    Public Class ConnectionHeadlossData

        ''' <summary>
        ''' Where the connection's head loss comes from.
        ''' </summary>
        Public Enum HeadLossCalculationMode
            ''' <summary>Extra length of the pipe the connection joins.</summary>
            HeadLossCalc_Equivalent = 0
            ''' <summary>The maker's head loss data.</summary>
            HeadLossCalc_OEM = 1
        End Enum

        ''' <summary>Name shown for the connection.</summary>
        Public Property Name As String = String.Empty

        ''' <summary>Where the head loss comes from.</summary>
        Public Property CalculationMode As HeadLossCalculationMode

        ''' <summary>Equivalent length of pipe.</summary>
        Public Property EquivalentLength As Measure(Of UnitLength) = UnitLength.Zero

        ''' <summary>A copy.</summary>
        Public Function Clone() As ConnectionHeadlossData
            Return DirectCast(MemberwiseClone(), ConnectionHeadlossData)
        End Function

    End Class

    ''' <summary>
    ''' The connection head losses along a pipe, each under its own name.
    ''' </summary>
    Public Class ConnectionHeadlossDataCollection
        Inherits Collection(Of ConnectionHeadlossData)

        ''' <summary>Adds a copy of data named name.</summary>
        Public Overloads Sub Add(ByVal name As String, ByVal data As ConnectionHeadlossData)
            Dim c As ConnectionHeadlossData = data.Clone()
            c.Name = name
            Add(c)
        End Sub

    End Class

End Namespace
