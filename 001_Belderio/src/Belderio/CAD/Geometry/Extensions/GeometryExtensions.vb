Imports System.Runtime.CompilerServices

Namespace Belderio.CAD.Geometry.Extensions

    ''' <summary>Conversions between geometry points and System.Drawing points.</summary>
    Public Module GeometryExtensions

        ''' <summary>The points as System.Drawing points.</summary>
        <Extension()>
        Public Function ToPointF(ByVal points As IEnumerable(Of PointG)) As PointF()
            Return points.Select(Function(p) p.ToPointF).ToArray
        End Function

        ''' <summary>A geometry point at a System.Drawing point.</summary>
        <Extension()>
        Public Function ToPointG(ByVal p As PointF) As PointG
            Return New PointG(p)
        End Function

        ''' <summary>Geometry points at System.Drawing points.</summary>
        <Extension()>
        Public Function ToPointCollection(ByVal points As IEnumerable(Of PointF)) As PointCollection
            Dim pc As New PointCollection
            For Each p As PointF In points
                pc.Add(New PointG(p))
            Next
            Return pc
        End Function

    End Module

End Namespace
