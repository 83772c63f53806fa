Namespace Belderio.CAD.Document.DrawingEntities

    ' The drawn areas a manifold serves when the project is laid out by the quick design.
    Partial Public Class Manifold

        ''' <summary>The drawn areas (rooms, snow melt areas) of the document laid out by the quick design whose circuits run from this manifold.</summary>
        Public ReadOnly Property QDPanels As QuickDrawingPanelCollection
            Get
                Dim result As New QuickDrawingPanelCollection
                Dim doc = Document
                If doc Is Nothing Then Return result
                For Each fp In doc.Floorplans
                    For Each ra In fp.RadiantAreas
                        If ra.QuickDesignManifold Is Me AndAlso TypeOf ra Is IQuickDrawingDesignPanelInfo Then result.Add(DirectCast(ra, IQuickDrawingDesignPanelInfo))
                    Next
                Next
                Return result
            End Get
        End Property

    End Class

End Namespace
