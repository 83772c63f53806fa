Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D

Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class Circuit

        ''' <summary>The diameter of a manifold tag, in drawing units.</summary>
        Public Const ManifoldTagSize As Double = 3.0

        ''' <summary>
        ''' The tag that marks a manifold's circuits: a circle of ManifoldTagSize about center with
        ''' the manifold's number written in it.
        ''' </summary>
        Public Shared Function DrawManifoldTag(ByVal center As PointG, ByVal manifoldNumber As Integer) As EntityList2D
            Dim result As New EntityList2D
            Dim p = center.ToPointF
            result.Add(New CADCircle(p, ManifoldTagSize / 2))
            result.Add(New CADText(p, manifoldNumber.ToString(), CSng(ManifoldTagSize * 0.6), ContentAlignment.MiddleCenter))
            Return result
        End Function

    End Class

End Namespace
