Imports Belderio.Units

Namespace Belderio.HeatLoss.ASHRAE.BuildingMaterials.Predefined
    ''' <summary>
    ''' Homogeneous materials known by conductivity (ASHRAE Fundamentals material table), usable
    ''' at any thickness.
    ''' </summary>
    Public NotInheritable Class MaterialsUnitThicknessList
        Private Sub New()
        End Sub

        ''' <summary>Concrete, sand and gravel aggregate, 140 lb/ft³ (2240 kg/m³): k = 1.4 W/m·K.</summary>
        Public Shared ReadOnly Property AM222 As BuildingMaterial
            Get
                Return New BuildingMaterial("Concrete 140 lb/ft³", 1.4 * UnitThermalConductivity.k_SI) With {.Density = 2240, .SpecificHeat = 880}
            End Get
        End Property

        ''' <summary>Lightweight (gypsum based) floor underlayment, 115 lb/ft³ (1840 kg/m³): k = 0.72 W/m·K.</summary>
        Public Shared ReadOnly Property LightweightUnderlayment As BuildingMaterial
            Get
                Return New BuildingMaterial("Gypsum underlayment 115 lb/ft³", 0.72 * UnitThermalConductivity.k_SI) With {.Density = 1840, .SpecificHeat = 1090}
            End Get
        End Property

        ''' <summary>Sand, dry, 94 lb/ft³ (1515 kg/m³): k = 0.33 W/m·K.</summary>
        Public Shared ReadOnly Property DrySand As BuildingMaterial
            Get
                Return New BuildingMaterial("Sand (dry)", 0.33 * UnitThermalConductivity.k_SI) With {.Density = 1515, .SpecificHeat = 800}
            End Get
        End Property
    End Class
End Namespace

Namespace Belderio.HeatLoss.ASHRAE.BuildingMaterials
    ''' <summary>
    ''' Lists of predefined materials offered for selection.
    ''' </summary>
    Public NotInheritable Class BuildingMaterialsCollections
        Private Sub New()
        End Sub

        ''' <summary>Materials a heated slab's tubing layer can be made of.</summary>
        Public Shared ReadOnly Property ASHRAESlabUnitThicknessMaterials As List(Of BuildingMaterial)
            Get
                Return New List(Of BuildingMaterial) From {
                    Predefined.MaterialsUnitThicknessList.AM222,
                    Predefined.MaterialsUnitThicknessList.LightweightUnderlayment,
                    Predefined.MaterialsUnitThicknessList.DrySand}
            End Get
        End Property
    End Class
End Namespace
