' Builds a landscape report with one detail block per radiant panel type in the supplied list,
' plus a materials-list summary header. Each detail block gets a two-column table of construction
' properties, spacings, fastener, per-floorplan area and notes, next to a rendered picture of the
' panel assembly. The detail section does not follow the data source's current row. It reads
' radiantPanelIndex, which ReportStart resets and each Format advances by one, so rows are
' consumed strictly in list order. The label's Tag and the picture's Image.Tag both hold that
' index, and BeforePrint compares them to decide whether the picture must be re-rendered for the
' row being printed.
Imports Belderio.CAD.Rendering
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Radiant.GenericMaterials.Radiant.Components
Imports Belderio.Reports
Imports Belderio.Units
Imports Belderio.HeatLoss
Imports LoopCADAddOnBase
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.Materials
Imports Belderio.HeatLoss.UI
Imports Belderio.CAD
Imports ReportItemCollection = Belderio.Reports.ReportItemCollection

Public Class RadiantPanelReport
    Inherits MasterReportLandscape

    ''' <summary>
    ''' The panel list from the constructor; it is also the report's DataSource, so its count sets
    ''' how many detail rows are produced.
    ''' </summary>
    Private radiantPanels As IList(Of RadiantPanelStructure)
    ''' <summary>
    ''' Position of the next panel to format; it must be 0 when a run starts and is advanced only in
    ''' Detail1's Format handler.
    ''' </summary>
    Private radiantPanelIndex As Integer = 0

    ''' <summary>
    ''' The panels are stored and bound as the data source only after InitializeComponent, and the
    ''' index is zeroed so formatting starts at the first panel.
    ''' </summary>
    Sub New(ByVal project As CADDocument, ByVal panels As IList(Of RadiantPanelStructure))
        MyBase.New(project)

        ' This call is required by the designer.
        InitializeComponent()

        radiantPanels = panels
        Me.DataSource = radiantPanels
        radiantPanelIndex = 0
        Disclaimer = My.Resources.BelderioDisclaimer
    End Sub

    ''' <summary>
    ''' A picture rendered for an earlier row carries that row's index in Image.Tag; when it differs
    ''' from the index on the label, the matching panel is fetched from the data source by that
    ''' index and rendered again before printing.
    ''' </summary>
    Private Sub Detail1_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.BeforePrint
        If Not (PanelNameLabel.Tag = PanelPicture.Image.Tag) Then SetupPanelPicture(Me.DataSource(PanelNameLabel.Tag), PanelNameLabel.Tag)
    End Sub

    ''' <summary>
    ''' Fills the detail controls for the panel at radiantPanelIndex. Rows are added in a fixed
    ''' order: construction details, spacing, fastener, floorplan areas, then notes.
    ''' </summary>
    Private Sub Detail1_FormatEventHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Detail1.Format
        If radiantPanels.Count > 0 Then
            Dim radiantPanel As RadiantPanelStructure = DirectCast(DataSource(radiantPanelIndex), RadiantPanelStructure)

            ' The displayed number is one-based, so index 0 shows as "Panel Type #1".
            PanelNameLabel.Text = "Panel Type #" + CStr(radiantPanelIndex + 1) + " - " + radiantPanel.Name
            ' Stored so BeforePrint can tell which panel this row belongs to.
            PanelNameLabel.Tag = radiantPanelIndex

            Dim table As ItemTableReport = New ItemTableReport(1.7F, 4.2F, 0.0F)
            table.Columns("Value").Alignment = DataDynamics.ActiveReports.TextAlignment.Left 'BUG in report code not justifying text

            GetPanelOtherDetails(table.ReportItems, radiantPanel)

            ' All distinct spacings used by this panel type across the project, as one
            ' comma-joined string.
            Dim panelSpacing As String = GetPanelSpacing(radiantPanel)

            table.ReportItems.AddNew("Spacing:", panelSpacing, "")

            GetPanelOtherDetails_Fasteners(table.ReportItems, radiantPanel)

            table.ReportItems.AddNew("Floorplans:", "", "")
            ' Only floorplans where this panel covers a positive area get an indented row, so a
            ' panel unused on a floorplan adds nothing for it.
            For Each fp As FloorplanDrawing In Me.Project.Floorplans
                Dim area As Measure(Of UnitArea) = GetFloorplanArea(fp, radiantPanel)
                If area > UnitArea.Zero Then table.ReportItems.AddNew("     " + fp.Name, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.ValueUnitsText(area), "")
            Next

            ' The Notes row is skipped when notes are Nothing or empty.
            If Not String.IsNullOrEmpty(radiantPanel.Notes) Then
                table.ReportItems.AddNew("Notes:", radiantPanel.Notes, String.Empty)
            End If

            table.DefaultCellFont = New Font("Arial", 8.25, FontStyle.Regular)
            PanelDetailsReport.Report = table.GenerateReport

            ' Only the first row renders here, while the picture is still unset; later rows are
            ' re-rendered in BeforePrint, because their label Tag no longer matches the picture's
            ' Tag.
            If PanelPicture.Image Is Nothing Then SetupPanelPicture(radiantPanel, radiantPanelIndex)

            ' Advanced after this row is built, so the next Format call takes the next panel.
            radiantPanelIndex += 1
        Else
            ' With an empty panel list the detail section is collapsed and hidden rather than
            ' printing an empty block.
            Detail1.Height = 0
            Detail1.Visible = False
        End If
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Renders the panel picture and stamps it with the panel's index. If rendering fails, a 1×1
    ''' bitmap is put in its place, so PanelPicture.Image is never Nothing after this call and its
    ''' Tag can still be compared in BeforePrint.
    ''' </summary>
    Private Sub SetupPanelPicture(ByVal panelStructure As RadiantPanelStructure, ByVal Tag As Integer)

        PanelPicture.Image = CreatePanelPicture(panelStructure)

        If PanelPicture.Image IsNot Nothing Then
            PanelPicture.Image.Tag = Tag
        Else
            PanelPicture.Image = New Bitmap(1, 1)
            PanelPicture.Image.Tag = Tag
        End If
    End Sub

    ''' <summary>
    ''' Appends construction rows chosen by panel type. Standard panels use fixed layer names such
    ''' as "Insulation", "Sub-Floor", "Pavers" and "Asphalt". Custom panels list every layer above
    ''' and below the tubing layer that has a positive Rv. Any exception adds one "Description is
    ''' not available" row after whatever rows were already added.
    ''' </summary>
    Friend Sub GetPanelOtherDetails(ByVal reportItems As Belderio.Reports.ReportItemCollection, ByVal panelStructure As RadiantPanelStructure)
        Dim bl As BuildingLayer = Nothing
        Dim thickness As Measure(Of UnitThermalResistance) = Nothing
        Try

            If Not panelStructure.IsCustom Then
                Select Case panelStructure.PanelType
                    Case Is = RadiantPanelStructure.RadiantPanelType.InFloorSlab
                        reportItems.AddNew("Slab Thickness:", App.AW.MeasureDisplayTemplates.ShortLengthOneDecimalPlaceTemplate.ValueUnitsText(panelStructure.TubingLayer.Thickness), "")
                        reportItems.AddNew("Tube Depth:", App.AW.MeasureDisplayTemplates.ShortLengthOneDecimalPlaceTemplate.ValueUnitsText(panelStructure.TubingLayer.TubeDepth), "")
                        ' The value shown under the thermal-resistance unit is the reciprocal of
                        ' the embedding material's conductivity; for example, a conductivity of 2
                        ' gives 0.5.
                        thickness = 1 / panelStructure.TubingLayer.Material.Conductivity
                        reportItems.AddNew("Slab " & App.AW.MeasureDisplayTemplates.ThermalResistanceTemplate.DisplayUnit.UnitName & " (Embedding Material):", App.AW.MeasureDisplayTemplates.ThermalResistanceTemplate.ValueUnitsText(thickness), "")
                        bl = panelStructure.PanelAssembly.Layers.FindLayerByName("Insulation")

                        If bl IsNot Nothing Then
                            reportItems.AddNew("Insulation Rv:", App.AW.MeasureDisplayTemplates.RValueTemplate.ValueUnitsText(bl.Rv), "")
                        End If

                        ' The below-slab insulation row appears only when the project uses manual
                        ' heat loss and the panel's category is "Slab".
                        If Me.Project IsNot Nothing AndAlso Me.Project.DesignSettings.IsManualHeatloss And panelStructure.PanelType = RadiantPanelStructure.RadiantPanelType.InFloorSlab And panelStructure.Category = "Slab" Then
                            reportItems.AddNew("Below Slab Insulation Rv:", App.AW.MeasureDisplayTemplates.RValueTemplate.ValueUnitsText(panelStructure.ManualModePanelInsulation), "")
                        End If

                    Case Is = RadiantPanelStructure.RadiantPanelType.Overpour 'Overpour Structure 
                        reportItems.AddNew("Over-pour Thickness:", App.AW.MeasureDisplayTemplates.ShortLengthOneDecimalPlaceTemplate.ValueUnitsText(panelStructure.TubingLayer.Thickness), "")

                        thickness = 1 / panelStructure.TubingLayer.Material.Conductivity()
                        reportItems.AddNew("Over-pour " & App.AW.MeasureDisplayTemplates.ThermalResistanceTemplate.DisplayUnit.UnitName & ":", App.AW.MeasureDisplayTemplates.ThermalResistanceTemplate.ValueUnitsText(thickness), "")
                        ' Suspended over-pours list sub-floor, joists and slab insulation, slab
                        ' over-pours list only the slab details, and any other category gets a
                        ' single not-available row.
                        If panelStructure.Category = "Suspended" Then
                            GetPanelOtherDetails_Subfloor(reportItems, panelStructure)
                            GetPanelOtherDetails_Joists(reportItems, panelStructure)
                            GetPanelOtherDetails_Slab(reportItems, panelStructure)
                        ElseIf panelStructure.Category = "Slab" Then
                            GetPanelOtherDetails_Slab(reportItems, panelStructure)
                        Else
                            reportItems.AddNew("Other details are not available", "<SPAN>", "")
                        End If

                    Case Is = RadiantPanelStructure.RadiantPanelType.PreFabPanel 'Dry Floor Structure
                        If panelStructure.TubingLayer.HasHeatTransferPlates() Then
                            ' A non-empty alternate description replaces the plate's name,
                            ' thickness and length rows with one description row.
                            If panelStructure.TubingLayer.HeatTransferPlate.AlternateDescription = String.Empty Then
                                reportItems.AddNew("Plate Type:", panelStructure.TubingLayer.HeatTransferPlate.Name, "")
                                reportItems.AddNew("Plate Thickness:", UnitTemplates.VeryShortLengthTemplate.ValueUnitsText(panelStructure.TubingLayer.HeatTransferPlate.Thickness), "")
                                reportItems.AddNew("Plate Length:", UnitTemplates.ShortLengthTemplate.ValueUnitsText(panelStructure.TubingLayer.HeatTransferPlate.Length), "")
                            Else
                                reportItems.AddNew("Plate Description:", panelStructure.TubingLayer.HeatTransferPlate.AlternateDescription, "")
                            End If
                        Else
                            reportItems.AddNew("Plate information is not available", "<SPAN>", "")
                        End If

                        ' Unlike over-pour, suspended prefab panels do not add slab details.
                        If panelStructure.Category = "Suspended" Then
                            GetPanelOtherDetails_Subfloor(reportItems, panelStructure)
                            GetPanelOtherDetails_Joists(reportItems, panelStructure)
                        ElseIf panelStructure.Category = "Slab" Then
                            GetPanelOtherDetails_Slab(reportItems, panelStructure)
                        Else
                            reportItems.AddNew("Other details are not available", "<SPAN>", "")
                        End If

                    Case Is = RadiantPanelStructure.RadiantPanelType.NoControlConcreteSleeper 'Fast Heat Structure 
                        reportItems.AddNew("Panel Thickness:", UnitTemplates.VeryShortLengthTemplate.ValueUnitsText(panelStructure.TubingLayer.Thickness), "")

                        If panelStructure.TubingLayer.HasAluminumLayer Then
                            reportItems.AddNew("Aluminum Layer:", "Yes", "")
                            reportItems.AddNew("Aluminum Thickness:", UnitTemplates.VeryShortDecimalLengthTemplate.ValueUnitsText(panelStructure.TubingLayer.AluminumLayer.Thickness), "")
                        End If

                        If panelStructure.Category = "Suspended" Then
                            ' The sub-floor rows are added only when the assembly has a
                            ' "Sub-Floor" layer, while joist rows are always attempted.
                            If panelStructure.PanelAssembly.Layers.Contains("Sub-Floor") Then
                                GetPanelOtherDetails_Subfloor(reportItems, panelStructure)
                            End If
                            GetPanelOtherDetails_Joists(reportItems, panelStructure)
                        ElseIf panelStructure.Category = "Slab" Then
                            GetPanelOtherDetails_Slab(reportItems, panelStructure)
                        Else
                            reportItems.AddNew("Other details are not available", "<SPAN>", "")
                        End If

                    Case Is = RadiantPanelStructure.RadiantPanelType.AuxFurringGroove
                        GetPanelOtherDetails_Subfloor(reportItems, panelStructure)
                        GetPanelOtherDetails_Joists(reportItems, panelStructure)

                    Case Is = RadiantPanelStructure.RadiantPanelType.AuxFurringPanel
                        GetPanelOtherDetails_Subfloor(reportItems, panelStructure)
                        GetPanelOtherDetails_Joists(reportItems, panelStructure)

                    Case Is = RadiantPanelStructure.RadiantPanelType.LooseRadiantMat
                        ' When both are present, Pavers wins over Asphalt; when neither is, no
                        ' covering rows are added.
                        If panelStructure.PanelAssembly.Layers.Contains("Pavers") Then
                            bl = panelStructure.PanelAssembly.Layers.FindLayerByName("Pavers")
                        ElseIf panelStructure.PanelAssembly.Layers.Contains("Asphalt") Then
                            bl = panelStructure.PanelAssembly.Layers.FindLayerByName("Asphalt")
                        End If

                        If bl IsNot Nothing Then
                            reportItems.AddNew("Covering Material:", bl.Name, "")
                            reportItems.AddNew("Covering Thickness:", App.AW.MeasureDisplayTemplates.ShortLengthOneDecimalPlaceTemplate.ValueUnitsText(bl.Thickness), "")
                            reportItems.AddNew("Covering Rv:", App.AW.MeasureDisplayTemplates.RValueTemplate.ValueUnitsText(bl.Rv), "")
                        End If

                        reportItems.AddNew("Tubing Layer Thickness:", App.AW.MeasureDisplayTemplates.ShortLengthOneDecimalPlaceTemplate.ValueUnitsText(panelStructure.TubingLayer.Thickness), "")
                        reportItems.AddNew("Tube Depth (Embedded Layer):", App.AW.MeasureDisplayTemplates.ShortLengthOneDecimalPlaceTemplate.ValueUnitsText(panelStructure.TubingLayer.TubeDepth), "")
                        thickness = 1 / panelStructure.TubingLayer.Material.Conductivity
                        reportItems.AddNew("Tubing Layer " & App.AW.MeasureDisplayTemplates.ThermalResistanceTemplate.DisplayUnit.UnitName & ":", App.AW.MeasureDisplayTemplates.ThermalResistanceTemplate.ValueUnitsText(thickness), "")

                        ' bl is reused here, so the insulation lookup replaces any covering layer
                        ' found above.
                        bl = panelStructure.PanelAssembly.Layers.FindLayerByName("Insulation")

                        If bl IsNot Nothing Then
                            reportItems.AddNew("Insulation Rv:", App.AW.MeasureDisplayTemplates.RValueTemplate.ValueUnitsText(bl.Rv), "")
                        Else
                            reportItems.AddNew("Insulation Rv:", "n/a", "")
                        End If
                    Case Else
                        reportItems.AddNew("Description is not available", "<SPAN>", "")
                End Select
            Else
                ' Custom panels have no fixed layer names. Each layer with an Rv above zero gets a
                ' thickness row and an RV row, first for the layers above the tubing layer, then
                ' the tubing layer itself, then the layers returned by the default property for
                ' the layers below it.
                Select Case panelStructure.PanelType
                    Case Is = RadiantPanelStructure.RadiantPanelType.LooseRadiantMat

                        For Each bl In panelStructure.LayersAboveTubingLayer
                            If bl.Rv > 0 * UnitRValue.R Then
                                reportItems.AddNew(bl.Name & " Thickness:", App.AW.MeasureDisplayTemplates.ShortLengthOneDecimalPlaceTemplate.ValueUnitsText(bl.Thickness), "")
                                reportItems.AddNew(bl.Name & " RV:", App.AW.MeasureDisplayTemplates.RValueTemplate.ValueUnitsText(bl.Rv), "")
                            End If
                        Next

                        reportItems.AddNew("Tubing Layer Thickness:", App.AW.MeasureDisplayTemplates.ShortLengthOneDecimalPlaceTemplate.ValueUnitsText(panelStructure.TubingLayer.Thickness), "")
                        reportItems.AddNew("Tube Depth (Embedded Layer):", App.AW.MeasureDisplayTemplates.ShortLengthOneDecimalPlaceTemplate.ValueUnitsText(panelStructure.TubingLayer.TubeDepth), "")
                        thickness = 1 / panelStructure.TubingLayer.Material.Conductivity
                        reportItems.AddNew("Tubing Layer " & App.AW.MeasureDisplayTemplates.ThermalResistanceTemplate.DisplayUnit.UnitName & ":", App.AW.MeasureDisplayTemplates.ThermalResistanceTemplate.ValueUnitsText(thickness), "")

                        ' Me(panelStructure) calls the default property
                        ' LayersBelowEmbeddedTubingLayer, so these rows come out in reverse
                        ' assembly order.
                        For Each bl In Me(panelStructure)
                            If bl.Rv > 0 * UnitRValue.R Then
                                reportItems.AddNew(bl.Name & " Thickness:", App.AW.MeasureDisplayTemplates.ShortLengthOneDecimalPlaceTemplate.ValueUnitsText(bl.Thickness), "")
                                reportItems.AddNew(bl.Name & " RV:", App.AW.MeasureDisplayTemplates.RValueTemplate.ValueUnitsText(bl.Rv), "")
                            End If
                        Next

                    Case Is = RadiantPanelStructure.RadiantPanelType.InFloorSlab
                        For Each bl In panelStructure.LayersAboveTubingLayer
                            If bl.Rv > 0 * UnitRValue.R Then
                                reportItems.AddNew(bl.Name & " Thickness:", App.AW.MeasureDisplayTemplates.ShortLengthOneDecimalPlaceTemplate.ValueUnitsText(bl.Thickness), "")
                                reportItems.AddNew(bl.Name & " RV:", App.AW.MeasureDisplayTemplates.RValueTemplate.ValueUnitsText(bl.Rv), "")
                            End If
                        Next

                        reportItems.AddNew("Tubing Layer Thickness:", App.AW.MeasureDisplayTemplates.ShortLengthOneDecimalPlaceTemplate.ValueUnitsText(panelStructure.TubingLayer.Thickness), "")
                        reportItems.AddNew("Tube Depth:", App.AW.MeasureDisplayTemplates.ShortLengthOneDecimalPlaceTemplate.ValueUnitsText(panelStructure.TubingLayer.TubeDepth), "")
                        thickness = 1 / panelStructure.TubingLayer.Material.Conductivity
                        reportItems.AddNew("Tubing Layer " & App.AW.MeasureDisplayTemplates.ThermalResistanceTemplate.DisplayUnit.UnitName & ":", App.AW.MeasureDisplayTemplates.ThermalResistanceTemplate.ValueUnitsText(thickness), "")

                        For Each bl In Me(panelStructure)
                            If bl.Rv > 0 * UnitRValue.R Then
                                reportItems.AddNew(bl.Name & " Thickness:", App.AW.MeasureDisplayTemplates.ShortLengthOneDecimalPlaceTemplate.ValueUnitsText(bl.Thickness), "")
                                reportItems.AddNew(bl.Name & " RV:", App.AW.MeasureDisplayTemplates.RValueTemplate.ValueUnitsText(bl.Rv), "")
                            End If
                        Next

                        If Me.Project.DesignSettings.IsManualHeatloss And panelStructure.PanelType = RadiantPanelStructure.RadiantPanelType.InFloorSlab And panelStructure.Category = "Slab" Then
                            reportItems.AddNew("Below Slab Insulation Rv:", App.AW.MeasureDisplayTemplates.RValueTemplate.ValueUnitsText(panelStructure.ManualModePanelInsulation), "")
                        End If

                    Case Else
                        reportItems.AddNew("Description is not available", "<SPAN>", "")
                End Select
            End If

        Catch ex As Exception
            reportItems.AddNew("Description is not available", "<SPAN>", "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the collection of BuildingLayer objects that are directly below (but not including) the
    ''' embedded TubingLayer of the panel.
    ''' </summary>
    Default Public ReadOnly Property LayersBelowEmbeddedTubingLayer(ByVal panel As RadiantPanelStructure) As BuildingLayerCollection
        Get
            Dim layerCollection As BuildingLayerCollection = New BuildingLayerCollection

            For n As Integer = panel.PanelAssembly.Layers.Count - 1 To 0 Step -1
                Dim bl As BuildingLayer = panel.PanelAssembly.Layers(n)

                ' A FramedLayer is still added, because only a TubingLayer ends the loop.
                If TypeOf bl Is TubingLayer Then
                    'is this layer the embedded tubing layer?  Then stop adding layers
                    Exit For
                ElseIf TypeOf bl Is FramedLayer Then
                    'should never happen
                End If
                layerCollection.Add(bl)
            Next

            Return layerCollection
        End Get
    End Property

    ''' <summary>
    ''' Adds a single "Fastener:" row from the families RadiantProvider lists for this panel. The
    ''' row is omitted when the list is exactly one family with an empty ID. An ID that is not in
    ''' the list, or any exception, shows "unknown".
    ''' </summary>
    Private Sub GetPanelOtherDetails_Fasteners(ByVal reportItems As Belderio.Reports.ReportItemCollection, ByVal panelStructure As RadiantPanelStructure)
        Dim fastenerFamilies As FastenerFamilyCollection = RadiantProvider.GetFastenerList(panelStructure)

        Dim showFasteners As Boolean = True

        Try
            If fastenerFamilies.Count > 0 AndAlso fastenerFamilies.Count = 1 Then
                If fastenerFamilies(0).ID = String.Empty Then 'user must pick family, not part.
                    showFasteners = False
                End If
            End If

            If showFasteners Then
                ' The lookup uses the panel's FastenerTypeID as the collection key.
                If fastenerFamilies.Contains(panelStructure.FastenerTypeID) Then
                    reportItems.AddNew("Fastener:", fastenerFamilies(panelStructure.FastenerTypeID).Text, "")
                Else
                    reportItems.AddNew("Fastener:", "unknown", "")
                End If
            End If
        Catch
            reportItems.AddNew("Fastener:", "unknown", "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds the "Insulation" layer's Rv, labelled with its LayerNameOverride when that is set, then
    ''' the thickness of the first layer named "Slab" that is not a TubingLayer. Either row is
    ''' skipped when its layer is absent.
    ''' </summary>
    Private Sub GetPanelOtherDetails_Slab(ByVal reportItems As ReportItemCollection, ByVal panelStructure As RadiantPanelStructure)
        Dim bl As BuildingLayer = panelStructure.PanelAssembly.Layers.FindLayerByName("Insulation")

        If bl IsNot Nothing Then
            If bl.LayerNameOverride <> String.Empty Then
                reportItems.AddNew(bl.LayerNameOverride, App.AW.MeasureDisplayTemplates.RValueTemplate.ValueUnitsText(bl.Rv), "")
            Else
                reportItems.AddNew("Insulation Rv", App.AW.MeasureDisplayTemplates.RValueTemplate.ValueUnitsText(bl.Rv), "")
            End If
        End If

        Dim slabBL As BuildingLayerMaterial = Nothing
        For Each lay As BuildingLayer In panelStructure.PanelAssembly.Layers
            If lay.Name = "Slab" And Not TypeOf lay Is TubingLayer Then
                slabBL = lay
                Exit For
            End If
        Next
        If slabBL IsNot Nothing Then
            reportItems.AddNew("Slab Thickness:", App.AW.MeasureDisplayTemplates.ShortLengthTemplate.ValueUnitsText(slabBL.Thickness), "")
        End If
    End Sub

    ''' <summary>
    ''' Without a joist layer nothing is added. Otherwise construction and spacing are listed, and
    ''' insulation is looked up inside the joist cavity layers, showing "n/a" when none is found.
    ''' </summary>
    Private Sub GetPanelOtherDetails_Joists(ByVal reportItems As ReportItemCollection, ByVal panelStructure As RadiantPanelStructure)
        Dim jl As FramedLayer = panelStructure.PanelAssembly().JoistLayer
        If jl IsNot Nothing Then
            reportItems.AddNew("Joist Construction:", jl.Name, "")
            reportItems.AddNew("Joist Spacing:", App.AW.MeasureDisplayTemplates.ShortLengthTemplate.ValueUnitsText(jl.Framing.Spacing), "")

            Dim bl As BuildingLayer = jl.InsideLayer.Layers.FindLayerByName("Insulation")

            If bl IsNot Nothing Then
                reportItems.AddNew("Joist Insulation Rv:", App.AW.MeasureDisplayTemplates.RValueTemplate.ValueUnitsText(bl.Rv), "")
            Else
                reportItems.AddNew("Joist Insulation Rv:", "n/a", "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the thickness and Rv rows only when the assembly has a layer named "Sub-Floor".
    ''' </summary>
    Private Sub GetPanelOtherDetails_Subfloor(ByVal reportItems As ReportItemCollection, ByVal panelStructure As RadiantPanelStructure)
        Dim bl As BuildingLayer = panelStructure.PanelAssembly.Layers.FindLayerByName("Sub-Floor")

        If bl IsNot Nothing Then
            reportItems.AddNew("Sub-Floor Thickness:", App.AW.MeasureDisplayTemplates.VeryShortLengthTemplate.ValueUnitsText(bl.Thickness), "")
            reportItems.AddNew("Sub-Floor Rv:", App.AW.MeasureDisplayTemplates.RValueTemplate.ValueUnitsText(bl.Rv), "")
        End If

    End Sub

    Private Sub RadiantPanelReport_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) _
        Handles Me.FetchData

    End Sub

    ''' <summary>
    ''' Resetting here lets a second run of the same report instance, such as a reprint, start again
    ''' at the first panel.
    ''' </summary>
    Private Sub RadiantPanelReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        radiantPanelIndex = 0
    End Sub

    Private Const MinPictureWidth As Double = 3.0
    ''' <summary>
    ''' Renders the panel assembly to an image, or returns Nothing on any exception so
    ''' SetupPanelPicture can substitute a placeholder.
    ''' </summary>
    Private Function CreatePanelPicture(ByVal panelStructure As RadiantPanelStructure) As Image
        Try
            Dim renderer As ConstructionRenderer = New ConstructionRenderer

            Dim entityList As EntityList3D = renderer.Render(panelStructure.PanelAssembly())
            ' The rendered entities are rotated by π about the Z axis, a half-turn, before being
            ' drawn.
            entityList.ApplyTransform(Entities3D.MatrixTransform.RotationZMatrix(Math.PI))

            ' The bitmap size is the picture control's size times 300; for example, a 2.5 by 1.5
            ' control gives a 750 by 450 image.
            Dim width As Integer = PanelPicture.Width * 300
            Dim height As Integer = PanelPicture.Height * 300
            Dim panelImage As Image = EyeshotBitmapRenderer3D.RenderToImage(entityList, width, height, String.Empty)

            Return panelImage
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sums the area on one floorplan covered by this panel structure, from two sources:
    ''' radiant-conditioned radiant areas whose panel matches, and quick-design panels with at least
    ''' one circuit in rooms on this floorplan. The total is then converted through the floorplan's
    ''' ConvertAreaFromWorld.
    ''' </summary>
    Private Function GetFloorplanArea(ByVal floorplan As FloorplanDrawing, ByVal panelStructure As RadiantPanelStructure) As Measure(Of UnitArea)

        Dim area As Double = 0.0
        For Each ra As IRadiantArea In floorplan.RadiantAreas
            If ra.IsRadiantConditioned Then
                If ra.RadiantPanel.RadiantPanel().PanelStructure.IsEqualTo(panelStructure) Then
                    ' Radiant-area polygon areas are added as they come.
                    area += ra.Polygon.Area
                End If
            End If
        Next

        For Each qhp As QuickHeatedPanel In floorplan.Document.AllQuickDesignPanels
            If qhp.Room.Floorplan Is floorplan Then
                If qhp.NumCircuits > 0 AndAlso qhp.RadiantPanel.PanelStructure.IsEqualTo(panelStructure) Then
                    ' Quick-panel tubing area is converted to square inches before being added to
                    ' the polygon areas above.
                    area += qhp.TubingArea.ConvertTo(UnitArea.Inches2)
                End If
            End If
        Next

        Return floorplan.ConvertAreaFromWorld(area)
    End Function

    ''' <summary>
    ''' Collects spacing texts, keeping the first-seen order and skipping duplicates. Matching is
    ''' done on the formatted text, so two spacings that format the same count once. Sources are
    ''' radiant areas using this panel on every floorplan, then the project's quick-design panels
    ''' with circuits. The texts are joined with ", "; for example, 6 in, 9 in and 6 in again give
    ''' "6 in, 9 in".
    ''' </summary>
    Private Function GetPanelSpacing(ByVal panelStructure As RadiantPanelStructure) As String
        Dim spacings As List(Of String) = New List(Of String)

        For Each fp As FloorplanDrawing In Me.Project.Floorplans
            For Each ra As IRadiantArea In fp.RadiantAreas
                If ra.RadiantPanel.RadiantPanel().PanelStructure.IsEqualTo(panelStructure) Then
                    ' In quick-design projects the area's layout settings supply the main spacing,
                    ' plus the outer-band spacing when that is enabled. Areas without layout
                    ' settings add nothing.
                    If Me.Project.RadiantQuickDesign Then
                        If ra.LayoutSettings IsNot Nothing Then
                            Dim s As String = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueUnitsText(ra.LayoutSettings.Spacing)
                            If Not spacings.Contains(s) Then
                                spacings.Add(s)
                            End If

                            If ra.LayoutSettings.IsOuterBandSpacingEnabled Then
                                s = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueUnitsText(ra.LayoutSettings.OuterBandSpacing)
                                If Not spacings.Contains(s) Then
                                    spacings.Add(s)
                                End If
                            End If

                        End If
                    Else
                        ' Otherwise every spacing used by the area's primary heating circuits is
                        ' taken. When there are no circuits, the layout settings' spacing is used
                        ' instead.
                        Dim spacingList As MeasureCollection(Of UnitLength) = ra.RadiantPanel.TubingAreas.PrimaryHeatingAreas.Circuits.SpacingList()
                        If spacingList.Count > 0 Then
                            For Each spacingMeasure As Measure(Of UnitLength) In spacingList
                                Dim s As String = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueUnitsText(spacingMeasure)
                                If Not spacings.Contains(s) Then
                                    spacings.Add(s)
                                End If
                            Next
                        Else
                            Dim s As String = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueUnitsText(ra.LayoutSettings.Spacing)
                            If Not spacings.Contains(s) Then
                                spacings.Add(s)
                            End If
                        End If
                    End If
                End If
            Next
        Next
        For Each qhp As QuickHeatedPanel In Me.Project.AllQuickDesignPanels()
            If qhp.NumCircuits > 0 AndAlso qhp.RadiantPanel.PanelStructure.IsEqualTo(panelStructure) Then
                ' A panel with multiple spacings contributes its whole multi-spacing text as one
                ' entry.
                If qhp.MultiSpacing IsNot Nothing Then
                    Dim s As String = qhp.MultiSpacing.ToStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate)
                    If Not spacings.Contains(s) Then
                        spacings.Add(s)
                    End If
                Else
                    Dim s As String = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueUnitsText(qhp.Spacing)
                    If Not spacings.Contains(s) Then
                        spacings.Add(s)
                    End If
                End If
            End If
        Next

        Dim resultString As String = String.Empty

        For Each str As String In spacings
            ' Empty texts are left out of the join, so no stray separators appear.
            If Not String.IsNullOrEmpty(str) Then
                If resultString.Length > 0 Then
                    resultString = resultString + ", " + str
                Else
                    resultString = resultString + str
                End If
            End If
        Next

        Return resultString
    End Function

    ''' <summary>
    ''' Builds the materials-list project from the current document on each Format of this header
    ''' and shows its heating-system header as the summary subreport, with cooling information
    ''' enabled when the project's radiant defaults enable cooling.
    ''' </summary>
    Private Sub GroupHeader1_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupHeader1.Format
        Dim mpp As MaterialsListProject = Materials.MaterialsProjectCreator.CreateMaterialsProject(App.AW.CurrentDocument, RadiantProvider)
        Dim radiantMaterialsListProjectMember As MLHeatingSystemHeaderReport = New MLHeatingSystemHeaderReport(mpp, Me.Project)
        If Me.Project.RadiantDesignDefaults.IsCoolingEnabled Then radiantMaterialsListProjectMember.ShowRadiantCoolingInformation = True
        SummaryReport.Report = radiantMaterialsListProjectMember
    End Sub

    ''' <summary>
    ''' With panels present, a break is forced before this header when its Y position lies within 3
    ''' of the page height; for example, page height 11 and Y 8.5 gives 8.5 &gt; 8, so a page break
    ''' is set. Any exception leaves no forced break. With no panels, the header is collapsed and
    ''' hidden.
    ''' </summary>
    Private Sub GroupHeader2_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupHeader2.Format
        If radiantPanels.Count > 0 Then
            Try
                'this does not work during print preview.
                If Me.GroupHeader2.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - 3 Then
                    Me.GroupHeader2.NewPage = DataDynamics.ActiveReports.NewPage.Before
                Else
                    Me.GroupHeader2.NewPage = DataDynamics.ActiveReports.NewPage.None
                End If
            Catch
                Me.GroupHeader2.NewPage = DataDynamics.ActiveReports.NewPage.None
            End Try
        Else
            Me.GroupHeader2.Height = 0
            Me.GroupHeader2.Visible = False
        End If
    End Sub

End Class
