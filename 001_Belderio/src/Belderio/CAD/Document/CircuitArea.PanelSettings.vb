Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    Partial Public Class CircuitArea

        ''' <summary>
        ''' The radiant panel the area's circuits are laid in: that of the room holding the area's
        ''' middle, else the project's default panel for the level's kind (Nothing off a document).
        ''' </summary>
        Public ReadOnly Property RadiantPanelSettings As Radiant.RadiantPanel Implements ICircuitLayoutArea.RadiantPanelSettings
            Get
                If m_CachedPanelSettings Is Nothing Then m_CachedPanelSettings = FindPanelSettings()
                Return m_CachedPanelSettings
            End Get
        End Property

        Private Function FindPanelSettings() As Radiant.RadiantPanel
            Dim fp = TryCast(ParentDrawing, FloorplanDrawing)
            If fp Is Nothing OrElse m_Polygon Is Nothing Then Return Nothing
            Dim middle = m_Polygon.Centroid
            For Each r As Room In fp.Rooms
                If r.Polygon IsNot Nothing AndAlso r.Polygon.IsPointInside(middle) Then Return r.FloorRadiantPanel.RadiantPanel
            Next
            If Document Is Nothing Then Return Nothing
            Return Document.RadiantDesignDefaults.GetDefaultPanel(fp.StructureType)
        End Function

    End Class

End Namespace
