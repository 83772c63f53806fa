Imports System.Runtime.CompilerServices

Namespace Belderio.CAD.Geometry.Extensions

    ''' <summary>Conversions between geometry points and System.Drawing points.</summary>
    Public Module GeometryExtensions

        ''' <summary>The points as System.Drawing points.</summary>
        <Extension()>
        Public Function ToPointF(ByVal points As IEnumerable(Of PointG)) As PointF()
            Return points.Select(Function(p) p.ToPointF).ToArray
        End Function

    End Module

End Namespace
