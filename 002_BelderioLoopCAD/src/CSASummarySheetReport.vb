' Builds the CSA F280 summary sheet as an ActiveReports document from the open CAD document and
' its cached CSA building model. The IReport members name and categorise the report, and they
' enable it only for documents that use the CSA 2012 heat-loss method. CreateReport appends titled
' sections in page order to a ReportBuilderList, mostly as two-column blocks of ItemTableReport
' tables. It then wraps that list in a portrait builder carrying the title, disclaimer and footer
' text. The DG_ helpers each build one component table from the cached building, and the
' construction tables letter their rows Style A, B, and so on through NewStyleTable. Every member
' reads App.AW.CurrentDocument at the moment it is called.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.EnumHelper
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.LoopCAD.CSAFormReports
Imports Belderio.Reports
Imports Belderio.Units
Imports DataDynamics.ActiveReports

Partial Public Class CSASummarySheetReport
    Implements IReport

    ''' <summary>
    ''' Fixed identifier for this report; Name, Description and Category below supply the text that
    ''' goes with it.
    ''' </summary>
    Private ReadOnly Property IReport_ID As String Implements IReport.ID
        Get
            Return "CSA_ANNEXD"
        End Get
    End Property

    Private ReadOnly Property IReport_Name As String Implements IReport.Name
        Get
            Return "CSA Summary Sheet"
        End Get
    End Property

    Private ReadOnly Property IReport_Description As String Implements IReport.Description
        Get
            Return "CSA Summary Sheet - AnnexD"
        End Get
    End Property

    ''' <summary>
    ''' The report is disabled when no document is open, and also when the document's design
    ''' settings select any heat-loss method other than the CSA 2012 one.
    ''' </summary>
    Private ReadOnly Property IReport_Enabled As String Implements IReport.Enabled
        Get
            If App.AW.CurrentDocument Is Nothing Then Return False
            If App.AW.CurrentDocument.DesignSettings.HeatlossMethodID <> CSA2012Heatloss.MethodID Then Return False
            Return True
        End Get
    End Property

    Private ReadOnly Property IReport_Category As String Implements IReport.Category
        Get
            Return "CSA"
        End Get
    End Property

    ''' <summary>
    ''' Each read of this property builds a new report. Sections appear in the order they are added
    ''' to the list: header disclaimer, building location, calculation basis, design conditions,
    ''' construction tables, notes, then preparer and logo.
    ''' </summary>
    Private ReadOnly Property IReport_CreateReport As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
        Get

            ' Shared style for every section title: bold 10-point text, boxed on all sides,
            ' centred on a light grey band.
            Dim titleStyle As New ReportTextStyle
            With titleStyle
                .Size = 10
                .Style = System.Drawing.FontStyle.Bold
                .SpacingAfter = 0.02F
                .SpacingBefore = 0.02F
                .BackgroundColor = Drawing.Color.WhiteSmoke
                .Border.All = True
                .Alignment = Drawing.StringAlignment.Center
            End With

            ' Border with only left and right sides; most blocks take this same object, so stacked
            ' sections draw matching side rules.
            Dim leftRightBorder As New ReportBorderStyle
            leftRightBorder.Left = True
            leftRightBorder.Right = True

            ' Small 8-point text with no extra spacing, used for the customer disclaimer and the
            ' drawing-source line.
            Dim disclaimerTextStyle As New ReportTextStyle
            With disclaimerTextStyle
                .Size = 8
                .SpacingBefore = 0F
                .SpacingAfter = 0F
            End With


            ' Bold 10-point style; on this page it is used for the project number.
            Dim tableFields As New ReportTextStyle
            With tableFields
                .Size = 10
                .Style = System.Drawing.FontStyle.Bold
                .SpacingBefore = 0F
                .SpacingAfter = 0F
            End With

            ' Borderless 8-point style, used for the free-text notes.
            Dim tableValues As New ReportTextStyle
            With tableValues
                .Size = 8
                .SpacingBefore = 0F
                .SpacingAfter = 0F
                .Border.All = False
            End With


            ' doc and bldg are read once here, but several rows below still read
            ' App.AW.CurrentDocument and its Cached_CSABuilding directly.
            Dim doc As CADDocument = App.AW.CurrentDocument
            Dim bldg As CSABuilding = doc.Cached_CSABuilding
            Dim itemTable As New ItemTableReport

            ' Temperature display template passed to each design-condition row so temperatures
            ' show in the template's units.
            Dim tempTemplate = App.AW.MeasureInputTemplates.HeatingDesignTemperatureInputTemplate

            Dim report = New ReportBuilderList

            '      *************  Page 1  ***********

            Dim sectionTitle = New ReportSectionTitle("Heat loss and gain calculation summary sheet  -  CSA-F280-12 (R2021 Update 3)", titleStyle)
            ' Header block: column 0 is widened to 5 to hold the usage disclaimer, and column 1
            ' holds the project number.
            Dim multiColumn = New ReportMultiColumn(2)
            multiColumn.Border = leftRightBorder
            multiColumn.COLS(0).Width = 5

            ' The ?. operator gives Nothing when no customer is set, and VB's = treats Nothing as
            ' equal to String.Empty. Both a missing customer and an empty name therefore get the
            ' blank underline.
            Dim custName As String = App.AW.CurrentDocument.Quotation.Customer?.FullName
            If custName = String.Empty Then custName = "_______________________"

            multiColumn.COLS(0).Add(New ReportParagraph($"These documents issued for the use of {custName} and may not be used by any other persons without authorization. Documents for permit and/or construction are signed in red.", disclaimerTextStyle))
            multiColumn.COLS(1).Add(New ReportParagraph($"Project No. {App.AW.CurrentDocument.Header.Number}", tableFields))
            report.Add(sectionTitle)
            report.Add(multiColumn)


            '   Add Building Location Table
            report.Add(New ReportSectionTitle("Building Location", titleStyle))

            ' Building location: model, address and city/province on the left; site, lot and
            ' postal code on the right.
            multiColumn = New ReportMultiColumn(2)
            multiColumn.Border = leftRightBorder
            itemTable = New ItemTableReport
            With itemTable
                .Columns(1).Alignment = TextAlignment.Left
                .CellLeftMargin = 0
                .CellRightMargin = 0
                .AutoSizeWidth = 3
                .HorizontalPadding = 0
                .ReportItems.AddNew("Model:", doc.Header.BuildingInformation.Model)

                ' When the building information has no street address, the header's Location text
                ' is shown in its place.
                If doc.Header.BuildingInformation.Address <> String.Empty Then
                    .ReportItems.AddNew("Address:", doc.Header.BuildingInformation.Address)
                Else
                    .ReportItems.AddNew("Address:", doc.Header.Location)
                End If
                ' City and province are joined with a comma even if one is empty, giving for
                ' example ", ON" when no city is given.
                .ReportItems.AddNew("City/Province:", String.Format("{0}, {1}", doc.Header.BuildingInformation.City, doc.Header.BuildingInformation.ProvState))
            End With
            multiColumn.COLS(0).Add(itemTable)

            itemTable = New ItemTableReport
            With itemTable
                .Columns(1).Alignment = TextAlignment.Left
                .ReportItems.AddNew("Site:", doc.Header.BuildingInformation.Site)
                .ReportItems.AddNew("Lot:", doc.Header.BuildingInformation.Lot)
                .ReportItems.AddNew("Postal Code:", doc.Header.BuildingInformation.PostalCode)
            End With
            multiColumn.COLS(1).Add(itemTable)
            report.Add(multiColumn)

            '   Add Calculations Based On table
            report.Add(New ReportSectionTitle("Calculations Based On", titleStyle))

            ' Calculation-basis section: first a single full-width line naming the drawing source,
            ' then a two-column table of settings.
            Dim leftColumMulti = New ReportMultiColumn(1)
            multiColumn = New ReportMultiColumn(1)
            ' The Clone result is what receives the bottom side here; leftRightBorder itself is
            ' not changed by this line and is still assigned to later blocks.
            multiColumn.Border = leftRightBorder.Clone
            multiColumn.Border.Bottom = True
            multiColumn.COLS(0).Add(New ReportParagraph($"Dimensional information based on:{doc.Header.BuildingInformation.DrawingSource}", disclaimerTextStyle))
            report.Add(multiColumn)


            multiColumn = New ReportMultiColumn(2)
            multiColumn.Border = leftRightBorder
            itemTable = New ItemTableReport
            With itemTable
                .CellLeftMargin = 0
                .CellRightMargin = 0
                .AutoSizeWidth = 3
                .HorizontalPadding = 0
                ' Infiltration enum settings are passed through GetDescription from EnumHelper to
                ' get their display text.
                .ReportItems.AddNew("Attachment:", GetDescription(App.AW.CurrentDocument.InfiltrationSettings.AIM2.ProjectBuildingType))
                .ReportItems.AddNew("No. of stories:", GetDescription(App.AW.CurrentDocument.InfiltrationSettings.AIM2.NumStories))
                .ReportItems.AddNew("Weather Location:", App.AW.CurrentDocument.DesignSettings.DesignLocation.Name)
                .ReportItems.AddNew("Ventilated:", BooleanHelper.ToYesNo(App.AW.CurrentDocument.Cached_CSABuilding.IsVentilated))
                ' HRV reads Yes only when the HRV flow rate and the sensible effectiveness are
                ' both above zero.
                .ReportItems.AddNew("HRV:", BooleanHelper.ToYesNo(App.AW.CurrentDocument.Cached_CSABuilding.VentilationHeating.HRVFlowRate.RawValue > 0 And App.AW.CurrentDocument.Cached_CSABuilding.VentilationHeating.HRVSensibleEffectiveness > 0))
                ' Effectiveness is multiplied by 100 for display, so a value of 0.75 shows as 75.
                .ReportItems.AddNew("Recovery %:", App.AW.CurrentDocument.Cached_CSABuilding.VentilationHeating.HRVSensibleEffectiveness * 100)

                .Columns(1).Alignment = TextAlignment.Left
            End With
            multiColumn.COLS(0).Add(itemTable)


            itemTable = New ItemTableReport

            ' Front Facing shows the exposure of the wall that holds the front door, or Not
            ' Specified when the building has no front-door wall.
            If bldg.FrontDoorWall IsNot Nothing Then
                itemTable.ReportItems.AddNew("Front Facing:", bldg.FrontDoorWall.Exposure)
            Else
                itemTable.ReportItems.AddNew("Front Facing:", "Not Specified")
            End If

            itemTable.ReportItems.AddNew("Air Tightness:", GetDescription(bldg.InfiltrationSettings.BuildingAirTightness))
            itemTable.ReportItems.AddNew("Wind Exposure:", GetDescription(bldg.InfiltrationSettings.WallsShielding))
            ' The summary text comes from InternalShadingDescription, computed over the windows of
            ' cooled rooms.
            itemTable.ReportItems.AddNew("Internal Shading:", InternalShadingDescription())
            itemTable.ReportItems.AddNew("Occupants:", bldg.NumOfPersons)
            ' This row follows App.AW.UnitSettings, whereas the R-values in the construction
            ' tables follow the document's DesignUnits.
            itemTable.ReportItems.AddNew("Units:", IIf(App.AW.UnitSettings.UnitSystem = UnitSystem.Imperial, "Imperial", "Metric"))
            itemTable.Columns(1).Alignment = TextAlignment.Left

            multiColumn.COLS(1).Add(itemTable)
            report.Add(multiColumn)

            ' Design conditions: heating on the left and cooling on the right, each column with
            ' its own title rather than a full-width one.
            multiColumn = New ReportMultiColumn(2)
            multiColumn.Border = leftRightBorder
            multiColumn.COLS(0).Add(New ReportSectionTitle("Heating Design Conditions", titleStyle))


            itemTable = New ItemTableReport
            With itemTable
                .CellLeftMargin = 0
                .CellRightMargin = 0
                .AutoSizeWidth = 3
                .HorizontalPadding = 0
                .ReportItems.AddNew("Outdoor Temp:", App.AW.CurrentDocument.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp, tempTemplate)
                ' Indoor rows read a temperature range across the heated rooms (or the cooled
                ' rooms, for cooling) rather than one room's value.
                .ReportItems.AddNew("Indoor Temp:", App.AW.CurrentDocument.AllRooms.HeatedRooms.HeatingDesignTempRange, tempTemplate)
                .ReportItems.AddNew("Mean Soil Temp:", App.AW.CurrentDocument.DesignSettings.DesignLocation.MeanSoilTemp, tempTemplate)
            End With
            multiColumn.COLS(0).Add(itemTable)


            multiColumn.COLS(1).Add(New ReportSectionTitle("Cooling Design Conditions", titleStyle))

            ' The cooling title is always drawn, but its table is added only when the design
            ' includes a cooling load; otherwise the right column holds just the title.
            If doc.DesignSettings.IncludeCoolingLoad Then
                itemTable = New ItemTableReport
                itemTable.ReportItems.AddNew("Outdoor Temp:", App.AW.CurrentDocument.DesignSettings.DesignLocation.OutdoorCoolingDesignTemp, tempTemplate)
                itemTable.ReportItems.AddNew("Indoor Temp:", App.AW.CurrentDocument.AllRooms.CooledRooms.CoolingDesignTempRange, tempTemplate)
                itemTable.ReportItems.AddNew("Latitude:", App.AW.CurrentDocument.DesignSettings.DesignLocation.Latitude, String.Empty)
                multiColumn.COLS(1).Add(itemTable)
            End If

            report.Add(multiColumn)


            '     *************  Page 2  ***********

            multiColumn = New ReportMultiColumn(2)
            multiColumn.Border = leftRightBorder
            ' Construction tables are laid out two per block: above and below grade walls, slabs
            ' and ceilings, exposed floors and doors, windows and skylights. Each DG_ call builds
            ' a fresh table.
            multiColumn.COLS(0).Add((New ReportSectionTitle("Above Grade Walls", titleStyle)))
            itemTable = DG_Walls()
            multiColumn.COLS(0).Add(itemTable)

            multiColumn.COLS(1).Add(New ReportSectionTitle("Below Grade Walls", titleStyle))
            itemTable = DG_BelowGradeWallsConstructions()
            multiColumn.COLS(1).Add(itemTable)

            report.Add(multiColumn)

            multiColumn = New ReportMultiColumn(2)
            multiColumn.Border = leftRightBorder
            multiColumn.COLS(0).Add((New ReportSectionTitle("Floors On Soil", titleStyle)))
            itemTable = DG_Slabs()
            multiColumn.COLS(0).Add(itemTable)

            multiColumn.COLS(1).Add(New ReportSectionTitle("Ceilings", titleStyle))
            itemTable = DG_Ceilings()
            multiColumn.COLS(1).Add(itemTable)
            report.Add(multiColumn)

            multiColumn = New ReportMultiColumn(2)
            multiColumn.Border = leftRightBorder
            multiColumn.COLS(0).Add((New ReportSectionTitle("Exposed Floors", titleStyle)))
            itemTable = DG_ExposedFloors()
            multiColumn.COLS(0).Add(itemTable)

            multiColumn.COLS(1).Add(New ReportSectionTitle("Doors", titleStyle))
            itemTable = DG_DoorsConstructions()
            multiColumn.COLS(1).Add(itemTable)
            report.Add(multiColumn)

            multiColumn = New ReportMultiColumn(2)
            multiColumn.Border = leftRightBorder

            multiColumn.COLS(0).Add((New ReportSectionTitle("Windows", titleStyle)))
            itemTable = DG_Windows()
            multiColumn.COLS(0).Add(itemTable)

            multiColumn.COLS(1).Add(New ReportSectionTitle("Skylights", titleStyle))
            itemTable = DG_Skylights()
            multiColumn.COLS(1).Add(itemTable)

            report.Add(multiColumn)

            '         Notes
            report.Add(New ReportSectionTitle("Notes", titleStyle))
            multiColumn = New ReportMultiColumn(1)
            multiColumn.Border = leftRightBorder
            ' Header notes are placed as one paragraph in the borderless 8-point style.
            multiColumn.COLS(0).Add(New ReportParagraph(App.AW.CurrentDocument.Header.Notes, tableValues))
            report.Add(multiColumn)

            ' The last block sets bottom, left and right on its own Border object, which closes
            ' the framed column of sections.
            multiColumn = New ReportMultiColumn(2)
            multiColumn.Border.Bottom = True
            multiColumn.Border.Left = True
            multiColumn.Border.Right = True

            multiColumn.COLS(0).Add(New ReportSectionTitle("Calculations Performed By", titleStyle))
            itemTable = DG_ProvidedBy()
            multiColumn.COLS(0).Add(itemTable)

            multiColumn.COLS(1).Add(New ReportSectionTitle("Designer Logo/Certification", titleStyle))

            ' Without a configured user logo, the right column carries only its title; otherwise
            ' the image is placed at 3.5 by 1.2.
            Dim userLogo = App.AW.Settings.UserLogoImage
            If userLogo IsNot Nothing Then
                Dim reportImage = New ReportImage(App.AW.Settings.UserLogoImage, 3.5, 1.2)
                multiColumn.COLS(1).Add(reportImage)
            End If

            report.Add(multiColumn)


            ' The section list is wrapped in a portrait builder; everything set below is
            ' page-level text rather than a section.
            Dim rpt = New ReportBuilderPortrait(Nothing, report)



            With rpt
                .ReportTitle = "Summary Sheet"
                .NewPageThreshold = 0.0F
                .ReportSubTitle = "CSA F280 - Standard Form No 1."

                ' The disclaimer is composed in a fixed order, with each part followed by a blank
                ' line. The document's add-on disclaimer is assigned first, so it starts the text;
                ' the general add-on disclaimer and the commercial message are appended after it.
                If LoopCADAddOnBase.CurrentInstance(App.AW.CurrentDocument).Disclaimer <> String.Empty Then
                    .Disclaimer = LoopCADAddOnBase.CurrentInstance(App.AW.CurrentDocument).Disclaimer & vbCrLf & vbCrLf
                End If

                If LoopCADAddOnBase.Instance.ReportDisclaimer <> String.Empty Then
                    .Disclaimer &= LoopCADAddOnBase.Instance.ReportDisclaimer & vbCrLf & vbCrLf
                End If

                ' The commercial conversion message is added only for commercial-mode documents
                ' whose heat loss is not entered manually.
                If (App.AW.CurrentDocument.DesignSettings.IsCommercialMode And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss) Then
                    .Disclaimer &= Commercial.ResidentialCommercialConverter.ResidentialHeatLossReportMessage & vbCrLf & vbCrLf
                End If

                ' The resource disclaimer is appended last and gets no trailing line breaks.
                If My.Resources.BelderioDisclaimer <> String.Empty Then
                    .Disclaimer = .Disclaimer & My.Resources.BelderioDisclaimer
                End If

                ' Footer: the compliance statement, a line break, the created-using text, and then
                ' " - " plus the add-on subtitle when one is set.
                .AdditionalFooter = String.Format("Calculations meet requirements of CSA F280-12 (R2021 Update 3){0}", vbCrLf) & App.AW.MainAddOn.Info.CreatedUsingText

                If App.AW.MainAddOn.Info.SubTitle <> String.Empty Then
                    .AdditionalFooter &= " - " & App.AW.MainAddOn.Info.SubTitle
                End If
                ' Report date uses the full month name, a two-digit day and a four-digit year,
                ' with month names from the current culture.
                .ReportDateText = DateTime.Now.ToString("MMMM dd, yyyy")
                .Legend = ""

                .DisclaimerFontSize = 6

            End With

            Return rpt

        End Get
    End Property

    ''' <summary>
    ''' Each read returns a new options control instance.
    ''' </summary>
    Private ReadOnly Property IReport_OptionsControl As IReportOptionControl Implements IReport.OptionsControl
        Get
            Return New CSASummarySheetReportOptionControl
        End Get
    End Property

    ''' <summary>
    ''' Chooses the notation from the document's design unit system. SI gives an "RSI-" prefix with
    ''' two decimals, such as RSI-3.52; any other system gives an "R-" prefix with one decimal, such
    ''' as R-20.0.
    ''' </summary>
    Private Function FormatRValue(ByVal r As Units.Measure(Of Units.UnitRValue)) As String
        If App.AW.CurrentDocument.DesignUnits.UnitSystem = UnitSystem.SI Then
            Return "RSI-" & r.ToString(UnitRValue.RSI, "#0.00")
        Else
            Return "R-" & r.ToString(UnitRValue.R, "#0.0")
        End If
    End Function

    ''' <summary>
    ''' Names the shading type when every cooled-room window shares it, otherwise returns Mixed.
    ''' With four windows, three InteriorBlinds and one None, no count equals 4, so the result is
    ''' Mixed.
    ''' </summary>
    Private Function InternalShadingDescription() As String
        Dim doc As CADDocument = App.AW.CurrentDocument
        Dim bldg As HeatLoss.CSA2012.CSABuilding = doc.Cached_CSABuilding

        Dim cnt As Integer = bldg.Rooms.CooledRooms.Windows.Count
        Dim interiorBlindsCount As Integer = 0
        Dim reflectiveBlindsCount As Integer = 0
        Dim noShadingCount As Integer = 0
        Dim unitWindow As HeatLoss.CSA2012.Window
        For Each unitWindow In bldg.Rooms.CooledRooms.Windows
            ' Shading values other than these three are counted in cnt but in none of the three
            ' counters, so any such window leads to Mixed.
            Select Case unitWindow.InternalShading
                Case GlazingInteriorShading.None
                    noShadingCount += 1
                Case GlazingInteriorShading.InteriorBlinds
                    interiorBlindsCount += 1
                Case GlazingInteriorShading.ReflectiveBlinds
                    reflectiveBlindsCount += 1
            End Select
        Next unitWindow
        If interiorBlindsCount = cnt Then
            Return "Interior Blinds"
        End If
        If reflectiveBlindsCount = cnt Then
            Return "Reflective Blinds"
        End If
        If noShadingCount = cnt Then
            Return "None"
        End If
        Return "Mixed"
    End Function

    ''' <summary>
    ''' Three-column layout shared by the construction tables. The narrow column 0 (0.45) holds the
    ''' style label, and column 2 (0.5) holds the R-value or extra text. Column 1 is the
    ''' variable-width column that takes the remaining width.
    ''' </summary>
    Private Function NewStyleTable() As Reports.ItemTableReport
        Dim itemTable As New ItemTableReport
        With itemTable
            .Columns(0).Width = 0.45
            .Columns(2).Width = 0.5
            .Columns(1).Alignment = TextAlignment.Left
            .Columns(2).Alignment = TextAlignment.Left
            .VariableWidthColumn = itemTable.Columns(1)
            .HorizontalPadding = 0
        End With

        Return itemTable
    End Function

    ''' <summary>
    ''' Walls go through the shared DG_Constructions builder, fed by the GetUniqueConstructions
    ''' result of the walls collection.
    ''' </summary>
    Private Function DG_Walls() As Reports.ItemTableReport
        Dim doc As CADDocument = App.AW.CurrentDocument
        Dim bldg As HeatLoss.CSA2012.CSABuilding = doc.Cached_CSABuilding
        Dim unqiueWalls As HeatLoss.IBuildingConstructionCollection = bldg.Rooms.Walls.GetUniqueConstructions

        Return DG_Constructions(unqiueWalls)
    End Function

    Private Function DG_BelowGradeWallsConstructions() As Reports.ItemTableReport
        Dim doc As CADDocument = App.AW.CurrentDocument
        Dim bldg As HeatLoss.CSA2012.CSABuilding = doc.Cached_CSABuilding
        Dim itemTable As ItemTableReport = NewStyleTable()
        ' Basement R-values use their own template: SI allows up to three decimals ("0.0##" shows
        ' 2.1 or 2.113), while imperial uses one. This differs from FormatRValue's fixed two
        ' decimals for RSI.
        Dim Rv_template As MeasureTemplate(Of UnitRValue)
        If App.AW.CurrentDocument.DesignUnits.UnitSystem = UnitSystem.SI Then
            Rv_template = New MeasureRvSimpleTemplate(UnitRValue.RSI, "0.0##")
        Else
            Rv_template = New MeasureRvSimpleTemplate(UnitRValue.R, "0.0")
        End If
        With itemTable.ReportItems
            ' Each string in the list is one full basement description, built by the rooms
            ' collection from the R-value and short-length templates.
            Dim lst As List(Of String) = bldg.Rooms.UniqueBasementDescriptions(Rv_template, App.AW.MeasureDisplayTemplates.ShortLengthTemplate)
            Dim lstitem As String
            Dim cnt As Integer
            If lst.Count > 0 Then
                For Each lstitem In lst
                    cnt += 1
                    ' Rows are lettered by character code: cnt 1 gives Chr(65), "A", and cnt 2
                    ' gives "B".
                    Dim styleA As String = $"Style {Chr(64 + cnt)}:"
                    .AddNew(styleA, lstitem, "<SPAN>")
                Next
            Else
                ' With no basement descriptions, a single placeholder row reads Style A: None.
                .AddNew("Style A: ", "None", "<SPAN>")
            End If
        End With
        Return itemTable
    End Function

    ''' <summary>
    ''' Floors on soil follow the same pattern as the basement table, drawing on the slab
    ''' descriptions instead.
    ''' </summary>
    Private Function DG_Slabs() As Reports.ItemTableReport
        Dim doc As CADDocument = App.AW.CurrentDocument
        Dim bldg As HeatLoss.CSA2012.CSABuilding = doc.Cached_CSABuilding
        Dim itemTable As ItemTableReport = NewStyleTable()
        Dim Rv_template As MeasureTemplate(Of UnitRValue)
        If App.AW.CurrentDocument.DesignUnits.UnitSystem = UnitSystem.SI Then
            Rv_template = New MeasureRvSimpleTemplate(UnitRValue.RSI, "0.0##")
        Else
            Rv_template = New MeasureRvSimpleTemplate(UnitRValue.R, "0.0")
        End If
        With itemTable.ReportItems
            Dim lst As List(Of String) = bldg.Rooms.UniqueSlabDescriptions(Rv_template, App.AW.MeasureDisplayTemplates.ShortLengthTemplate)
            Dim lstitem As String
            Dim cnt As Integer
            If lst.Count > 0 Then
                For Each lstitem In lst
                    cnt += 1
                    Dim styleA As String = $"Style {Chr(64 + cnt)}:"
                    .AddNew(styleA, lstitem, "<SPAN>")
                Next
            Else
                ' With no slab descriptions, a single Style A: None row is added with only two
                ' arguments.
                .AddNew("Style A:", "None")
            End If
        End With
        Return itemTable
    End Function

    ''' <summary>
    ''' Windows use the shared builder, which adds the SHGC to every window construction's name.
    ''' </summary>
    Private Function DG_Windows() As Reports.ItemTableReport
        Dim doc As CADDocument = App.AW.CurrentDocument
        Dim bldg As HeatLoss.CSA2012.CSABuilding = doc.Cached_CSABuilding
        bldg.Rooms.Windows.GetUniqueConstructions()
        Return DG_Constructions(bldg.Rooms.Windows.GetUniqueConstructions)
    End Function

    ''' <summary>
    ''' Shared table builder: one lettered row per construction in enumeration order, with the name
    ''' in column 1 and the formatted R-value in column 2. An empty collection yields a single row
    ''' labelled None.
    ''' </summary>
    Private Function DG_Constructions(ByVal constructions As HeatLoss.IBuildingConstructionCollection) As Reports.ItemTableReport
        Dim itemTable As ItemTableReport = NewStyleTable()

        With itemTable.ReportItems
            If constructions.Count > 0 Then
                Dim unWindow As HeatLoss.BuildingConstruction
                Dim num As Integer
                For Each unWindow In constructions
                    num += 1
                    Dim styleA As String = $"Style {Chr(64 + num)}:"
                    If TypeOf unWindow Is HeatLoss.WindowConstruction Then
                        Dim Wc As HeatLoss.WindowConstruction = unWindow
                        ' Window constructions have their SHGC appended to the name, for example
                        ' "Name (SHGC=0.4)", using the default text form of the SHGC value.
                        .AddNew(styleA, unWindow.Name & String.Format($" (SHGC={Wc.SHGC})"), Me.FormatRValue(unWindow.Rv))
                    Else
                        .AddNew(styleA, unWindow.Name, Me.FormatRValue(unWindow.Rv))
                    End If
                Next
            Else
                .AddNew("None", String.Empty)
            End If
        End With
        Return itemTable
    End Function

    ''' <summary>
    ''' Skylights are read from the ceilings collection, so only skylights attached to ceilings
    ''' appear here.
    ''' </summary>
    Private Function DG_Skylights() As Reports.ItemTableReport
        Dim doc As CADDocument = App.AW.CurrentDocument
        Dim bldg As HeatLoss.CSA2012.CSABuilding = doc.Cached_CSABuilding
        Return DG_Constructions(bldg.Rooms.Ceilings.Skylights.GetUniqueConstructions)
    End Function

    Private Function DG_DoorsConstructions() As Reports.ItemTableReport
        Dim doc As CADDocument = App.AW.CurrentDocument
        Dim bldg As HeatLoss.CSA2012.CSABuilding = doc.Cached_CSABuilding

        Return DG_Constructions(bldg.Rooms.Doors.GetUniqueConstructions)
    End Function

    Private Function DG_Ceilings() As Reports.ItemTableReport
        Dim doc As CADDocument = App.AW.CurrentDocument
        Dim bldg As HeatLoss.CSA2012.CSABuilding = doc.Cached_CSABuilding
        ' Ceilings and exposed floors use the UniqueConstructions property, unlike the other
        ' tables, which call GetUniqueConstructions.
        Return DG_Constructions(bldg.Rooms.Ceilings.UniqueConstructions)
    End Function

    Private Function DG_ExposedFloors() As Reports.ItemTableReport
        Dim doc As CADDocument = App.AW.CurrentDocument
        Dim bldg As HeatLoss.CSA2012.CSABuilding = doc.Cached_CSABuilding
        ' Only the Exterior subset of exposed floors is listed.
        Return DG_Constructions(bldg.Rooms.ExposedFloors.Exterior.UniqueConstructions)
    End Function

    ''' <summary>
    ''' Preparer block: the name comes from the document header and every other row from the
    ''' quotation user. The second address line is added only when non-empty, and Cell only through
    ''' AddNewIfNotEmpty; all other rows are added even when blank.
    ''' </summary>
    Private Function DG_ProvidedBy() As Reports.ItemTableReport
        Dim doc As CADDocument = App.AW.CurrentDocument
        Dim itemTable As New ItemTableReport
        With itemTable
            With .ReportItems
                .AddNew("Name:", doc.Header.PreparedBy)
                .AddNew("Company:", doc.Quotation.User.Company)
                .AddNew("Address:", doc.Quotation.User.Address1)
                If doc.Quotation.User.Address2.Length > 0 Then .AddNew("Address:", doc.Quotation.User.Address2)
                ' City and province are joined with a comma, in the same way as in the building
                ' location table.
                .AddNew("City/Prov:", String.Format("{0}, {1}", doc.Quotation.User.City, doc.Quotation.User.StateProv))
                .AddNew("Postal Code:", doc.Quotation.User.PostalCode)
                .AddNew("Phone:", doc.Quotation.User.Phone)
                .AddNewIfNotEmpty("Cell:", doc.Quotation.User.Cellular)
                .AddNew("Fax:", doc.Quotation.User.Fax)
                .AddNew("Email:", doc.Quotation.User.Email)
            End With
            .CellLeftMargin = 0
            .CellRightMargin = 0
            .HorizontalPadding = 0
            .Columns(1).Alignment = TextAlignment.Left

        End With

        Return itemTable
    End Function
End Class
