' Holds the fixed English text used by the duct system screens and the add-duct-system wizard:
' field labels, duct location table titles, option names, and wizard step titles and descriptions.
' Other code reads these constants by name. Nothing here runs or holds state.
Namespace DuctSystems
    ''' <summary>
    ''' Public Const values are compiled into the assemblies that use them, so changing text here
    ''' needs those assemblies rebuilt.
    ''' </summary>
    Public NotInheritable Class DuctSystemUIConstants
        ''' <summary>
        ''' {0} is a composite-format slot: format with one argument, and write literal braces
        ''' doubled.
        ''' </summary>
        Public Const _ductSystemNameDefault As String = "Duct System {0}"

        Public Const _floorplanLabel As String = "Floorplan"
        ''' <summary>
        ''' The plural form sits beside the singular _floorplanLabel, so a screen can show whichever
        ''' wording fits the number of floorplans involved.
        ''' </summary>
        Public Const _multipleFloorplanLabel As String = "Floorplan(s)"
        ''' <summary>
        ''' The text names the area as rounded, but the constant itself performs no rounding.
        ''' </summary>
        Public Const _roundedFloorplanAreaLabel As String = "Rounded Floorplan Area"
        Public Const _ductInsulationLabel As String = "Duct Insulation"
        Public Const _ductLeakageLabel As String = "Duct Leakage"
        Public Const _ventConfigurationLabel As String = "Vent Configuration"
        Public Const _constructionLabel As String = "Construction"
        Public Const _heatingDischargeTempLabel As String = "Heating Discharge Temperature"
        Public Const _targetReturnCFMLabel As String = "Target Return CFM"
        Public Const _supplyRisersDropsLabel As String = "Unconditioned Supply Risers/Drops"
        Public Const _returnRisersDropsLabel As String = "Unconditioned Return Risers/Drops"
        Public Const _supplyOutletPositionLabel As String = "Supply Outlet Position"
        Public Const _returnGrillePositionLabel As String = "Return Grille Position"
        ''' <summary>
        ''' Heading for the location percentage table, whose two value columns are titled by the
        ''' next two constants.
        ''' </summary>
        Public Const _ductLocationPercentageTitle As String = "Duct Location Percentages"
        Public Const _supplyPercentageTitle As String = "Supply %"
        Public Const _returnPercentageTitle As String = "Return %"
        ''' <summary>
        ''' One label names both attic and on-roof ducts, since a single attic percent covers either
        ''' AtticDuctLocation.
        ''' </summary>
        Public Const _atticLocationLabel As String = "Attic / On Roof"
        ''' <summary>
        ''' Open and closed crawlspaces have separate labels, and a further combined label groups
        ''' basement with closed crawlspace, so three distinct strings name crawlspace-related rows.
        ''' </summary>
        Public Const _openCrawlLabel As String = "Open Crawlspace"
        Public Const _closedCrawlLabel As String = "Closed Crawlspace"
        Public Const _basementClosedCrawlLabel As String = "Basement/Closed Crawlspace"
        Public Const _supplyUnderSlabLabel As String = "Supply Under Slab"
        Public Const _conditionedSpaceLabel As String = "Conditioned Space"
        ''' <summary>
        ''' This is a plain word with no format slot, unlike _ductSystemNameDefault.
        ''' </summary>
        Public Const _customizedPercentages As String = "Customized"
        ''' <summary>
        ''' Option text for choosing automatic duct area calculation, placed just before the two
        ''' manual supply and return area labels.
        ''' </summary>
        Public Const _autoCalculateDuctAreaSupplyReturnLabel As String = "Automatically calculate duct supply/return area"
        Public Const _ductSystemAreaSupplyLabel As String = "Duct System Area (Supply)"
        Public Const _ductSystemAreaReturnLabel As String = "Duct System Area (Return)"
        Public Const _heatingFactorLabel As String = "Heating Factor"
        Public Const _latentFactorLabel As String = "Latent Gain"
        Public Const _coolingFactorLabel As String = "Cooling Factor"
        ''' <summary>
        ''' Label for the attic duct location choice. The next two constants are its option texts,
        ''' which _atticLocationLabel joins into one row.
        ''' </summary>
        Public Const _atticDuctLocationLabel As String = "Attic Duct Location"
        Public Const _atticDuctLocationOptionLabel As String = "Attic"
        Public Const _roofDuctLocationOptionLabel As String = "On Roof"
        ''' <summary>
        ''' The text carries its own parentheses, so it can follow another label without added
        ''' brackets.
        ''' </summary>
        Public Const _userSuppliedlabel As String = "(User Supplied)"

        ''' <summary>
        ''' Step titles and descriptions pair by number, one for each wizard page.
        ''' </summary>
        Public Const _ductSystemWizardStep1Title As String = "Duct System Information"
        ''' <summary>
        ''' Step 2 gathers the location percentages whose row and column labels appear above.
        ''' </summary>
        Public Const _ductSystemWizardStep2Title As String = "Duct Locations"
        Public Const _ductSystemWizardStep3Title As String = "Duct System Details"

        Public Const _ductSystemWizardStep1Description As String = "This duct system wizard will guide you through adding a new duct system to the project. Please enter general information on this step."
        ''' <summary>
        ''' References must use this member name exactly as written, since it differs from the
        ''' spelling of the other two step descriptions.
        ''' </summary>
        Public Const _ductSystemWizardStep2Descritpion As String = "Specify, by percentage, where the ducts will be located."
        Public Const _ductSystemWizardStep3Description As String = "Specify details for the duct system."

        Public Const _ductSystemNameLabel As String = "Duct System Name"
        ''' <summary>
        ''' The primary and secondary floor plan labels pair with the single and plural floorplan
        ''' labels above.
        ''' </summary>
        Public Const _primaryFloorPlanLabel As String = "Primary Floor Plan"
        Public Const _secondaryFloorPlanLabel As String = "Secondary Floor Plan"
        Public Const _scenarioLabel As String = "Scenario"
        Public Const _primaryDuctLocationLabel As String = "Primary Duct Location"
        ''' <summary>
        ''' The encapsulated attic option pairs with _encapNoteLabel below, which tells the user
        ''' what choosing it implies.
        ''' </summary>
        Public Const _encapAtticLabel As String = "Encapsulated Attic System"
        ''' <summary>
        ''' Shown as user guidance only; these constants enforce nothing themselves.
        ''' </summary>
        Public Const _encapNoteLabel As String = "Note: When the duct system is specified as an encapsulated attic the entire system is located in the attic, none in conditioned space, and can only service a single floorplan."

    End Class
End Namespace
