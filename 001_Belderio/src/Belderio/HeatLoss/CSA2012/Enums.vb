Imports System.ComponentModel

Namespace Belderio.HeatLoss.CSA2012
    ''' <summary>Direction a wall or glazing faces.</summary>
    Public Enum Exposure
        North = 0
        NorthEast = 1
        East = 2
        SouthEast = 3
        South = 4
        SouthWest = 5
        West = 6
        NorthWest = 7
    End Enum

    ''' <summary>What lies on the other side of a floor or ceiling.</summary>
    Public Enum SpaceCondition
        ''' <summary>Heated and conditioned: no heat loss across.</summary>
        <Description("Conditioned (heated)")> ConditionedHeated = 0
        ''' <summary>Conditioned: no heat loss across.</summary>
        <Description("Conditioned")> Conditioned = 1
        ''' <summary>Unconditioned: at the temperature given, else outdoors.</summary>
        <Description("Unconditioned")> Unconditioned = 2
        ''' <summary>Unconditioned and vented: outdoors.</summary>
        <Description("Unconditioned, vented")> UnconditionedVented = 3
        ''' <summary>Other unconditioned space: outdoors.</summary>
        <Description("Unconditioned, other")> UnconditionedOther = 4
        ''' <summary>Ventilated attic or crawl space, or outdoors.</summary>
        <Description("Ventilated")> Ventilated = 5
    End Enum

    ''' <summary>Where a room's supply ducts run.</summary>
    Public Enum DuctLocation
        <Description("Below grade")> BelowGrade = 0
        <Description("Conditioned space")> ConditionedSpace = 1
        <Description("Unconditioned space")> UnconditionedSpace = 2
        <Description("Attic")> Attic = 3
        <Description("Not defined")> NotDefined = 4
    End Enum

    ''' <summary>Soil around the foundation, by thermal conductivity.</summary>
    Public Enum SoilType
        <Description("Low conductivity (dry sand)")> LowConductivity = 0
        <Description("Normal conductivity")> NormalConductivity = 1
        <Description("High conductivity (wet clay)")> HighConductivity = 2
    End Enum

    ''' <summary>Depth of the ground water table.</summary>
    Public Enum WaterTableType
        <Description("Normal (deep)")> Normal = 0
        <Description("Shallow")> Shallow = 1
    End Enum

    ''' <summary>How the house is ventilated mechanically.</summary>
    Public Enum CSAVentilationMode
        <Description("None")> None = 0
        <Description("Heat recovery ventilator")> HRV = 1
        <Description("Heat recovery ventilator (counted as heat loss)")> HeatLoss_HRV = 2
    End Enum

    ''' <summary>Interior shading of glazing.</summary>
    Public Enum GlazingInteriorShading
        <Description("None")> None = 0
        <Description("Blinds")> Blinds = 1
        <Description("Drapes")> Drapes = 2
        <Description("Roller shades")> RollerShades = 3
        <Description("Reflective blinds")> ReflectiveBlinds = 4
        InteriorBlinds = Blinds
    End Enum
End Namespace
