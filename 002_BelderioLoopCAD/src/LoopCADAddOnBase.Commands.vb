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
        sites.ToolsMenu.AddCommand(New OpenFromTemplateCommand)
        sites.ToolsMenu.AddCommand(New ShowCalculationMethodsDialogCommand)
        sites.ToolsMenu.AddCommand(New ReEnableAutoCalculationsCommand)
        sites.ToolsMenu.AddCommand(New BackupRecoverCommand)

        sites.EditMenu.AddCommand(New SelectAllCircuitsCommand)
        sites.EditMenu.AddCommand(New SelectAllManifoldsCommand)
        sites.EditMenu.AddCommand(New CircuitEntryReAttachCommand)

        sites.AdvancedMenu.AddCommand(New GeneratePriceFileReport)
        If App.AW.PrototypeMode Then
            sites.AdvancedMenu.AddCommand(New TestDocumentURLsCommand)
            sites.AdvancedMenu.AddCommand(New TestProjectSearch)
        End If
    End Sub
#End Region

End Class
