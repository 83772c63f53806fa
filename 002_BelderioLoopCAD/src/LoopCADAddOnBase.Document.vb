Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DesignValidation

' The part of the add-on base that works on projects: the workspace's document calls, the heat
' loss method of a project and the rules that decide what a project shows and designs.
Partial Public MustInherit Class LoopCADAddOnBase

#Region "Fields"
    ''' <summary>The design rules the add-on checks projects with; set by InitProvider.</summary>
    Protected m_DesignValidator As DesignValidation.IProjectDesignValidator
#End Region

#Region "Documents"
    ''' <summary>
    ''' A new project with the add-on's defaults, marked as made with this program: its "created
    ''' using" text is program, version and maker, comma separated (the maker third, as the project
    ''' search reads it).
    ''' </summary>
    Public Overridable Function CreateDefaultDocument() As CADDocument Implements IApplicationAddOn.CreateDefaultDocument
        Dim doc As New CADDocument
        doc.CreatedUsing = String.Join(",", Info.Title, Info.FullVersionText, Info.OEMID)
        ApplyDocumentDefaults(doc)
        Return doc
    End Function

    ''' <summary>Puts the user's and the maker's defaults into a new project (in the part of the class that knows them).</summary>
    Partial Private Sub ApplyDocumentDefaults(doc As CADDocument)
    End Sub

    ''' <summary>
    ''' File > New (the workspace's NewDocument) of the main add-on: with the main window shown the
    ''' new-project wizard sets the project up and its project becomes the current one; without it
    ''' (or before the wizard's code builds) the project is readied as the wizard leaves a drawn
    ''' project, with a first floor plan made current.
    ''' </summary>
    Private Sub OnNewDocumentCreated(sender As Object, e As DocumentEventArgs)
        If App.AW.MainAddOn IsNot Me OrElse e.Document Is Nothing Then Return
        Dim wizardProject As CADDocument = Nothing
        ShowNewProjectWizard(e.Document, wizardProject)
        If wizardProject Is Nothing Then
            Dim initializer As New NewProject.ManualProjectInitializer
            initializer.InitializeProject(e.Document)
        ElseIf wizardProject IsNot e.Document Then
            App.AW.CurrentDocument = wizardProject
        End If
    End Sub

    ''' <summary>Runs the new-project wizard on project when the main window shows, giving back its project (in the part of the class that knows the wizard).</summary>
    Partial Private Sub ShowNewProjectWizard(project As CADDocument, ByRef wizardProject As CADDocument)
    End Sub

    ''' <summary>A new commercial project with the add-on's defaults.</summary>
    Public Overridable Function CreateDefaultCommercialDocument() As CADDocument
        Dim doc = CreateDefaultDocument()
        doc.DesignSettings.IsCommercialMode = True
        Return doc
    End Function

    ''' <summary>Brings the calculations of document up to date: all of them when full.</summary>
    Public Overridable Sub UpdateDesign(document As CADDocument, full As Boolean) Implements IApplicationAddOn.UpdateDesign
        UpdateCalculations(document, full)
    End Sub

    ''' <summary>Runs the radiant calculations (in the part of the class that knows them).</summary>
    Partial Private Sub UpdateCalculations(document As CADDocument, full As Boolean)
    End Sub

    ''' <summary>The design errors of document: its settings' errors, then the design rules' detailed ones.</summary>
    Public Overridable Function ValidateDocument(document As CADDocument) As DesignErrorCollection Implements IApplicationAddOn.ValidateDocument
        Dim errors As New DesignErrorCollection
        errors.AddRange(ValidateProjectSettings(document))
        If m_DesignValidator IsNot Nothing Then errors.AddRange(m_DesignValidator.ValidateDetailed(document))
        Return errors
    End Function

    ''' <summary>Makes the materials list of document again.</summary>
    Public Overridable Sub UpdateMaterialsList(document As CADDocument) Implements IApplicationAddOn.UpdateMaterialsList
        RunMaterialsList(document)
    End Sub

    ''' <summary>Runs the materials list (in the part of the class that knows it).</summary>
    Partial Private Sub RunMaterialsList(document As CADDocument)
    End Sub
#End Region

