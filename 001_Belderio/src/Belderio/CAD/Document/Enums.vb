Namespace Belderio.CAD.Document

    ''' <summary>The kind of project a document holds.</summary>
    Public Enum DocumentType
        Floorplan
        Radiant
        QuickDesign
        Spreadsheet
        Heatloss
        SNOWMELTDOC
        Template
        Materials
        HydronicDrawing
        StandardLayout
        RadiantDocument
        Design
        Project
        LoopCAD
        [Loop]
        KIT
        Component
        ComponentDefinition
        Verify
        RadiantHeating
        HeatLossDesign
        OptionalToolsProject
        ApplicationDrawingCAD
        AccurateH
        TempDocument
        MaterialsList
        PlanDocument
        Solutions
        GreenHousePlanner
        Schematic
        QuickBudgetEstimate
        Thermostat
        Commercial
        ML_HEATLOSS
        ''' <summary>A duct design.</summary>
        Duct
        ''' <summary>A heat loss project of the heat loss program.</summary>
        HeatCAD
        ''' <summary>A quick heat loss and radiant estimate.</summary>
        QuickHeat
        ''' <summary>A heat loss project of the heat loss program (the name some callers give HeatCAD).</summary>
        HeatCAD_Project = HeatCAD
        ''' <summary>A heat loss document of the heat loss program (the name some callers give HeatCAD).</summary>
        HeatCadDocument = HeatCAD
        ''' <summary>A radiant design project of this program (the name some callers give LoopCAD).</summary>
        LoopCAD_Project = LoopCAD
        ''' <summary>A project template (the name some callers give Template).</summary>
        ProjectTemplate = Template
        ''' <summary>A project drawn on floor plans (the name some callers give Floorplan).</summary>
        Desktop = Floorplan
        ''' <summary>A set of projects.</summary>
        ProjectSet
        ''' <summary>A template of reports.</summary>
        ReportTemplate
        ''' <summary>A spreadsheet design split into segments.</summary>
        Segmented
        ''' <summary>A residential project.</summary>
        Residential
        ''' <summary>A CAD drawing.</summary>
        CADDrawing
        ''' <summary>A price estimate.</summary>
        Estimate
        ''' <summary>A template drawn over a bitmap.</summary>
        BitmapTemplate
        ''' <summary>A design drawn on floor plans (the design settings' drawing mode; same as Floorplan).</summary>
        DrawingModeRegular = Floorplan
        ''' <summary>A design entered in the spreadsheet (the design settings' spreadsheet mode; same as Spreadsheet).</summary>
        DrawingModeEss = Spreadsheet
        ''' <summary>A spreadsheet (applicator) design (same as Spreadsheet).</summary>
        ExcelApplicatorData = Spreadsheet
        ''' <summary>A heat loss design of this program (same as Heatloss).</summary>
        Heatloss_LoopCAD = Heatloss
        ''' <summary>A radiant design with no heat loss or snow melt part (same as Radiant).</summary>
        RadiantStandAlone = Radiant
        ''' <summary>A design drawn on floor plans, with its pipes (same as Floorplan).</summary>
        LoopDocument = Floorplan
        ''' <summary>A forced-air (duct) design (same as Duct).</summary>
        HVAC = Duct
    End Enum

    ''' <summary>Whether a radiant design is worked out for heating or for cooling.</summary>
    Public Enum RadiantDesignMode
        Heating
        Cooling
        ''' <summary>Circuits keep their design temperature drop; flows follow.</summary>
        FixedCircuitDeltaT
        ''' <summary>Flows are worked out from the loads.</summary>
        AutoCalculateFlow
        ''' <summary>The mains flow is fixed; circuits share it.</summary>
        FixedMainsFlow
        ''' <summary>Water temperatures are set as absolute values, not worked out from the loads.</summary>
        AbsoluteTemperatures
        ''' <summary>Heating and cooling, with the loads typed in.</summary>
        Heating_Cooling_ManualLoadInput
        ''' <summary>Heating, the usual mode: the heating temperature drop is set (same as Heating).</summary>
        Standard = Heating
        ''' <summary>Cooling, where flows keep between their least and most: the cooling temperature drop is set (same as Cooling).</summary>
        MinMaxFlow = Cooling
    End Enum

    ''' <summary>The kind of building a radiant project is for.</summary>
    Public Enum RadiantProjectType
        Residential
        Commercial
        SnowMelt
    End Enum

    ''' <summary>The system a connector belongs to.</summary>
    Public Enum ConnectorSystemDomain
        Radiant
        SupplyReturn
        Plumbing
        Ducting
        ''' <summary>The supply side of the supply and return system (a connector's side).</summary>
        SupplyReturnSystem_Supply
        ''' <summary>The return side of the supply and return system (a connector's side).</summary>
        SupplyReturnSystem_Return
        ''' <summary>The whole system a hydronic source feeds: the supply and return piping, both sides.</summary>
        Source_AllSystem
        ''' <summary>The heating supply and return piping (the supply and return system).</summary>
        Heating = SupplyReturn
        ''' <summary>The forced-air ducts (the ducting).</summary>
        DuctHVAC = Ducting
        ''' <summary>The heating supply and return piping (same as SupplyReturn), as the snow melt pipe tool names it.</summary>
        Heating_Supply_Return = SupplyReturn
    End Enum

    ''' <summary>Which side of a duct system a connector is on.</summary>
    Public Enum ConnectorSystemSubType
        DuctSupply
        DuctReturn
        DuctHVACSupply = DuctSupply
        DuctHVACReturn = DuctReturn
        SupplyAir = DuctSupply
        ReturnAir = DuctReturn
    End Enum

    ''' <summary>How the heat a radiant panel loses downward (or to its back) is set.</summary>
    Public Enum BackLossMode
        ''' <summary>No back loss.</summary>
        None
        ''' <summary>Worked out from the layers under the panel.</summary>
        Auto
        ''' <summary>Worked out and stored.</summary>
        Calculated
        ''' <summary>Typed in as a load.</summary>
        Manual
        ''' <summary>A percentage of the panel's output.</summary>
        Percent
        ''' <summary>A percentage of the panel's output (same as Percent).</summary>
        Percentage = Percent
        ''' <summary>The design value of the panel type.</summary>
        Design
        ''' <summary>Worked out from the CSA 2012 floor below.</summary>
        AutomaticFromCSA2012Floor
        ''' <summary>Worked out from the panel's parameters.</summary>
        CalculateFromParameters
        ''' <summary>A percentage of the panel's output, taken as an absolute load.</summary>
        UseAbsolute
        ''' <summary>The percentage the panel's back loss is of the area's heat loss, as worked out.</summary>
        LINBETWEEN_PERCENT
    End Enum

End Namespace
