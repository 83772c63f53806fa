' Collects the edges of every region in list order, each region giving its outer boundary's edges
' first and then its holes', into one new collection.
Namespace Belderio.CAD.Geometry

    Partial Public Class GeneralPolygonCollection

        ''' <summary>The edges of every polygon: outlines and holes.</summary>
        Public ReadOnly Property EdgeVectors As VectorCollection
            Get
                Dim vc As New VectorCollection
                For Each gp As GeneralPolygon In Me
                    vc.Add(gp.EdgeVectors)
                Next
                Return vc
            End Get
        End Property

    End Class

End Namespace
