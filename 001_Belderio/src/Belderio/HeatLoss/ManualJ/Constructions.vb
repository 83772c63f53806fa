Imports System.ComponentModel
Imports Belderio.Units

Namespace Belderio.HeatLoss.ManualJ.Fenestration
    ''' <summary>Insect screen on glazing.</summary>
    Public Enum InsectScreen
        <Description("None")> None = 0
        <Description("Coarse mesh")> Coarse_Mesh = 1
        <Description("Fine mesh")> Fine_Mesh = 2
        <Description("Screen over the whole glazing")> FullCoverage = 3
        <Description("Screen over part of the glazing")> PartialCoverage = 4
    End Enum

    ''' <summary>Fabric over glazing (interior shade or insect screen), as the glazing views test it: none.</summary>
    Public Enum FabricScreenType
        <Description("None")> None = 0
    End Enum

    ''' <summary>Cooling condition a gain is worked out for.</summary>
    Public Enum CoolingSeason
        <Description("Summer")> Summer = 0
        <Description("Fall")> Fall = 1
        <Description("Fall")> FallSeason = Fall
        <Description("Fall")> SelectedDate = Fall
        <Description("Winter")> Winter = 2
    End Enum
End Namespace

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>Kind of window unit.</summary>
    Public Enum WindowStyle
        <Description("Window")> Window = 0
        <Description("Bay window")> BayWindow = 1
        <Description("Garden window")> GardenWindow = 2
    End Enum

    ''' <summary>A construction with its Manual J construction number.</summary>
    Public Class JConstruction
        Inherits BuildingConstruction

        Public Sub New()
        End Sub

        ''' <summary>A construction with this Manual J number, name and R value.</summary>
        Public Sub New(mjCode As String, name As String, rv As Measure(Of UnitRValue))
            MyBase.New(name, rv)
            Me.MJCode = mjCode
        End Sub

    End Class

    ''' <summary>
    ''' A floor construction known by its Manual J number and the insulation that sets its
    ''' resistance (for a slab or basement floor, the insulation the edge and ground losses use).
    ''' </summary>
    Public Class JFloorConstruction
        Inherits JConstruction

        Public Sub New()
        End Sub

        ''' <summary>A floor of this Manual J number whose R value is <paramref name="insulation"/> (none where Nothing).</summary>
        Public Sub New(mjCode As String, insulation As Measure(Of UnitRValue))
            MyBase.New(mjCode, "Floor " & mjCode, If(insulation, 0.0 * UnitRValue.R))
            StructureType = StructureConstructionTypes.Floor
        End Sub
    End Class

    ''' <summary>A basement wall construction.</summary>
    Public Class JWallBelowGradeConstruction
        Inherits JWallConstruction
    End Class

    ''' <summary>A wall construction with its Manual J number.</summary>
    Public Class JWallConstruction
        Inherits JConstruction

        Public Sub New()
        End Sub

        ''' <summary>A wall construction with this Manual J number, name and R value.</summary>
        Public Sub New(mjCode As String, name As String, rv As Measure(Of UnitRValue))
            MyBase.New(mjCode, name, rv)
        End Sub
    End Class

    ''' <summary>A ceiling or roof construction with its Manual J number.</summary>
    Public Class JCeilingConstruction
        Inherits JConstruction

        Public Sub New()
        End Sub

        ''' <summary>A ceiling construction with this Manual J number, name and R value.</summary>
        Public Sub New(mjCode As String, name As String, rv As Measure(Of UnitRValue))
            MyBase.New(mjCode, name, rv)
        End Sub
    End Class

    ''' <summary>An opaque door construction with its Manual J number.</summary>
    Public Class JDoorConstruction
        Inherits JConstruction

        Public Sub New()
        End Sub

        ''' <summary>A door construction with this Manual J number, name and R value.</summary>
        Public Sub New(mjCode As String, name As String, rv As Measure(Of UnitRValue))
            MyBase.New(mjCode, name, rv)
        End Sub
    End Class

    ''' <summary>Glazing with its Manual J number, style and solar heat gain coefficient.</summary>
    Public Class JWindowConstruction
        Inherits JConstruction
        Implements IGlazingConstruction

        ''' <summary>Solar heat gain coefficient.</summary>
        Private ReadOnly Property GlazingSHGC As Double Implements IGlazingConstruction.SHGC
            Get
                Return SHGC
            End Get
        End Property

        Private ReadOnly Property GlazingHasCoolingData As Boolean Implements IGlazingConstruction.HasCoolingData
            Get
                Return HasCoolingData
            End Get
        End Property

        Private m_WindowStyle As WindowStyle = WindowStyle.Window

        ''' <summary>Kind of window unit.</summary>
        Public Property WindowStyle As WindowStyle
            Get
                Return m_WindowStyle
            End Get
            Set(value As WindowStyle)
                m_WindowStyle = value
            End Set
        End Property
    End Class

    ''' <summary>Skylight glazing.</summary>
    Public Class JSkylightConstruction
        Inherits JWindowConstruction
    End Class

    ''' <summary>The constructions a new Manual J project starts from.</summary>
    Public Class JDefaultConstructions
        ''' <summary>Double glazed clear window, U-0.49, SHGC 0.6.</summary>
        Public Property Window As BuildingConstruction = New JWindowConstruction With {.Name = "Double glazed clear", .Rv = (1 / 0.49) * UnitRValue.R, .SHGC = 0.6, .StructureType = StructureConstructionTypes.Window}
        ''' <summary>Insulated steel door, R-5.</summary>
        Public Property Door As BuildingConstruction = New JDoorConstruction With {.Name = "Insulated steel door", .Rv = 5.0 * UnitRValue.R, .StructureType = StructureConstructionTypes.Door}
        ''' <summary>2x4 wood frame wall with R-13 batts, R-14 overall.</summary>
        Public Property Wall As BuildingConstruction = New JWallConstruction With {.Name = "2x4 wood frame, R-13 batt", .Rv = 14.0 * UnitRValue.R, .StructureType = StructureConstructionTypes.Wall}
        ''' <summary>8 in concrete basement wall with R-10 board.</summary>
        Public Property BasementWall As BuildingConstruction = New JWallBelowGradeConstruction With {.Name = "8 in concrete + R-10 board", .Rv = 11.4 * UnitRValue.R, .StructureType = StructureConstructionTypes.BasementWall}
        ''' <summary>Ceiling under a vented attic with R-38 insulation.</summary>
        Public Property Roof As BuildingConstruction = New JCeilingConstruction With {.Name = "Attic, R-38 insulation", .Rv = 39.0 * UnitRValue.R, .StructureType = StructureConstructionTypes.Roof}
        ''' <summary>Double glazed skylight, U-0.55, SHGC 0.5.</summary>
        Public Property Skylight As BuildingConstruction = New JWindowConstruction With {.Name = "Double glazed skylight", .Rv = (1 / 0.55) * UnitRValue.R, .SHGC = 0.5, .StructureType = StructureConstructionTypes.Skylight}
        ''' <summary>Wood floor over an unheated space with R-19 batts.</summary>
        Public Property UnheatedFloor As BuildingConstruction = New JConstruction With {.Name = "Wood floor, R-19 batt", .Rv = 21.0 * UnitRValue.R, .StructureType = StructureConstructionTypes.UnheatedFloor}
    End Class
End Namespace
