Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Document

    Partial Public Class QuickDesignManifold

        Private m_QuickWaterTempID As String = String.Empty

        ''' <summary>
        ''' The ID of the quick design water temperature feeding this manifold (a key of the quick
        ''' design settings' water temperatures), or empty before one is assigned.
        ''' </summary>
        Public Shadows Property WaterTempID As String
            Get
                Return m_QuickWaterTempID
            End Get
            Set(value As String)
                m_QuickWaterTempID = If(value, String.Empty)
            End Set
        End Property

    End Class

    Partial Public Class ManifoldCollection

        ''' <summary>Removes the quick design manifold with the given manifold ID; False when there is none.</summary>
        Public Overloads Function Remove(ByVal manifoldID As String) As Boolean
            Dim m = Item(manifoldID)
            If m Is Nothing Then Return False
            Return Remove(DirectCast(m, Manifold))
        End Function

    End Class

End Namespace
