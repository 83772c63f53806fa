Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace Belderio.Radiant

    Partial Public Class TubingLayer

        ''' <summary>
        ''' The tubing layer as a plain layer of its material: same name and thickness, R value of
        ''' the material over that thickness (the tubes left out).
        ''' </summary>
        Public Shared Narrowing Operator CType(ByVal layer As TubingLayer) As BuildingLayerMaterial
            If layer Is Nothing Then Return Nothing
            Dim result As New BuildingLayerMaterial With {.Name = layer.Name, .Thickness = layer.Thickness}
            result.Material = layer.Material
            Return result
        End Operator

    End Class

End Namespace