#Region "Heat loss method of a project"
    ''' <summary>The heat loss method of document (its design settings' method, or the fallback of SafeGetHeatlossMethod).</summary>
    Public Shared Function SafeGetHeatlossMethod(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document.DesignSettings.HeatlossMethodID)
    End Function

    ''' <summary>The heat loss method of document; as SafeGetHeatlossMethod.</summary>
    Public Shared Function SafeGetHeatLoss(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function

    ''' <summary>The heat loss method of document; as SafeGetHeatlossMethod.</summary>
    Public Shared Function GetHeatLossMethod(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function

    ''' <summary>The heat loss method of document; as SafeGetHeatlossMethod.</summary>
    Public Shared Function GetProjectHeatlossMethod(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function

    ''' <summary>The heat loss method of document; as SafeGetHeatlossMethod.</summary>
    Public Shared Function GetHeatLossCalculator(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function

    ''' <summary>The heat loss method of document; as SafeGetHeatlossMethod.</summary>
    Public Shared Function GetMethodByID(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function

    ''' <summary>The heat loss method of document; as SafeGetHeatlossMethod.</summary>
    Public Shared Function LoadCalculationMethod(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function

    ''' <summary>The heat loss method of document (its disclaimer heads the reports); as SafeGetHeatlossMethod.</summary>
    Public Shared Function GetDocumentSettings(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function

    ''' <summary>The heat loss method of document; as SafeGetHeatlossMethod.</summary>
    Public Shared Function GetLoopCADDocument(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function

    ''' <summary>The heat loss method of document; as SafeGetHeatlossMethod.</summary>
    Public Shared Function GetDocumentLoopCADData(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function

    ''' <summary>The heat loss method of document; as SafeGetHeatlossMethod.</summary>
    Public Shared Function GetDocInfo(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function

    ''' <summary>The heat loss method of document; as SafeGetHeatlossMethod.</summary>
    Public Shared Function GetAddonData(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function

    ''' <summary>The heat loss method of document; as SafeGetHeatlossMethod.</summary>
    Public Shared Function GetCurrentProject(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function

    ''' <summary>The heat loss method of document; as SafeGetHeatlossMethod.</summary>
    Public Shared Function GetProjectForMLTablesOptimized(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function

    ''' <summary>The heat loss method of document; as SafeGetHeatlossMethod.</summary>
    Public Shared Function CurrentInstance(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function

    ''' <summary>The heat loss method of document; as SafeGetHeatlossMethod.</summary>
    Public Shared Function Design(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function

    ''' <summary>The heat loss method of document (for its settings tabs); as SafeGetHeatlossMethod.</summary>
    Public Shared Function GetInstance(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function

    ''' <summary>The heat loss method of document (for its disclaimer); as SafeGetHeatlossMethod.</summary>
    Public Shared Function GetDesignSettings(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function

    ''' <summary>The heat loss method of document (it validates the project); as SafeGetHeatlossMethod.</summary>
    Public Shared Function GetRadiantValidator(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function

    ''' <summary>The heat loss method of document; as SafeGetHeatlossMethod.</summary>
    Public Function Scheme(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function

    ''' <summary>True when the current document is worked out with Manual J.</summary>
    Public ReadOnly Property IsManualJ As Boolean
        Get
            Dim doc = App.AW.CurrentDocument
            Return doc IsNot Nothing AndAlso doc.DesignSettings.HeatlossMethodID = Belderio.HeatLoss.ManualJ.ManualJ.MethodID
        End Get
    End Property
#End Region

#Region "Project rules"
    ''' <summary>Supply/return is designed for document: the add-on designs it, the edition is not HeatCAD and the project is not drawing only.</summary>
    Public Overridable Function IsProjectSupplyReturnEnabled(document As CADDocument) As Boolean
        Return IsSupplyReturnEnabled AndAlso Edition <> LoopCADEditions.HeatCAD AndAlso Not document.DesignSettings.DrawingOnly
    End Function

    ''' <summary>Supply/return piping is drawn: it is designed and the project is not a spreadsheet.</summary>
    Public Overridable Function IsSupplyReturnDrawingEnabled(document As CADDocument) As Boolean
        Return IsProjectSupplyReturnEnabled(document) AndAlso document.DocumentType <> DocumentType.Spreadsheet
    End Function

    ''' <summary>Ducts are designed for projects worked out with Manual J, where the edition has it.</summary>
    Public Overridable Function IsProjectDuctEnabled(document As CADDocument) As Boolean
        Return document IsNot Nothing AndAlso IsManualJEnabled AndAlso document.DesignSettings.HeatlossMethodID = Belderio.HeatLoss.ManualJ.ManualJ.MethodID
    End Function

    ''' <summary>The radiant heating settings apply: the edition designs radiant and the project is heated.</summary>
    Public Overridable Function EnableRadiantHeatingProjectSettings(document As CADDocument) As Boolean
        Return Edition <> LoopCADEditions.HeatCAD AndAlso document.RadiantDesignDefaults.IsHeatingEnabled
    End Function

    ''' <summary>The project's heat loss method is one the add-on offers.</summary>
    Public Overridable Function UsesRadiantHeatlossMethod(document As CADDocument) As Boolean
        Return m_HeatlossMethods.Contains(If(document.DesignSettings.HeatlossMethodID, ""))
    End Function

    ''' <summary>The ASHRAE settings are shown for projects worked out with ASHRAE.</summary>
    Public Overridable Function DisplayAshraeSettings(document As CADDocument) As Boolean
        Return document.DesignSettings.HeatlossMethodID = Belderio.HeatLoss.ASHRAE.ASHRAE.MethodID
    End Function

    ''' <summary>True when the project has more than one zone.</summary>
    Public Overridable Function CheckForMultiZone(document As CADDocument) As Boolean
        Return document.Zones.Count > 1
    End Function

    ''' <summary>True when document was made for this add-on's maker (the third part of its "created using" text).</summary>
    Public Overridable Function IsProjectSameOEM(document As CADDocument) As Boolean
        Dim parts = If(document.CreatedUsing, "").Split(","c)
        Return parts.Length > 2 AndAlso String.Equals(parts(2).Trim(), Info.OEMID, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>True when document is native to the add-on: made for this add-on's maker.</summary>
    Public Overridable Function IsNativeMode(document As CADDocument) As Boolean
        Return IsProjectSameOEM(document)
    End Function

    ''' <summary>
    ''' An add-on's chance to adjust the outline circuits are laid out in before an area's circuits
    ''' are made; the generic add-on lays out in the outline as it is.
    ''' </summary>
    Public Overridable Sub PreprocessCircuitLayout(room As Belderio.CAD.Document.ICircuitLayoutArea, entry As CircuitEntry, loopPolygon As Belderio.CAD.Geometry.GeneralPolygon)
    End Sub

    ''' <summary>
    ''' The panel structure can be designed for radiant cooling: the ISO 11855 floor calculations
    ''' the cooling design uses cover it (it has a tubing layer of a known material) and it is no
    ''' snow melt structure.
    ''' </summary>
    Public Overridable Function CanPanelBeUsedForRadiantCooling(panelStructure As Belderio.Radiant.RadiantPanelStructure) As Boolean
        If panelStructure Is Nothing Then Return False
        If panelStructure.Category IsNot Nothing AndAlso panelStructure.Category.IndexOf("snow", StringComparison.OrdinalIgnoreCase) >= 0 Then Return False
        Dim layer = panelStructure.TubingLayer
        Return layer IsNot Nothing AndAlso layer.Material IsNot Nothing
    End Function

    ''' <summary>The add-on's reports can be made of document: there is one (reports add their own conditions).</summary>
    Public Overridable Function Enabled(document As CADDocument) As Boolean
        Return document IsNot Nothing
    End Function

    ''' <summary>After heating, cooling or snow melt was switched: the project's settings are checked again.</summary>
    Public Overridable Sub OnRadiantSystemTypeChanged(document As CADDocument)
        ValidateProjectSettings(document)
    End Sub

    ''' <summary>An add-on's chance to adjust a floor plan before the full update; the generic add-on changes nothing.</summary>
    Public Overridable Sub BeforeFullProjectUpdate()
    End Sub
#End Region

End Class
