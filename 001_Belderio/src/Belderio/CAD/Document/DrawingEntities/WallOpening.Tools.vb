Namespace Belderio.CAD.Document.DrawingEntities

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
