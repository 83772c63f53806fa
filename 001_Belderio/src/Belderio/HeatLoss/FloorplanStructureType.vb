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
        Concrete_ = 19
        CustomComposite = 20
        GenericBuildingConstruction = 21
    End Enum
End Namespace
