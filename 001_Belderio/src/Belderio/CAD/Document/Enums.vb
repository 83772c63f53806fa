Namespace Belderio.CAD.Document

    ''' <summary>
    ''' The kind of project a document holds. A document is only ever one of three: a project drawn on
    ''' floor plans (Floorplan), a project entered in the spreadsheet (Spreadsheet) or a materials-only
    ''' manual quote (Materials). The callers name these kinds under many names; each such name is an
    ''' alias of its kind. The other values are kinds no document is made as.
    ''' </summary>
    Public Enum DocumentType
        ''' <summary>A project drawn on floor plans: rooms, circuits and manifolds are drawn.</summary>
        Floorplan
        ''' <summary>A project entered in the spreadsheet: quick design areas and manifolds, no drawing.</summary>
        Spreadsheet
        ''' <summary>A materials-only manual quote.</summary>
        Materials
        ''' <summary>A snow-melt-only document (no document is made as one; snow melt is a project flag).</summary>
        SNOWMELTDOC
        ''' <summary>A duct design.</summary>
        Duct
        ''' <summary>A radiant design with no snow melt part of its own (no document is made as one).</summary>
        RadiantStandAlone
        ''' <summary>A template of reports.</summary>
        ReportTemplate
        ''' <summary>A project template.</summary>
        ProjectTemplate
        ''' <summary>A template drawn over a bitmap.</summary>
        BitmapTemplate
        ''' <summary>A component.</summary>
        Component
        ''' <summary>A component definition.</summary>
        ComponentDefinition
        ''' <summary>A greenhouse plan.</summary>
        GreenHousePlanner
        ''' <summary>A commercial document.</summary>
        Commercial
        ''' <summary>A project of the optional tools.</summary>
        OptionalToolsProject
        ''' <summary>A schematic.</summary>
        Schematic
        ''' <summary>A radiant project of this program, told apart from a heat loss project when an export is marked as a trial.</summary>
        LoopCAD_Project

        ''' <summary>A design drawn on floor plans (the design settings' drawing mode; same as Floorplan).</summary>
        DrawingModeRegular = Floorplan
        ''' <summary>A design drawn on floor plans, with its supply and return pipes (same as Floorplan).</summary>
        LoopDocument = Floorplan
        ''' <summary>A project drawn on floor plans (the name some callers give Floorplan).</summary>
        Desktop = Floorplan
        ''' <summary>A drawn design: building data from drawn rooms, manifolds per floor plan (same as Floorplan).</summary>
        Design = Floorplan
        ''' <summary>A drawing whose circuits are drawn (same as Floorplan).</summary>
        HydronicDrawing = Floorplan
        ''' <summary>A drawn heat loss and radiant design: its manifolds, circuits and rooms are drawn (same as Floorplan).</summary>
        Heatloss = Floorplan
        ''' <summary>A drawn heat loss design of this program (same as Floorplan).</summary>
        Heatloss_LoopCAD = Floorplan
        ''' <summary>A radiant project of this program: rooms and manifolds drawn (same as Floorplan).</summary>
        LoopCAD = Floorplan
        ''' <summary>A drawn loop design (same as Floorplan).</summary>
        [Loop] = Floorplan
        ''' <summary>A heat loss project: rooms and circuits drawn (same as Floorplan).</summary>
        HeatCAD = Floorplan
        ''' <summary>A heat loss project (the name some callers give HeatCAD; same as Floorplan).</summary>
        HeatCAD_Project = Floorplan
        ''' <summary>A heat loss document (the name some callers give HeatCAD; same as Floorplan).</summary>
        HeatCadDocument = Floorplan
        ''' <summary>A project whose walls, doors and windows are drawn on floor plans (same as Floorplan).</summary>
        AccurateH = Floorplan
        ''' <summary>A standard layout: circuits and manifolds drawn (same as Floorplan).</summary>
        StandardLayout = Floorplan
        ''' <summary>A plan document: its heated area and loads come from the drawing (same as Floorplan).</summary>
        PlanDocument = Floorplan
        ''' <summary>A drawn radiant heating design, its manifolds on the floor plans (same as Floorplan).</summary>
        RadiantHeating = Floorplan
        ''' <summary>A drawn design whose circuits are counted for bends and joist penetrations (same as Floorplan).</summary>
        KIT = Floorplan
        ''' <summary>A CAD drawing, as the management report counts drawings (same as Floorplan).</summary>
        CADDrawing = Floorplan
        ''' <summary>A design whose manifolds are drawn on the floor plans (same as Floorplan).</summary>
        HVAC = Floorplan
        ''' <summary>A drawing of the application, as commercial radiant cooling is set up (same as Floorplan).</summary>
        ApplicationDrawingCAD = Floorplan
        ''' <summary>A drawn design, for the coil schedule (same as Floorplan).</summary>
        Template = Floorplan
        ''' <summary>A drawn design, for the coil schedule report (same as Floorplan).</summary>
        Solutions = Floorplan

        ''' <summary>A design entered in the spreadsheet (the design settings' spreadsheet mode; same as Spreadsheet).</summary>
        DrawingModeEss = Spreadsheet
        ''' <summary>A spreadsheet (applicator) design (same as Spreadsheet).</summary>
        ExcelApplicatorData = Spreadsheet
        ''' <summary>A quick design: its areas, panels and manifolds in the quick design settings (same as Spreadsheet).</summary>
        QuickDesign = Spreadsheet
        ''' <summary>A radiant design worked out by the quick design calculations (same as Spreadsheet).</summary>
        Radiant = Spreadsheet
        ''' <summary>A radiant document of the radiant spreadsheet (same as Spreadsheet).</summary>
        RadiantDocument = Spreadsheet
        ''' <summary>A spreadsheet design split into segments (same as Spreadsheet).</summary>
        Segmented = Spreadsheet
        ''' <summary>A project of the heat loss spreadsheet (same as Spreadsheet).</summary>
        Project = Spreadsheet
        ''' <summary>A quick heat loss and radiant estimate from the quick design panels (same as Spreadsheet).</summary>
        QuickHeat = Spreadsheet
        ''' <summary>A document of quick design areas (same as Spreadsheet).</summary>
        TempDocument = Spreadsheet
        ''' <summary>A project whose figures come from its materials list, not a drawing (same as Spreadsheet).</summary>
        MaterialsList = Spreadsheet
        ''' <summary>A project with no drawn supply and return piping (same as Spreadsheet).</summary>
        Verify = Spreadsheet
        ''' <summary>A set of projects in the spreadsheet (same as Spreadsheet).</summary>
        ProjectSet = Spreadsheet
        ''' <summary>An estimate, as the management report counts spreadsheets (same as Spreadsheet).</summary>
        Estimate = Spreadsheet
        ''' <summary>A spreadsheet project, which Manual J is not offered for (same as Spreadsheet).</summary>
        Residential = Spreadsheet
        ''' <summary>A heat loss design of the spreadsheet, as its heating system summary report asks (same as Spreadsheet).</summary>
        HeatLossDesign = Spreadsheet

        ''' <summary>A materials-list quote with no design of its own (same as Materials).</summary>
        ML_HEATLOSS = Materials
        ''' <summary>A budget estimate quote with no design of its own (same as Materials).</summary>
        QuickBudgetEstimate = Materials
        ''' <summary>A quote with no loads of its own, so no zero-load warning (same as Materials).</summary>
        Thermostat = Materials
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
