Imports System.ComponentModel

Namespace Belderio.HeatLoss.ManualJ.Fenestration
    ''' <summary>Direction a wall or glazing faces.</summary>
    Public Enum Exposure
        N = 0
        NE = 1
        E = 2
        SE = 3
        S = 4
        SW = 5
        W = 6
        NW = 7
        ''' <summary>Horizontal glazing (a skylight).</summary>
        Skylight = 8
    End Enum

    ''' <summary>Interior shading of glazing.</summary>
    Public Enum InternalShading
        <Description("None")> None = 0
        <Description("Insect screen")> InsectScreen = 1
        <Description("Blinds")> Blinds = 2
        <Description("Drapes")> Drapes = 3
    End Enum
End Namespace

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>What lies below a floor.</summary>
    Public Enum JSpaceBelow
        <Description("None")> None = 0
        <Description("Not applicable")> NotApplicable = 1
        <Description("Heated space")> Heated = 2
        <Description("Exterior")> Exterior = 3
        <Description("Outdoor")> Outdoor = 4
        <Description("Open structure")> OpenStructure = 5
        <Description("Crawl space")> CrawlSpace = 6
        <Description("Unheated, vented")> UnheatedVented = 7
        <Description("Unheated, not vented")> UnheatedNotVented = 8
        <Description("Slab on grade")> SlabOnGrade = 9
        <Description("Basement")> Basement = 10
    End Enum

    ''' <summary>Wind shielding of the house.</summary>
    Public Enum WindShielding
        <Description("No shielding")> No_Shielding = 0
        <Description("Very light")> Very_Light = 1
        <Description("Light")> Light = 2
        <Description("Moderate")> Moderate = 3
        <Description("Heavy")> Heavy = 4
    End Enum

    ''' <summary>Envelope tightness class.</summary>
    Public Enum ConstructionTightness
        <Description("Tight")> Tight = 0
        <Description("Semi-tight")> SemiTight = 1
        <Description("Average")> Average = 2
        <Description("Semi-loose")> SemiLoose = 3
        <Description("Loose")> Loose = 4
    End Enum

    ''' <summary>Soil around the foundation, by thermal conductivity.</summary>
    Public Enum JSoilType
        <Description("Light (sand)")> Light = 0
        <Description("Average")> Average = 1
        <Description("Heavy (wet clay)")> Heavy = 2
    End Enum

    ''' <summary>Scope a set of loads is worked out for.</summary>
    Public Enum JLoadScope
        <Description("Room")> Room = 0
        <Description("Block")> Block = 1
        <Description("Whole house")> Whole_House = 2
        <Description("Building")> Building = 3
    End Enum
End Namespace

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>Which cooling load a zone's figures show.</summary>
    Public Enum JLoadMethod
        <Description("Peak season")> Peak = 0
        <Description("Summer")> Summer = 1
        <Description("Fall")> Fall = 2
        <Description("Average")> Average = 3
        <Description("ASHRAE")> ASHRAE = 4
        <Description("Total percent")> TotalPercent = 5
    End Enum
End Namespace

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>What the air leakage inputs describe: a whole house, or one floor (unit) of a multi-unit building.</summary>
    Public Enum InfiltrationExposures
        <Description("Whole house")> Building = 0
        <Description("Floor of a multi-unit building")> Floor = 1
    End Enum
End Namespace

Namespace Belderio.HeatLoss.ManualJ.Fenestration
    ''' <summary>Surface in front of glazing, which reflects sun onto it.</summary>
    Public Enum ForegroundSurfaceType
        <Description("Default (grass, landscaping)")> [Default] = 0
        <Description("Concrete or light paving")> Concrete = 1
        <Description("Water")> Water = 2
        <Description("Sand or snow")> SandOrSnow = 3
    End Enum

    ''' <summary>The foreground surfaces under the names the reports give them (None is the default ground).</summary>
    Public NotInheritable Class ForegroundType
        Private Sub New()
        End Sub
        Public Const None As ForegroundSurfaceType = ForegroundSurfaceType.Default
        Public Const Concrete As ForegroundSurfaceType = ForegroundSurfaceType.Concrete
        Public Const Water As ForegroundSurfaceType = ForegroundSurfaceType.Water
        Public Const SandOrSnow As ForegroundSurfaceType = ForegroundSurfaceType.SandOrSnow
    End Class

    ''' <summary>The interior shadings under the names the reports give them.</summary>
    Public NotInheritable Class WindowShadingInternalType
        Private Sub New()
        End Sub
        Public Const None As InternalShading = InternalShading.None
        Public Const InsectScreen As InternalShading = InternalShading.InsectScreen
        Public Const Blinds As InternalShading = InternalShading.Blinds
        Public Const Drapes As InternalShading = InternalShading.Drapes
    End Class
End Namespace

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>How the air leakage is estimated.</summary>
    Public Enum InfiltrationMethod
        <Description("Construction tightness (air changes)")> Method0 = 0
        <Description("Blower door test")> Method2 = 2
        <Description("ASHRAE Fundamentals 2017")> AshraeFundementals2017 = 3
        ManualJ = Method0
        Category = Method0
        Simple = Method0
        BlowerDoor = Method2
        BlowerDoorTest = Method2
        ACH50 = AshraeFundementals2017
        Combined = AshraeFundementals2017
    End Enum
End Namespace

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>How tight a fireplace is; each adds leakage (20 CFM average in winter).</summary>
    Public Enum JFireplaceCategory
        <Description("Tight (glass doors, outside combustion air)")> Tight = 0
        <Description("Average")> Average = 1
        <Description("Loose")> Loose = 2
    End Enum
End Namespace
