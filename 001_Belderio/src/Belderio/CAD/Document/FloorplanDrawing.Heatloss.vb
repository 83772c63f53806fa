Imports System.Runtime.CompilerServices
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>A floorplan's walls' exposed surfaces, worked out again before a heat loss calculation.</summary>
    Partial Public Class FloorplanDrawing

        ''' <summary>Works out again the exposed surfaces of every wall on the floorplan from its present geometry.</summary>
        Public Sub UpdateExposedSurfaces()
            For Each w In Walls
                w.UpdateExposedSurfaces()
            Next
        End Sub

    End Class

    ''' <summary>
    ''' Totals and averages of a list of walls the heat loss reports read: lengths, areas and
    ''' heights of the exposed walls and of the cold partitions. Averages are weighted by length
    ''' and are zero for a list with no length.
    ''' </summary>
    Public Module WallListExtensions

        ''' <summary>The total length of the walls exposed to the outside.</summary>
        <Extension()>
        Public Function ExposedLength(ByVal walls As List(Of Wall)) As Measure(Of UnitLength)
            Return walls.Sum(Function(w) Inches(w.ExposedLength)) * UnitLength.Inches
        End Function

        ''' <summary>The total exposed area above grade (foundation wall and framed wall), less openings.</summary>
        <Extension()>
        Public Function TotalNetExposedAreaAboveGradeLine(ByVal walls As List(Of Wall)) As Measure(Of UnitArea)
            Return walls.Sum(Function(w) w.AboveGradeExposedSurfaces.TotalArea.ConvertTo(UnitArea.Meters2)) * UnitArea.Meters2
        End Function

        ''' <summary>The exposed walls' height above grade, averaged by exposed length.</summary>
        <Extension()>
        Public Function AverageExposedWallHeightAboveGrade(ByVal walls As List(Of Wall)) As Measure(Of UnitLength)
            Return WeightedAverage(walls, Function(w) Inches(w.ExposedLength), Function(w) Inches(w.AverageHeight) - Inches(w.DepthBelowGrade))
        End Function

        ''' <summary>The exposed walls' depth below grade, averaged by exposed length.</summary>
        <Extension()>
        Public Function AverageDepthBelowGrade(ByVal walls As List(Of Wall)) As Measure(Of UnitLength)
            Return WeightedAverage(walls, Function(w) Inches(w.ExposedLength), Function(w) Inches(w.DepthBelowGrade))
        End Function

        ''' <summary>The total length of the cold partitions among the walls.</summary>
        <Extension()>
        Public Function ColdPartitionLength(ByVal walls As List(Of Wall)) As Measure(Of UnitLength)
            Return walls.Where(Function(w) w.IsColdPartition).Sum(Function(w) Inches(w.Length)) * UnitLength.Inches
        End Function

        ''' <summary>The total area of the cold partitions among the walls, less their openings.</summary>
        <Extension()>
        Public Function ColdPartitionArea(ByVal walls As List(Of Wall)) As Measure(Of UnitArea)
            Return walls.Where(Function(w) w.IsColdPartition).Sum(Function(w) w.TotalNetArea.ConvertTo(UnitArea.Meters2)) * UnitArea.Meters2
        End Function

        ''' <summary>The cold partitions' height, averaged by length.</summary>
        <Extension()>
        Public Function ColdPartitionAverageHeight(ByVal walls As List(Of Wall)) As Measure(Of UnitLength)
            Return WeightedAverage(walls.Where(Function(w) w.IsColdPartition).ToList(), Function(w) Inches(w.Length), Function(w) Inches(w.AverageHeight))
        End Function

        Private Function WeightedAverage(ByVal walls As List(Of Wall), ByVal weight As Func(Of Wall, Double), ByVal value As Func(Of Wall, Double)) As Measure(Of UnitLength)
            Dim total = walls.Sum(weight)
            If total <= 0 Then Return UnitLength.Zero
            Return (walls.Sum(Function(w) weight(w) * value(w)) / total) * UnitLength.Inches
        End Function

        Private Function Inches(ByVal length As Measure(Of UnitLength)) As Double
            Return If(length Is Nothing, 0, length.ConvertTo(UnitLength.Inches))
        End Function

    End Module

End Namespace
