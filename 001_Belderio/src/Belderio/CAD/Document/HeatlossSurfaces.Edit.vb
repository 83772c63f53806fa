Imports Belderio.Units

Namespace Belderio.CAD.Document.GenericHeatlossSurfaces

    ' Editing a typed-in wall's size from the room's other walls page.
    Partial Public Class GenericWall

        ''' <summary>Sets the wall's length and average height; its windows stay.</summary>
        Public Sub Resize(ByVal length As Measure(Of UnitLength), ByVal averageHeight As Measure(Of UnitLength))
            m_Length = length.ConvertTo(UnitLength.Inches)
            m_AverageHeight = averageHeight.ConvertTo(UnitLength.Inches)
        End Sub

    End Class

End Namespace
