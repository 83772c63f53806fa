Imports Belderio.CAD.Rendering

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>An opening drawn over its wall, so a click on it picks it.</summary>
    Partial Public Class WallOpening

        ''' <summary>Draws the opening's span on its wall's line, wider than the wall: a window blue, a door brown.</summary>
        Public Overrides Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As EntityRenderingContext = EntityRenderingContext.Normal)
            Dim span = Vector
            If span Is Nothing Then Return
            renderList.Add(New Entities2D.CADPenStyle(LayerColor(LayerIDs.BUILDING, If(TypeOf Me Is Door, Color.SaddleBrown, Color.Blue)), 4))
            renderList.Add(New Entities2D.CADLine(span))
            renderList.Add(New Entities2D.CADPenStyle(Color.Black))
        End Sub

    End Class

    ''' <summary>A window of a given size not yet in a wall, as the tool palettes place it.</summary>
    Partial Public Class Window

        ''' <summary>Makes a window width by height inches, in no wall yet (placing it sets ParentWall).</summary>
        Public Sub New(ByVal widthInches As Double, ByVal heightInches As Double)
            m_Width = widthInches
            m_Height = heightInches
        End Sub

    End Class

    ''' <summary>A door of a given size not yet in a wall, as the tool palettes place it.</summary>
    Partial Public Class Door

        ''' <summary>Makes a door width by height inches, in no wall yet (placing it sets ParentWall).</summary>
        Public Sub New(ByVal widthInches As Double, ByVal heightInches As Double)
            m_Width = widthInches
            m_Height = heightInches
        End Sub

    End Class

End Namespace
