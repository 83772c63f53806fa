' Converts a project's heat loss data to a newer or equivalent heat loss method and returns an
' HTML report of what changed. The shared ConverterAvailable overloads and ConverterName decide
' whether a conversion exists for the project's current method ID; they hold no state. Convert
' stores the document in the caddocument field, dispatches on the method ID to a per-method
' routine, and each routine rewrites design location, foundations or infiltration on that document
' before BuildHTML assembles the page. Convert then records the pre-conversion design settings on
' the undo stack, revalidates settings and refreshes the view, so the per-method routines must run
' only through Convert or after caddocument is set.
Imports Belderio.HeatLoss

Public Class ConvertHeatLossMethod
    ''' <summary>
    ''' Page returned by Convert when the document's method ID matches none of the handled cases.
    ''' </summary>
    Const htmlError As String = "<html><head><title>Heat Loss Method Converter</title></head><body><h3>Conversion is not available for this heat loss method.</h3></body></html>"
    ''' <summary>
    ''' Exact Source text a design location must carry for ManualJConverterAvailable to allow
    ''' conversion.
    ''' </summary>
    Public Const ManualJ_LC2014Source As String = "Manual J8 V2"
    ''' <summary>
    ''' Document under conversion, assigned at the start of Convert and read and modified by every
    ''' conversion helper; helpers called before Convert has set it have no document to work on.
    ''' </summary>
    Private caddocument As CAD.Document.CADDocument

    ''' <summary>
    ''' Template-based check that mirrors the document overload but has no target filter; snow melt
    ''' projects never convert, and unknown method IDs return False.
    ''' </summary>
    Public Shared Function ConverterAvailable(project As ProjectTemplates.ProjectTemplate) As Boolean
        If project.RadiantDefaults.IsSnowMeltProject Then
            Return False
        End If
        Select Case project.DesignSettings.HeatlossMethodID
            Case CSAHeatloss.MethodID
                Return CSAConverterAvailable()
            Case ASHRAEHeatloss.MethodID
                Return ASHRAEConverterAvailable(project.DesignSettings)
            Case ManualJHeatloss.MethodID
                Return ManualJConverterAvailable(project.DesignSettings)
            Case ManualHeatlossMethod.MethodID
                Return ManualConverterAvailable(project.DesignSettings)
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Checks if a heatLossMethod can be converted.
    ''' </summary>
    ''' <param name="project">The project to check.</param>
    ''' <returns>True if the project has a heatlossmethod that can be converted.</returns>
    ''' <remarks>
    ''' We use the Doc currently changing.  In this case, the project sent in should always be the current doc.
    ''' It's just included as part of the interface.
    ''' </remarks>
    Public Shared Function ConverterAvailable(project As CAD.Document.CADDocument) As Boolean
        ' Empty target means any conversion target is accepted.
        Return ConverterAvailable(project, String.Empty)
    End Function

    ''' <summary>
    ''' A non-empty newHLM must equal the method this project converts to, otherwise the result is
    ''' False; for example a CSA project asked about ASHRAEHeatloss.MethodID falls out of the Select
    ''' and returns False, while one asked about CSA2012Heatloss.MethodID proceeds. The manual
    ''' method ignores newHLM.
    ''' </summary>
    Public Shared Function ConverterAvailable(project As CAD.Document.CADDocument, newHLM As String) As Boolean
        If project.RadiantDesignDefaults.IsSnowMeltProject Then
            Return False
        End If
        Select Case project.DesignSettings.HeatlossMethodID
            Case CSAHeatloss.MethodID
                If String.IsNullOrEmpty(newHLM) Or newHLM = CSA2012Heatloss.MethodID Then
                    Return CSAConverterAvailable()
                End If
            Case ASHRAEHeatloss.MethodID
                If String.IsNullOrEmpty(newHLM) Or newHLM = ASHRAEHeatloss.MethodID Then
                    Return ASHRAEConverterAvailable(project.DesignSettings)
                End If
            Case ManualJHeatloss.MethodID
                If String.IsNullOrEmpty(newHLM) Or newHLM = ManualJHeatloss.MethodID Then
                    Return ManualJConverterAvailable(project.DesignSettings)
                End If
            Case ManualHeatlossMethod.MethodID
                Return ManualConverterAvailable(project.DesignSettings)
        End Select
        Return False
    End Function

    ''' <summary>
    ''' CSA projects are always convertible; the per-project checks happen inside the CSA converter
    ''' helpers.
    ''' </summary>
    Private Shared Function CSAConverterAvailable() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' With any foundation model other than the standard method, conversion depends on where the
    ''' climate data came from.
    ''' </summary>
    Private Shared Function ASHRAEConverterAvailable(designDefaults As CAD.Document.DesignDefaults) As Boolean
        If designDefaults.FoundationLossModel = CAD.Document.FoundationLossModel.StandardMethod Then
            'nothing foundation related to convert, so we can convert ashrae projects with independent code
            Return True
        Else
            Dim designLocation As DesignLocation = designDefaults.DesignLocation
            ' A customized location is judged by the location it was derived from, since its own
            ' Source may not reflect the original data set.
            If designDefaults.DesignLocation.IsCustomLocation Then
                designLocation = designLocation.BaseLocation
            End If
            ' Returns True only when the source does not start with the ASHRAE climate data source
            ' text; a matching prefix makes the project non-convertible.
            If Not designLocation.Source.StartsWith(ASHRAE.ClimateData.Source) Then
                Return True
            End If
            Return False
        End If
    End Function

    Private Shared Function ManualJConverterAvailable(designDefaults As CAD.Document.DesignDefaults) As Boolean
        ' Requires a non-null location whose Source equals ManualJ_LC2014Source exactly; any other
        ' source, including a null location, yields False.
        If designDefaults.DesignLocation IsNot Nothing AndAlso designDefaults.DesignLocation.Source = ManualJ_LC2014Source Then
            Return True
        End If
        Return False
    End Function

    Private Shared Function ManualConverterAvailable(designDefaults As CAD.Document.DesignDefaults) As Boolean
        ' Foundations in the standard method are later remapped by ConvertCSABasementsAndSlabs, so
        ' only that model qualifies.
        If designDefaults.FoundationLossModel = CAD.Document.FoundationLossModel.StandardMethod Then
            'only the standard foundation loss model can be converted
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the method ID the project will end up on, or Nothing when no conversion is
    ''' available. CSA maps to the CSA 2012 method while ASHRAE and Manual J keep their own IDs; the
    ''' manual method falls to Case Else and also returns Nothing even when ConverterAvailable is
    ''' True.
    ''' </summary>
    Public Shared Function ConverterName(project As CAD.Document.CADDocument) As String
        If Not ConverterAvailable(project) Then
            Return Nothing
        End If
        Select Case project.DesignSettings.HeatlossMethodID
            Case CSAHeatloss.MethodID
                Return CSA2012Heatloss.MethodID
            Case ASHRAEHeatloss.MethodID
                Return ASHRAEHeatloss.MethodID
            Case ManualJHeatloss.MethodID
                Return ManualJHeatloss.MethodID
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Builds the opening heading and warning paragraphs. When both IDs resolve to methods with the
    ''' same Name, as in the ASHRAE and Manual J paths which pass the same ID twice, the heading
    ''' reads as an upgrade; otherwise it reads "old to new".
    ''' </summary>
    Private Function ConversionIntro(oldHLMID As String, newHLMID As String) As String
        Dim intro As String = String.Empty

        Dim oldHLM As IHeatlossMethod = LoopCADAddOnBase.SafeGetHeatlossMethod(oldHLMID)
        Dim newHLM As IHeatlossMethod = LoopCADAddOnBase.SafeGetHeatlossMethod(newHLMID)

        If oldHLM.Name = newHLM.Name Then
            intro += "<h5 style=""margin-top:0px;padding-top:0px;"">" & newHLM.Name & " Upgrade</h5>" _
                & "<p style='font-size:1.2em;'>The " & newHLM.Name & " load calculations for this project have been upgraded. "
        Else
            intro += "<h5 style=""margin-top:0px;padding-top:0px;"">" & oldHLM.Name & " to " & newHLM.Name & "</h5>" _
                & "<p style='font-size:1.2em;'>The load calculations for this project have been updated from " & oldHLM.Name & " to " & newHLM.Name & ". "
        End If

        intro += "The conversion is not an exact process and some settings may have been changed to the closest equivalent that could be found, but not an exact match.</p>"
        intro += "<p style='font-size:1.2em;'>It is strongly recommended that you review all settings after this conversion process. Below are the settings that may need special attention and may require manual editing by you. Failure to do so could result in significant errors in the calculations for your project.</p>"

        Return intro
    End Function

    ''' <summary>
    ''' Runs the conversion for the document's current method and returns the HTML report, an empty
    ''' string for the manual method, or htmlError for unknown methods.
    ''' </summary>
    Public Function Convert(doc As CAD.Document.CADDocument) As String
        caddocument = doc
        ' Snapshot is taken before any helper changes the settings so it can be pushed onto the
        ' undo stack afterwards.
        Dim oldDefaults As CAD.Document.DesignDefaults = doc.DesignSettings.Clone

        'Check whether the current heat loss method is a legacy method
        Dim heatlossWasLegacy As Boolean = LoopCADAddOnBase.SafeGetHeatlossMethod(doc.DesignSettings.HeatlossMethodID).IsLegacy

        'Need to convert based on the method used
        Dim message As String
        ' Each branch mutates caddocument in place; only the CSA branch changes the method ID
        ' itself.
        Select Case caddocument.DesignSettings.HeatlossMethodID
            Case CSAHeatloss.MethodID
                message = ConvertCSAHeatLossAndReport()
            Case ASHRAEHeatloss.MethodID
                message = ConvertASHRAEHeatLossAndReport()
            Case ManualJHeatloss.MethodID
                message = ConvertManualJHeatLossAndReport()
            Case ManualHeatlossMethod.MethodID
                ConvertManualHeatLoss()
                message = ""
            Case Else
                Return htmlError
        End Select


        'Save changed values for undo and make them valid for the current project
        If CAD.Application.App.AW.CurrentDocument IsNot Nothing Then
            ' Non-legacy methods get an undoable transaction; legacy ones are only revalidated
            ' without an undo entry.
            If Not heatlossWasLegacy Then
                CAD.Application.App.AW.BeginTransaction("Edit Design Settings")
                ' Settings are swapped to the old snapshot so the undo stack captures the
                ' pre-conversion state, then restored to the converted values; skipping the swap
                ' would record already-converted settings and make undo a no-op.
                Dim newValues As CAD.Document.DesignDefaults = doc.DesignSettings.Clone
                'Manually push the old design settings to the undo stack
                doc.DesignSettings.RestoreState(oldDefaults.SaveState)
                CAD.Application.App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(doc.DesignSettings)
                doc.DesignSettings.RestoreState(newValues.SaveState)
                ' Validation runs under whatever method ID is current after conversion, against
                ' the application's current document rather than the doc argument.
                LoopCADAddOnBase.SafeGetHeatlossMethod(CAD.Application.App.AW.CurrentDocument.DesignSettings.HeatlossMethodID).ValidateSettings(CAD.Application.App.AW.CurrentDocument)
                CAD.Application.App.AW.CurrentDocument.CommitTransactionNoEvents()
            Else
                LoopCADAddOnBase.SafeGetHeatlossMethod(CAD.Application.App.AW.CurrentDocument.DesignSettings.HeatlossMethodID).ValidateSettings(CAD.Application.App.AW.CurrentDocument)
            End If
            CAD.Application.App.AW.UpdateDocumentDesign()
            CAD.Application.App.AW.InvokeRefreshView()
        End If

        Return message
    End Function

    ''' <summary>
    ''' Location is converted first so the old location is captured for the report, then
    ''' foundations, infiltration and windows, and only afterwards is the method ID switched and
    ''' validated so validation sees fully converted data.
    ''' </summary>
    Private Function ConvertCSAHeatLossAndReport() As String
        Dim designLocationHTML As String = String.Empty

        'Convert Design Location
        Dim designLocation As DesignLocation = caddocument.DesignSettings.DesignLocation
        designLocationHTML += Convert_CSADesignLocationAndHeader(designLocation)

        Dim conversionHTML As String = String.Empty
        'Convert Basements and Slabs
        conversionHTML += ConvertCSABasementsAndSlabs()
        'Convert Infiltration
        conversionHTML += ConvertCSAInfiltration()
        'Convert Windows
        conversionHTML += ConvertCSAWindows()

        'change the heat loss method
        caddocument.DesignSettings.HeatlossMethodID = CSA2012Heatloss.MethodID
        'validate for the new HLM
        LoopCADAddOnBase.SafeGetHeatlossMethod(caddocument.DesignSettings.HeatlossMethodID).ValidateSettings(caddocument)

        ' The old location object, not the converted one, is passed so BuildHTML orders sections
        ' by whether the original location was customized.
        Return BuildHTML("<html><head><title>CSA F280 Converter</title><style>body,table{font:11px sans-serif;}.locName{width:290px;}.CSABasementName{width:45px;}.CSABasementPic{width:100px;}.CSABasementDesc{width:350px;}table,th,td{padding:3px;border-collapse:collapse;}th,td{border:1px solid black;}.spacer{border:none;}.matchedTable{width:1051px;}.alignLeft{text-align:left;}.alignCenter{text-align:center;}</style></head><body>", ConversionIntro(CSAHeatloss.MethodID, CSA2012Heatloss.MethodID), designLocationHTML, conversionHTML, "</body></html>", designLocation)
    End Function

    ''' <summary>
    ''' Replaces legacy basement and slab objects on the construction defaults and on every
    ''' non-default room with CSA foundation settings, then returns reports built from the legacy
    ''' objects.
    ''' </summary>
    Public Function ConvertCSABasementsAndSlabs() As String
        ' Collections keyed by table name deduplicate entries: the defaults are added first, so
        ' rooms sharing a default table name are not listed twice.
        Dim basementList As New Collection
        Dim slabsList As New Collection

        'Setup lists for the default basement and slab settings
        basementList.Add(caddocument.ConstructionDefaults.CSABasement, caddocument.ConstructionDefaults.CSABasement.BasementTable.TableName)
        slabsList.Add(caddocument.ConstructionDefaults.CSASlab, caddocument.ConstructionDefaults.CSASlab.SlabTable.TableName)

        'Add basements and slabs from Room Defaults
        'Tables that are already in the list are skipped
        For Each fp As CAD.Document.FloorplanDrawing In caddocument.Floorplans
            For Each room As CAD.Document.DrawingEntities.Room In fp.Rooms
                ' Contains checks the key, so each distinct table name appears once no matter how
                ' many rooms use it.
                If Not room.IsDefaultBasement AndAlso Not basementList.Contains(room.Basement.BasementTable.TableName) Then
                    basementList.Add(room.Basement, room.Basement.BasementTable.TableName)
                End If
                If Not room.IsDefaultSlab AndAlso Not slabsList.Contains(room.Slab.SlabTable.TableName) Then
                    slabsList.Add(room.Slab, room.Slab.SlabTable.TableName)
                End If
            Next
        Next

        'Convert the default settings
        caddocument.ConstructionDefaults.CSABasementFoundation = CSA2012.CSA2012Converter.BasementSettings(caddocument.ConstructionDefaults.CSABasement)
        caddocument.ConstructionDefaults.CSABasement = Nothing
        ' Slabs go through the same BasementSettings converter entry point as basements.
        caddocument.ConstructionDefaults.CSASlabFoundation = CSA2012.CSA2012Converter.BasementSettings(caddocument.ConstructionDefaults.CSASlab)
        caddocument.ConstructionDefaults.CSASlab = Nothing

        'Convert the room defaults
        For Each fp As CAD.Document.FloorplanDrawing In caddocument.Floorplans
            For Each room As CAD.Document.DrawingEntities.Room In fp.Rooms
                ' Rooms using the defaults are skipped because the defaults were converted above.
                If Not room.IsDefaultBasement Then
                    room.CSABasementFoundation = CSA2012.CSA2012Converter.BasementSettings(room.Basement)
                    room.Basement = Nothing
                End If
                If Not room.IsDefaultSlab Then
                    room.CSASlabFoundation = CSA2012.CSA2012Converter.BasementSettings(room.Slab)
                    room.Slab = Nothing
                End If
            Next
        Next


        ' Switches the foundation model so the converted per-room and default foundation settings
        ' are the ones used.
        caddocument.DesignSettings.FoundationLossModel = CAD.Document.FoundationLossModel.MappedBasement

        Dim message As String = CSA2012.CSA2012Converter.BasementsReport(basementList)
        message &= CSA2012.CSA2012Converter.SlabsReport(slabsList)

        Return message
    End Function

    ''' <summary>
    ''' Creates AIM2 infiltration from the legacy CSA settings and clears the CSA object; the report
    ''' describes the new AIM2 values using the application's length display templates.
    ''' </summary>
    Public Function ConvertCSAInfiltration() As String
        'Copy CSA infiltration with the new settings
        caddocument.InfiltrationSettings.AIM2 = CSA2012.CSA2012Converter.InfiltrationSettings(caddocument.InfiltrationSettings.CSA)
        caddocument.InfiltrationSettings.CSA = Nothing

        'Show the HTML for the infiltration
        Dim message As String = CSA2012.CSA2012Converter.InfiltrationReport(caddocument.InfiltrationSettings.AIM2, CAD.Application.App.AW.MeasureDisplayTemplates.ShortLengthOneDecimalPlaceTemplate, CAD.Application.App.AW.MeasureDisplayTemplates.LongLengthTemplate)

        Return message
    End Function

    ''' <summary>
    ''' The designLocation argument is the pre-conversion location, kept so the report can show old
    ''' and new side by side with cooling temperatures.
    ''' </summary>
    Private Function Convert_CSADesignLocationAndHeader(designLocation As DesignLocation) As String
        'caddocument should be set to whatever document we are currently converting
        'Needs to display CSA location converts to the correct table locations
        caddocument.DesignSettings.DesignLocation = CSA2012.CSA2012Converter.LocationSettings(caddocument.DesignSettings.DesignLocation)
        Return MatchedLocationHTML(designLocation, caddocument.DesignSettings.DesignLocation, True)
    End Function

    ''' <summary>
    ''' The window converter takes no arguments and returns its own report fragment.
    ''' </summary>
    Private Function ConvertCSAWindows() As String
        Return CSA2012.CSA2012Converter.ConvertWindows()
    End Function

    ''' <summary>
    ''' Converts only the design location, plus foundations when the standard foundation loss model
    ''' is in use; the method ID is left unchanged.
    ''' </summary>
    Public Function ConvertASHRAEHeatLossAndReport() As String
        Dim designLocationHTML As String = String.Empty
        Dim basementsSlabsHTML As String = String.Empty

        'Convert Design Location
        Dim designLocation As DesignLocation = caddocument.DesignSettings.DesignLocation
        designLocationHTML += Convert_ASHRAEDesignLocationAndHeader(designLocation)


        ' Standard-method foundations are remapped and the model becomes MappedBasement as part of
        ' that call.
        If caddocument.DesignSettings.FoundationLossModel = CAD.Document.FoundationLossModel.StandardMethod Then
            basementsSlabsHTML += Convert_CSABasementsandSlabs()
        End If

        Return BuildHTML("<html><head><title>ASHRAE Converter</title><style>body,table{font:11px sans-serif;}.locName{width:290px;}.CSABasementName{width:45px;}.CSABasementPic{width:100px;}.CSABasementDesc{width:350px;}table,th,td{padding:3px;border-collapse:collapse;}th,td{border:1px solid black;}.spacer{border:none;}.matchedTable{width:1051px;}.alignLeft{text-align:left;}.alignCenter{text-align:center;}</style></head><body>", ConversionIntro(ASHRAEHeatloss.MethodID, ASHRAEHeatloss.MethodID), designLocationHTML, basementsSlabsHTML, "</body></html>", designLocation)
    End Function

    Private Function Convert_CSABasementsandSlabs() As String
        Return ConvertCSABasementsAndSlabs()

    End Function

    ''' <summary>
    ''' Uses the ASHRAE converter's match; when none is found the user picks a location from the
    ''' ASHRAE climate list.
    ''' </summary>
    Private Function Convert_ASHRAEDesignLocationAndHeader(designLocation As DesignLocation) As String
        'caddocument should be set to whatever document we are currently converting
        'determine the correct location
        '-check design location selection dialog
        Dim newLocation As DesignLocation = ASHRAE.ASHRAEConverter.LocationSettings(caddocument.DesignSettings.DesignLocation)
        If newLocation Is Nothing Then
            Dim designLocationSelection As New Belderio.Heatloss.UI.CustomDesignLocationSelectionDialog
            designLocationSelection.ShowDialog(CAD.Application.App.AW.MainForm, newLocation, ASHRAE.ClimateData.Locations, caddocument.DesignUnits.UnitSystem)
            ' A cancelled or empty selection falls back to the design location of a freshly
            ' created default document, so the document never ends up with a null location here.
            If designLocationSelection.SelectedLocation Is Nothing Then
                newLocation = CAD.Application.App.AW.MainAddOn.CreateDefaultDocument.DesignSettings.DesignLocation
            Else
                newLocation = designLocationSelection.SelectedLocation
            End If
        End If

        caddocument.DesignSettings.DesignLocation = newLocation
        ' Cooling is omitted from this table.
        Dim designLocationHTML As String = MatchedLocationHTML(designLocation, caddocument.DesignSettings.DesignLocation, False)

        Return designLocationHTML
    End Function

    ''' <summary>
    ''' Converts the location according to where it came from, then remaps foundations; no report is
    ''' produced.
    ''' </summary>
    Public Sub ConvertManualHeatLoss()
        'Determine what type of design locaiton this is
        Dim designLocation As DesignLocation = caddocument.DesignSettings.DesignLocation
        Convert_ManualDesignLocationToSource(designLocation)
        'Convert the basements and slabs
        ConvertManualBasementsAndSlabs()
    End Sub

    Private Sub ConvertManualBasementsAndSlabs()
        ' The report returned by ConvertCSABasementsAndSlabs is discarded on this path.
        ConvertCSABasementsAndSlabs()
    End Sub

    Private Sub Convert_ManualDesignLocationToSource(designLocation As DesignLocation)
        ' A null location is left untouched; sources matching none of the cases also leave the
        ' location unchanged.
        If designLocation Is Nothing Then Exit Sub
        Dim foundLocation As DesignLocation
        Select Case designLocation.Source
            Case ASHRAEHeatloss.MethodID
                ' The location's Source is compared against method IDs to pick the matching
                ' converter.
                foundLocation = ASHRAE.ClimateData.Locations.SafeFindEquivalentLocation(designLocation, "Chicago")
                caddocument.DesignSettings.DesignLocation = foundLocation
            Case CSAHeatloss.MethodID
                ' HTML returned by the CSA and Manual J helpers is discarded; only their location
                ' assignment matters here.
                Convert_CSADesignLocationAndHeader(designLocation)
            Case ManualJHeatloss.MethodID
                Convert_ManualJDesignLocationAndHeader(designLocation)
        End Select
    End Sub

    ''' <summary>
    ''' Converts only the design location and produces a report with no conversion section.
    ''' </summary>
    Public Function ConvertManualJHeatLossAndReport() As String
        Dim designLocationHTML As String = String.Empty

        'Convert Design Location
        Dim designLocation As DesignLocation = caddocument.DesignSettings.DesignLocation
        designLocationHTML += Convert_ManualJDesignLocationAndHeader(designLocation)

        Return BuildHTML("<html><head><title>Manual J Converter</title><style>body,table{font:11px sans-serif;}table,th,td{padding:3px;border-collapse:collapse;}th,td{border:1px solid black;}.spacer{border:none;}table{width:1051px;}.alignLeft{text-align:left;}.alignCenter{text-align:center;}</style></head><body>", ConversionIntro(ManualJHeatloss.MethodID, ManualJHeatloss.MethodID), designLocationHTML, "", "</body></html>", designLocation)
    End Function

    Private Function Convert_ManualJDesignLocationAndHeader(designLocation As DesignLocation) As String
        ' Previous location is passed in separately because this assignment overwrites the
        ' document's value before the table is built.
        caddocument.DesignSettings.DesignLocation = ManualJ.ManualJConverter.LocationSettings(caddocument.DesignSettings.DesignLocation)
        Return MatchedLocationHTML(designLocation, caddocument.DesignSettings.DesignLocation, True)
    End Function

    ''' <summary>
    ''' A customized old location replaces the whole table with a manual-update notice. Otherwise
    ''' each side has four columns with cooling or three without, separated by a borderless spacer
    ''' column, giving nine or seven cells per row.
    ''' </summary>
    Private Function MatchedLocationHTML(oldLocation As DesignLocation, newLocation As DesignLocation, showCooling As Boolean) As String
        If oldLocation.IsCustomLocation Then
            Return CustomLocationHTML(oldLocation)
        End If

        Dim html As String
        html = "<h3>Location</h3>" _
                & "<table class='matchedTable'><tr>"

        If showCooling Then
            html &= "<th colspan='4'>Old Location</th><th style='border:none;'></th><th colspan='4'>New Location</th></tr>" _
                & "<tr><th class='alignLeft'>Location</th><th>Heating DB Temp</th><th>Cooling DB Temp</th><th>Mean Soil Temp</th><th style='border:none;'></th><th class='alignLeft'>Location</th><th>Heating DB Temp</th><th>Cooling DB Temp</th><th>Mean Soil Temp</th></tr>"
        Else
            html &= "<th colspan='3'>Old Location</th><th style='border:none;'></th><th colspan='3'>New Location</th></tr>" _
                & "<tr><th class='alignLeft'>Location</th><th>Heating DB Temp</th><th>Mean Soil Temp</th><th style='border:none;'></th><th class='alignLeft'>Location</th><th>Heating DB Temp</th><th>Mean Soil Temp</th></tr>"
        End If
        ' The arrow cell sits in the spacer column between the two location blocks.
        html &= "<tr>" & LocationTableHTML(oldLocation, showCooling) & "<td style='border:none;'>&#9658;</td>" & LocationTableHTML(newLocation, showCooling) & "</tr>"
        html &= "</table>"
        Return html
    End Function

    Private Function CustomLocationHTML(designLocation As DesignLocation) As String
        Return "<h5>Location</h5>" _
            & "<p style='font-size:1.2em;'>" & designLocation.BaseName & " is a customized location. " _
            & "<span style='text-decoration: underline; color: red; font-weight: bold;'>This will have to be updated manually on the 'Design Conditions' step.</span></p>"
    End Function

    Private Function LocationTableHTML(ByVal designLocation As DesignLocation, ByVal showCooling As Boolean) As String
        ' The province or state is appended after a comma only when present; a location with
        ' BaseName "Springfield" and ProvState "IL" renders "Springfield, IL", while an empty
        ' ProvState leaves just "Springfield".
        Dim tableHTML As String = "<td class=""locName"">" & designLocation.BaseName
        If Not String.IsNullOrEmpty(designLocation.ProvState) Then
            tableHTML += ", " & designLocation.ProvState
        End If
        tableHTML += "</td><td class='alignCenter'>" & CAD.Application.App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(designLocation.OutdoorHeatingDesignTemp) & "</td>"

        If showCooling Then
            ' When the template produces no text for the cooling temperature, "---" keeps the
            ' column aligned.
            If String.IsNullOrEmpty(CAD.Application.App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(designLocation.OutdoorCoolingDesignTemp)) Then
                tableHTML += "<td class='alignCenter'>---</td>"
            Else
                tableHTML += "<td class='alignCenter'>" & CAD.Application.App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(designLocation.OutdoorCoolingDesignTemp) & "</td>"
            End If
        End If
        tableHTML += "<td class='alignCenter'>" & CAD.Application.App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(designLocation.MeanSoilTemp) & "</td>"
        Return tableHTML
    End Function

    ''' <summary>
    ''' Concatenates the page in a fixed order; designLocation is the pre-conversion location.
    ''' </summary>
    Private Function BuildHTML(htmlStart As String,
                               introHTML As String,
                               designLocationHTML As String,
                               conversionHTML As String,
                               htmlEnd As String,
                               designLocation As DesignLocation) As String
        Dim sb As New Text.StringBuilder
        sb.Append(htmlStart)
        sb.Append("<h3 style=""margin-bottom:0px;padding-bottom:0px;"">Conversion Results for Load Calculations</h3>")

        ' For a customized location the manual-update notice is placed before the intro so it is
        ' seen first.
        If designLocation.IsCustomLocation Then
            sb.Append(designLocationHTML)
            sb.Append(introHTML)
        Else
            sb.Append(introHTML)
            sb.Append(designLocationHTML)
        End If

        ' Conversion details always follow both the intro and location sections.
        sb.Append(conversionHTML)
        sb.Append(htmlEnd)

        Return sb.ToString
    End Function
End Class
