Namespace Belderio.HeatLoss
    ''' <summary>
    ''' How a floorplan (or a room on it) sits on the building: it decides which foundation loss
    ''' (slab edge, basement wall and floor, space below) a heat loss method applies.
    ''' </summary>
    Public Enum FloorplanStructureType
        ''' <summary>Floor over another floorplan or over a space below.</summary>
        Floating = 0
        ''' <summary>Slab on grade: edge loss along the exposed perimeter.</summary>
        SlabOnGrade = 1
        ''' <summary>Basement: below grade wall and floor losses.</summary>
        Basement = 2
        ''' <summary>Crawl space level: not heated itself.</summary>
        CrawlSpace = 3
        Crawl = CrawlSpace
        ''' <summary>Snow melt plan: outdoor surfaces, no building loss.</summary>
        SnowMelt = 4
        ''' <summary>Drawing that stands alone; exposed floors and ceilings are not derived from other floorplans.</summary>
        Standalone = 5
        ''' <summary>Quick design: floor above grade.</summary>
        AboveGrade = 6
        ''' <summary>Quick design: slab (post tensioned or on grade) with edge loss.</summary>
        PT = 7
        Slab = 8
        Suspended = 9
        Garage = 10
        GarageAttached = 11
        ''' <summary>Basement slab floor.</summary>
        BasementSlab = 12
        ''' <summary>Radiant panel of a level above grade: same as AboveGrade.</summary>
        SuspendedPanel = AboveGrade
        ''' <summary>Radiant panel in a slab on grade: same as SlabOnGrade.</summary>
        GradeSlabPanel = SlabOnGrade
        ''' <summary>Modular radiant panel on a slab on grade.</summary>
        GradeModularSlabPanel = 15
        ''' <summary>Unheated space.</summary>
        UnheatedSpace = 16
        ''' <summary>Floor over a partially enclosed space below.</summary>
        BelowPartiallyEnclosedSpace = 17
        ''' <summary>Ceiling under a partially enclosed space above.</summary>
        AbovePartiallyEnclosedSpace = 18
        ''' <summary>Floor over heated space.</summary>
        HeatedSpace = 19
        ''' <summary>Floor exposed to outdoors.</summary>
        ExposedFloor = 20
        ''' <summary>Below grade.</summary>
        BelowGrade = 21
        ''' <summary>Slab on grade with a grade beam.</summary>
        SlabOnGradeWithGrade = 22
        ''' <summary>Slab on grade on a footing.</summary>
        SlabOnGradeFooter = 23
        ''' <summary>A plan with no floor structure.</summary>
        Planless = 24
        ''' <summary>Interior floor.</summary>
        Interior = 25
        ''' <summary>Generic structure.</summary>
        Generic = 26
        ''' <summary>Floor over grade (crawl space).</summary>
        FloorOverGrade = 27
        ''' <summary>Heated basement.</summary>
        HeatedBasement = 28
        ''' <summary>Single level.</summary>
        One = 29
        ''' <summary>Radiant panel.</summary>
        Panel = 30
        ''' <summary>Heated slab in grade.</summary>
        InGradeHeatedSlab = 31
        ''' <summary>Heating below grade.</summary>
        BelowGradeHeating = 32
        ''' <summary>Above grade floor fully covered by the panel.</summary>
        AboveGradeFullCoverage = 33
        ''' <summary>Elevated floor over outdoors.</summary>
        ElevatedFloor = 34
        ''' <summary>Radiant structure.</summary>
        Radiant = 35
        ''' <summary>Unheated.</summary>
        Unheated = 36
        ''' <summary>Unheated basement.</summary>
        UnheatedBasement = 37
        ''' <summary>Wall above grade (wall panels).</summary>
        WallAboveGrade = 38
        ''' <summary>Wall below grade (wall panels).</summary>
        WallBelowGrade = 39
        ''' <summary>Basement floor.</summary>
        BasementFloor = 40
        ''' <summary>Same as Basement (CSA).</summary>
        CSABasement = Basement
        ''' <summary>Same as SlabOnGrade (CSA).</summary>
        CsaSlab = SlabOnGrade
        ''' <summary>Same as SlabOnGrade.</summary>
        OnGradeSlab = SlabOnGrade
        ''' <summary>Same as SnowMelt.</summary>
        Snow_Melt = SnowMelt
        ''' <summary>Same as SnowMelt.</summary>
        SnowMeltArea = SnowMelt
        ''' <summary>Same as SnowMelt.</summary>
        SnowMeltFloorplan = SnowMelt
        ''' <summary>Same as AboveGrade.</summary>
        Above_Grade = AboveGrade
        ''' <summary>Same as Suspended.</summary>
        SuspendedFloor = Suspended
    End Enum

    ''' <summary>
    ''' The kind of building element a construction describes.
    ''' </summary>
    Public Enum StructureConstructionTypes
        Undefined = 0
        Unknown = 1
        Wall = 2
        Window = 3
        Door = 4
        Skylight = 5
        Roof = 6
        Ceiling = 7
        Floor = 8
        FloorConstruction = 9
        FloorCovering = 10
        UnheatedFloor = 11
        UnknownUnheatedFloor = 12
        BasementWall = 13
        BasementConstruction = 14
        InteriorWall = 15
        Radiant = 16
        Fenestration = 17
        Insulation = 18
        Concrete_30 = 19
        CustomComposite = 20
        GenericBuildingConstruction = 21
    End Enum
End Namespace
