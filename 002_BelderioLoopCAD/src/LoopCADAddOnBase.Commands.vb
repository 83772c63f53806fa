' Builds a fresh instance of each menu command and hands it to the menu sites the caller supplies:
' Tools, Edit, Advanced, File and, in prototype mode, Testing. Because the method is overridable,
' a derived add-on can call it and then add or replace entries. The only shared state it reads is
' the workspace's prototype flag and the add-on's Info title.
Imports Belderio.CAD.Application

' The part of the add-on base that puts the program's menu commands into the main window's menus.
Partial Public MustInherit Class LoopCADAddOnBase

#Region "Menu commands"
    ''' <summary>
    ''' The program's commands that no step or editor shows: the project tools in the Tools menu,
    ''' the selections in the Edit menu, the price file report in the Advanced menu, and in
    ''' prototype mode the test commands there too.
    ''' </summary>
    Protected Overridable Sub AddMenuCommands(sites As MenuSites)
        ' Each call creates new command objects, so a caller that runs this twice on the same
        ' sites passes AddCommand a second, separate set of commands.
        sites.ToolsMenu.AddCommand(New Commercial.ResidentialCommercialConversionCommand)
        sites.ToolsMenu.AddCommand(New ConvertRadiantToSnowMeltCommand)
        sites.ToolsMenu.AddCommand(New ConvertSnowMeltToHeatingCommand)
        sites.ToolsMenu.AddCommand(New RadiantCoolingCalculatorCommand)
        sites.ToolsMenu.AddCommand(New RadiantHeatingCalculatorCommand)
        sites.ToolsMenu.AddCommand(New PanelStructureSummaryCommand)
        sites.ToolsMenu.AddCommand(New DocumentDefaultsReportCommand)
        ' One locations dialog command per climate data source, three in all (Manual J, CSA 2012,
        ' ASHRAE). Each command is bound to its own source, so adding a source to this array adds
        ' one more Tools entry.
        For Each source In {Belderio.HeatLoss.ManualJ.ClimateData.Source, Belderio.HeatLoss.CSA2012.CSA2012Data.Source, Belderio.HeatLoss.ASHRAE.ClimateData.Source}
            sites.ToolsMenu.AddCommand(New ShowLocationsDialogCommand(source))
        Next
        sites.ToolsMenu.AddCommand(New ShowCalculationMethodsDialogCommand)
        sites.ToolsMenu.AddCommand(New ReEnableAutoCalculationsCommand)
        sites.ToolsMenu.AddCommand(New BackupRecoverCommand)

        sites.EditMenu.AddCommand(New SelectAllCircuitsCommand)
        sites.EditMenu.AddCommand(New SelectAllManifoldsCommand)
        sites.EditMenu.AddCommand(New CircuitEntryReAttachCommand)

        sites.AdvancedMenu.AddCommand(New GeneratePriceFileReport)
        sites.AdvancedMenu.AddCommand(New ExportPriceListCommand)
        sites.AdvancedMenu.AddCommand(New RetrieveNewerPriceListCommand)
        sites.AdvancedMenu.AddCommand(New ExportComponentsToClipboardCommand)
        ' The import and export commands both take the add-on's title from Info.
        sites.AdvancedMenu.AddCommand(New ImportPanelStructuresCommand(Info.Title))
        sites.AdvancedMenu.AddCommand(New ExportPanelStructuresCommand(Info.Title))
        ' Both prototype checks read the same workspace flag, so the Advanced test commands and
        ' the Testing menu appear together.
        If App.AW.PrototypeMode Then
            sites.AdvancedMenu.AddCommand(New TestDocumentURLsCommand)
            sites.AdvancedMenu.AddCommand(New TestProjectSearch)
        End If

        ' The save-as-template command is not under either prototype check, so File gets it in
        ' every mode.
        sites.FileMenu.AddCommand(New ProjectTemplates.SaveAsTemplateCommand)

        ' The Testing menu holds the test commands and diagnostic windows only in prototype mode.
        If App.AW.PrototypeMode Then
            sites.TestingMenu.AddCommand(New TestPanelTempsCommand)
            sites.TestingMenu.AddCommand(New TestShowProductPicturesPath)
            sites.TestingMenu.AddCommand(New TestKHValuesCommand)
            sites.TestingMenu.AddCommand(New TestManifoldHeadlossCommand)
            sites.TestingMenu.AddCommand(New TestBranchesCommand)
            sites.TestingMenu.AddCommand(New TestJoistSRCommand)
            sites.TestingMenu.AddCommand(New TestCSA2012BasementRoom)
            sites.TestingMenu.AddCommand(New TestCSA2012BasementWhole)
            sites.TestingMenu.AddCommand(New CSA2012SlabWholeCommand)
            sites.TestingMenu.AddCommand(New TestCSAValidationCommand)
            sites.TestingMenu.AddCommand(New TestCircuitImportCommand)
            sites.TestingMenu.AddCommand(New TestFVMCommand)
            sites.TestingMenu.AddCommand(New TestRoomAdditionCommand)
            sites.TestingMenu.AddCommand(New DebugRoomWaterTempCommand)
            sites.TestingMenu.AddCommand(New TestSRFittingsCommands.SRFittingsOutputFullCommand)
            sites.TestingMenu.AddCommand(New TestSRFittingsCommands.SRFittingsOutputNoneOnlyCommand)
            sites.TestingMenu.AddCommand(New TestSRFittingsCommands.SRFittingsOutputFittingsOnlyCommand)
            sites.TestingMenu.AddCommand(New ShowFloatingDiagnosticWindow)
            sites.TestingMenu.AddCommand(New TestMatListSelectionsCommand)
        End If
    End Sub
#End Region

End Class
