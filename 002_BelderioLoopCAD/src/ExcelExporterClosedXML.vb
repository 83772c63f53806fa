' Turns the current design document into an Excel workbook through ClosedXML, with one worksheet
' per report area: project summary, zones, rooms or snowmelt areas, manifolds, circuits, water
' supply, materials, errors and disclaimers. CreateWookbook builds a MaterialsListProject once,
' creates the shared workbook field, and calls the sheet builders in tab order. Small dispatch
' methods pick the snowmelt, radiant or LoopCADEditions.HeatCAD variant of a sheet. Most builders
' fill a DataTable whose columns depend on drawing-only mode and other settings, pass it to
' Worksheets.Add, then write numbered notes below the last used row. The builders share only the
' workbook and the two failure fields, and they do nothing until CreateWookbook has assigned the
' workbook.
Imports ClosedXML.Excel
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Library
Imports System.Collections.ObjectModel
Imports Belderio.Units
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.HeatLoss.CSA2012
Imports MLRadiantRoomHeatingSummary = Belderio.LoopCAD.ML_RoomSummaryView
Imports MLWaterTempSuppySummary = Belderio.LoopCAD.MLWaterTempSupplySummaryView


''' <summary>
''' Builds one Excel workbook from the current document. Each sheet method catches its own
''' exceptions and records the sheet's name, so one failing sheet does not stop the others. The
''' workbook is still saved with whatever sheets succeeded.
''' </summary>
Public Class ExcelExporterClosedXML

    ''' <summary>
    ''' Nothing until CreateWookbook runs. Every sheet method exits quietly while it is Nothing.
    ''' </summary>
    Dim workbook As XLWorkbook
    ''' <summary>
    ''' Raised by any sheet builder's catch block and never lowered again. After one failure, every
    ''' later CreateWookbook call on the same instance also shows the error box, even if all of its
    ''' own sheets succeed. CreateWookbook reads it only after the last sheet has been built, so a
    ''' failure in any builder, early or late, is reported in the same message.
    ''' </summary>
    Dim itemsFailedExport As Boolean = False
    ''' <summary>
    ''' Holds the tab name of each sheet whose builder threw, in the order the failures happened.
    ''' Several builders share a name: both room builders add "Rooms", both zone builders add
    ''' "Heating Zones" and both summary builders add "Project Summary". The list allows repeats,
    ''' and CreateWookbook joins it one name per line for the message.
    ''' </summary>
    Private listOfFailedItems As New List(Of String)


    ''' <summary>
    ''' Sheets are added in call order, and ClosedXML keeps that order for the tabs: summary first,
    ''' disclaimers last. Moving a call moves its tab. The HeatCAD edition gets only summary, zones,
    ''' rooms, errors and disclaimers. Exceptions from building the materials project or from SaveAs
    ''' are not caught here and reach the caller.
    ''' </summary>
    Public Sub CreateWookbook(ByVal filename As String)

        ' Built once and passed to every sheet. The materials update that CreateMaterialsSheet may
        ' run does not rebuild it, so the other sheets keep the data read at this point.
        Dim mlProject As MaterialsListProject = Materials.MaterialsProjectCreator.CreateMaterialsProject(App.AW.CurrentDocument, LoopCADAddOnBase.RadiantProvider)
        ' A new workbook on every call replaces any earlier one held by this instance.
        workbook = New XLWorkbook

        'Summary
        CreateSummarySheet(mlProject)

        'Zones
        If LoopCADAddOnBase.Instance().Edition <> LoopCADEditions.HeatCAD Then
            ' Non-HeatCAD editions get the zone sheet with circuit, tubing, manifold, flow and
            ' head-loss columns. HeatCAD gets the load-only variant.
            CreateZonesSheetLoop(mlProject)
        Else
            ' Both zone builders sort mlProject.Zones by name before reading it. The sort's result
            ' is not kept in a local, so whatever order it applies stays on the shared project
            ' that the room, manifold and later sheets receive. The summary sheet runs before this
            ' call and sees the zones in their original order.
            CreateZonesSheetRadiant(mlProject)
        End If

        'Rooms
        CreateRoomsSheet(mlProject)

        ' Manifolds, circuits, water supply and materials are left out for the HeatCAD edition.
        If LoopCADAddOnBase.Instance().Edition <> LoopCADEditions.HeatCAD Then
            'Manifolds
            CreateManifoldsSheet(mlProject)
            'Circuits
            CreateCircuitsSheet(mlProject)
            'Water Supply
            CreateWaterSupplySheet(mlProject)
            'Material
            CreateMaterialsSheet(mlProject)
        End If

        'Errors
        CreateErrorsSheet(mlProject)
        'Disclaimers
        CreateInfoSheet(mlProject)

        ' Read after every sheet is built. It supplies only the author and company properties set
        ' further down and plays no part in any sheet.
        Dim appSettings As ApplicationSettings = Belderio.CAD.Application.App.ApplicationWorkspace.Settings
        Dim comments As String = String.Empty
        ' With a title "T", a subtitle "S" and a commercial document, the finished text is
        ' "Created Using T S (date)", then a line break, then "Version:" followed by the full
        ' version text and " C".
        comments = "Created Using " + App.AW.MainAddOn.Info.Title
        ' The subtitle and its separating space are added only when the subtitle is not empty, so
        ' a title alone leaves no trailing space before the opening bracket of the date.
        If App.AW.MainAddOn.Info.SubTitle <> String.Empty Then
            comments = comments + " " + App.AW.MainAddOn.Info.SubTitle
        End If
        ' The date uses the current culture's short format.
        comments = comments + " (" & Today.Date.ToShortDateString & ")"
        ' vbCrLf starts a second line inside the single Comments property, so the version appears
        ' below the creation line wherever the property is displayed.
        comments = comments + vbCrLf + "Version:" + App.AW.MainAddOn.Info.FullVersionText
        ' Commercial mode is read here from the document's design settings. The summary sheet's
        ' Project Type instead comes from mlProject.IsCommercialProject, so the two are separate
        ' sources.
        If App.AW.CurrentDocument.DesignSettings.IsCommercialMode Then
            comments = comments + " C"
        Else
            comments = comments + " R"
        End If
        ' "(Trial)" is added only when the application info is invalid and the document is a
        ' HeatCAD project.
        If App.AW.Info.IsValid = False AndAlso App.AW.CurrentDocument.DocumentType = DocumentType.HeatCAD_Project AndAlso
                                Not (App.AW.CurrentDocument.DocumentType = DocumentType.LoopCAD_Project) Then
            comments = comments + " (Trial)"
        End If

        ' These are core document properties, shown in the file's information panel rather than in
        ' any cell. Title and Subject come from the document header's name and number, the same
        ' values the summary sheet writes in its Name and Number rows.
        With workbook.Properties
            .Title = App.AW.CurrentDocument.Header.Name
            .Subject = App.AW.CurrentDocument.Header.Number
            ' First and last names are joined with a space, so two empty names give a single
            ' space.
            .Author = appSettings.UserInformation.FirstName & " " & appSettings.UserInformation.LastName
            ' Company is copied as it stands from the user information. An empty company leaves
            ' the property empty.
            .Company = appSettings.UserInformation.Company
            .Comments = comments
        End With

        ' Set only by the sheet catch blocks. Nothing here clears listOfFailedItems, so the
        ' message lists every failure recorded since this instance was created.
        If itemsFailedExport Then
            ' Each name is followed by a line break, including the last one. Two failures
            ' therefore give "Rooms", a line break, "Materials" and another line break.
            Dim errorText As String = String.Empty
            For Each item As String In listOfFailedItems
                errorText += item + vbCrLf
            Next
            ' The failure list is set off from the lead sentence by a blank line, made by the two
            ' vbCrLf.
            Dim message As String = "The following sheet(s) have encountered errors during export and could not be generated properly: " & vbCrLf & vbCrLf & errorText
            ' "0 & 48" concatenates to the string "048", which converts to style 48: an OK button
            ' with an exclamation icon. The box is modal, so SaveAs runs only after the user
            ' dismisses it.
            MsgBox(message, 0 & 48, "Export Errors")
        End If

        ' The workbook is saved after the message, with whatever sheets it holds. DISCLAIMERS is
        ' added unless its own builder throws, so a normal run always has at least that sheet when
        ' SaveAs runs.
        workbook.SaveAs(filename)

    End Sub

#Region "Conversion Methods"
    ''' <summary>
    ''' Blank, null or unparseable text becomes 0 rather than an empty cell, so a missing value
    ''' reads as zero in the sheet. Parsing uses the current culture and allows thousands
    ''' separators: "1,234.5" gives 1234.5 under a US culture. Text carrying a unit, such as "12
    ''' ft", does not parse and gives 0.
    ''' </summary>
    Private Function ConvertToDouble(value As String) As Double
        ' Double.TryParse would also return False for Nothing or an empty string. The early return
        ' skips the parse for the common blank value and makes the 0 result explicit.
        If String.IsNullOrEmpty(value) Then Return 0.0
        Dim d As Double
        ' TryParse uses the current culture with the float and thousands styles. Leading and
        ' trailing spaces and a sign are accepted: " 12.5 " gives 12.5 and "-3" gives -3. Any
        ' failed parse yields 0.0 from the If.
        Return If(Double.TryParse(value, d), d, 0.0)
    End Function

    ''' <summary>
    ''' Blank, null or unparseable text gives 0. A decimal such as "2.5" is not an integer string,
    ''' so it also gives 0.
    ''' </summary>
    Private Function ConvertToInt(value As String) As Integer
        ' Blank input returns before the parse, so empty view text becomes a 0 cell.
        If String.IsNullOrEmpty(value) Then Return 0
        Dim d As Double
        ' Integer.TryParse uses the integer style. An optional sign and surrounding white space
        ' are accepted, but thousands separators are not, so "1,200" gives 0. A value outside the
        ' Integer range, such as "3000000000", also gives 0.
        Return If(Integer.TryParse(value, d), d, 0)
    End Function

#End Region

#Region "Sheet Creation Methods"
    ''' <summary>
    ''' Writes one row per room for each distinct panel type, then one row for each non-radiant
    ''' room. It runs only when the project has room areas. Drawing-only mode drops the temperature
    ''' and load columns.
    ''' </summary>
    Private Sub CreateRoomsSheetRadiant(mlProject As MaterialsListProject)
        ' An exception anywhere in the body ends the method and records "Rooms": a unit symbol
        ' lookup, a summary view, or a row that does not fit its columns. If it happens after
        ' Worksheets.Add, the Rooms tab stays in the workbook with only part of its notes.
        Try

            ' The room count gate means a project with no room areas gets no Rooms tab and records
            ' no failure.
            If workbook Is Nothing Then Exit Sub
            If mlProject.RoomAreas.Count > 0 Then
                ' The DataTable's column order becomes the sheet's column order, and each column
                ' name becomes a header cell. The header text, including the unit symbol, is
                ' therefore fixed here, and every row below must supply its values in this order.
                Dim dt As New DataTable

                dt.Columns.Add("Room Name", GetType(String))
                dt.Columns.Add("Floorplan", GetType(String))
                dt.Columns.Add("Zone", GetType(String))
                dt.Columns.Add("Heating Type", GetType(String))
                dt.Columns.Add("Panel Type", GetType(String))
                dt.Columns.Add("Floor Cover Rv", GetType(Double))
                ' Unit symbols are read from the measure templates at export time, so the headers
                ' name whatever display unit the templates hold when the export runs. Changing the
                ' unit settings between two exports changes the headers.
                dt.Columns.Add("Floor Area (" & LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.Unit.Symbol & ")", GetType(Double))
                dt.Columns.Add("Heated Area (" & LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.Unit.Symbol & ")", GetType(Double))
                dt.Columns.Add("Manifold(s)", GetType(String))
                dt.Columns.Add("Tube Size", GetType(String))
                ' Both spacing columns are typed as String and receive the view's text unparsed.
                ' Whatever text the view supplies, a single value or a list, reaches the cell as
                ' it stands, with no conversion to 0.
                dt.Columns.Add("Tube Spacing (" & LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.Unit.Symbol & ")", GetType(String))
                dt.Columns.Add("Avg. Tube Spacing (" & LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.Unit.Symbol & ")", GetType(String))
                dt.Columns.Add("Tubing in Room (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol & ")", GetType(Double))
                ' RH Circuits is an Integer column. Its superscript ¹ ties it to note (1), which
                ' is written below the table in both modes.
                dt.Columns.Add("RH Circuits¹", GetType(Integer))
                ' The five calculated columns are appended after the fourteen shared ones, so
                ' positions one to fourteen are the same in both modes and only the tail differs.
                ' This is why the drawing-only row below can simply stop after fourteen values.
                If Not mlProject.Settings.DrawingOnly Then
                    dt.Columns.Add("Required Temp (" & LoopCADAddOnBase.MeasureInputTemplates.HeadlossWaterTemperatureTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Unit RH Load", GetType(Double))
                    dt.Columns.Add("RH Load² (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Supplemental Load (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Total Load³ (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol & ")", GetType(Double))
                End If

                ' The panel type's name fills the Panel Type column of every row it produces.
                For Each panel As RadiantPanelStructure In GetPanelStructures(mlProject)

                    ' The summary is fetched once for each distinct panel name from
                    ' GetPanelStructures. Radiant rooms therefore appear grouped by panel type, in
                    ' the order the panel types were first met among the heated areas.
                    For Each detailView As MLRadiantRoomHeatingSummary In MLReportFunctions.GetMLRadiantRoomHeatingSummary(mlProject, panel.Name)
                        If mlProject.Settings.DrawingOnly = False Then
                            ' Nineteen values for nineteen columns. The drawing-only branch below
                            ' passes the first fourteen, matching the columns added before the
                            ' DrawingOnly check.
                            dt.Rows.Add(detailView.RoomNameText, detailView.FloorplanText, detailView.ZoneNumberText, detailView.HeatingTypeText, panel.Name, ConvertToDouble(detailView.FloorCoverRvText), ConvertToDouble(detailView.AreaText), ConvertToDouble(detailView.HeatedAreaText), detailView.ManifoldListText, detailView.TubeSizeText, detailView.SpacingList, detailView.AvgSpacingTextSingle, ConvertToDouble(detailView.TotalTubingInPanelText), detailView.RHCircuitsText, ConvertToDouble(detailView.ReqHeatingTempText), ConvertToDouble(detailView.UnitHeatingText), ConvertToDouble(detailView.HeatingLoadText), ConvertToDouble(detailView.SupplementalHeatingText), ConvertToDouble(detailView.TotalHeatingLoadText))
                        Else
                            ' In this branch RH circuits go through ConvertToInt, so blank or
                            ' non-integer text becomes 0 before it reaches the Integer column.
                            dt.Rows.Add(detailView.RoomNameText, detailView.FloorplanText, detailView.ZoneNumberText, detailView.HeatingTypeText, panel.Name, ConvertToDouble(detailView.FloorCoverRvText), ConvertToDouble(detailView.AreaText), ConvertToDouble(detailView.HeatedAreaText), detailView.ManifoldListText, detailView.TubeSizeText, detailView.SpacingList, detailView.AvgSpacingTextSingle, ConvertToDouble(detailView.TotalTubingInPanelText), ConvertToInt(detailView.RHCircuitsText))
                        End If
                    Next

                Next

                'For the non-radiant rooms
                For Each detailView As MLRadiantRoomHeatingSummary In MLReportFunctions.GetMLNonRadiantRoomHeatingSummary(mlProject)
                    ' Non-radiant rooms follow every radiant row and use the same column layout.
                    ' Their tubing, spacing and circuit cells hold whatever the non-radiant view
                    ' supplies.
                    If mlProject.Settings.DrawingOnly = False Then
                        ' Non-radiant rooms have no panel type, so that column is left empty.
                        dt.Rows.Add(detailView.RoomNameText, detailView.FloorplanText, detailView.ZoneNumberText, detailView.HeatingTypeText, String.Empty, ConvertToDouble(detailView.FloorCoverRvText), ConvertToDouble(detailView.AreaText), ConvertToDouble(detailView.HeatedAreaText), detailView.ManifoldListText, detailView.TubeSizeText, detailView.SpacingList, detailView.AvgSpacingTextSingle, ConvertToDouble(detailView.TotalTubingInPanelText), detailView.RHCircuitsText, ConvertToDouble(detailView.ReqHeatingTempText), ConvertToDouble(detailView.UnitHeatingText), ConvertToDouble(detailView.HeatingLoadText), ConvertToDouble(detailView.SupplementalHeatingText), ConvertToDouble(detailView.TotalHeatingLoadText))
                    Else
                        ' Fourteen values again, with Panel Type empty and RH circuits converted
                        ' through ConvertToInt.
                        dt.Rows.Add(detailView.RoomNameText, detailView.FloorplanText, detailView.ZoneNumberText, detailView.HeatingTypeText, String.Empty, ConvertToDouble(detailView.FloorCoverRvText), ConvertToDouble(detailView.AreaText), ConvertToDouble(detailView.HeatedAreaText), detailView.ManifoldListText, detailView.TubeSizeText, detailView.SpacingList, detailView.AvgSpacingTextSingle, ConvertToDouble(detailView.TotalTubingInPanelText), ConvertToInt(detailView.RHCircuitsText))
                    End If
                Next

                ' Sheet names must be unique within the workbook. Adding a second "Rooms" would
                ' throw and land in the catch. The dispatch in CreateRoomsSheet calls only one of
                ' the two room builders.
                Dim ws As IXLWorksheet = workbook.Worksheets.Add(dt, "Rooms")

                ' notea and noteb are assigned only where they are used. noteb stays unassigned in
                ' drawing-only mode, because notes (2) and (3) are not written there.
                Dim notea As String
                Dim noteb As String

                ' ClosedXML writes the table at A1 with a header row, so LastRowUsed is the last
                ' data row. For a header plus 5 rooms (rows 1–6), "Notes: " goes to A8 and note
                ' (1) to B8, because LastRowUsed is now 8. Notes (2) and (3) go to B9 and B10. The
                ' superscript numbers in the headers refer to these notes, so keep them in step
                ' when adding columns.
                ws.Cell(ws.LastRowUsed().RowNumber() + 2, 1).Value = "Notes: "
                notea = "(1) Circuits assigned to this room. Leaders from other rooms may not be counted."
                ' No +2 here. Writing "Notes: " made that row the last used one, so note (1) lands
                ' in column 2 beside the label on the same row.
                ws.Cell(ws.LastRowUsed().RowNumber(), 2).Value = notea

                ' Notes (2) and (3) belong to the load columns, which exist only outside
                ' drawing-only mode.
                If mlProject.Settings.DrawingOnly = False Then
                    ' noteb2 is scoped to this block because only the load columns carry the ³
                    ' superscript it explains.
                    Dim noteb2 As String
                    noteb = "(2) Includes panel back loss."
                    noteb2 = "(3) Total load including panel back loss. Does not account for reclaimed loss within building envelope."
                    ' Each +1 moves down one row because the previous note made its own row the
                    ' last used one. Writing the notes in a different order would change which row
                    ' each lands on, not their text.
                    ws.Cell(ws.LastRowUsed().RowNumber() + 1, 2).Value = noteb
                    ws.Cell(ws.LastRowUsed().RowNumber() + 1, 2).Value = noteb2
                End If

            End If
        Catch ex As Exception
            ' The exception object is dropped. Only the tab name is kept for the message that
            ' CreateWookbook shows before saving.
            itemsFailedExport = True
            listOfFailedItems.Add("Rooms")
        End Try
    End Sub


    ''' <summary>
    ''' Like the radiant room sheet, but without the manifold, tubing, spacing, circuit and
    ''' temperature columns. Rows hold eight values, or twelve with loads.
    ''' </summary>
    Private Sub CreateRoomsSheetLoopZones(ByVal mlProject As MaterialsListProject)
        ' Same guard structure as the radiant room sheet: a thrown exception records "Rooms", and
        ' a missing workbook exits with no record.
        Try
            If workbook Is Nothing Then Exit Sub
            ' No room areas means no Rooms tab and no failure entry.
            If mlProject.RoomAreas.Count > 0 Then
                Dim dt As New DataTable

                ' These eight columns match the first eight of the radiant room sheet, so both
                ' Rooms layouts begin with the same headers in the same order.
                dt.Columns.Add("Room Name", GetType(String))
                dt.Columns.Add("Floorplan", GetType(String))
                dt.Columns.Add("Zone", GetType(String))
                dt.Columns.Add("Heating Type", GetType(String))
                dt.Columns.Add("Panel Type", GetType(String))
                dt.Columns.Add("Floor Cover Rv", GetType(Double))
                dt.Columns.Add("Floor Area (" & LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.Unit.Symbol & ")", GetType(Double))
                dt.Columns.Add("Heated Area (" & LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.Unit.Symbol & ")", GetType(Double))
                ' Four load columns follow in load mode. This layout has no Required Temp column,
                ' so the load columns come straight after Heated Area.
                If Not mlProject.Settings.DrawingOnly Then
                    dt.Columns.Add("Unit RH Load", GetType(Double))
                    dt.Columns.Add("RH Load² (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Supplemental Load (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Total Load³ (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol & ")", GetType(Double))
                End If

                ' Panel types come from the same GetPanelStructures helper, so the row grouping
                ' matches the radiant room sheet: one block per distinct panel name, in order of
                ' first appearance.
                For Each panel As RadiantPanelStructure In GetPanelStructures(mlProject)
                    For Each detailView As MLRadiantRoomHeatingSummary In MLReportFunctions.GetMLRadiantRoomHeatingSummary(mlProject, panel.Name)
                        If mlProject.Settings.DrawingOnly = False Then
                            ' Twelve values for twelve columns: the eight shared ones, then unit
                            ' load, RH load, supplemental load and total load.
                            dt.Rows.Add(detailView.RoomNameText, detailView.FloorplanText, detailView.ZoneNumberText, detailView.HeatingTypeText, panel.Name, ConvertToDouble(detailView.FloorCoverRvText), ConvertToDouble(detailView.AreaText), ConvertToDouble(detailView.HeatedAreaText), ConvertToDouble(detailView.UnitHeatingText), ConvertToDouble(detailView.HeatingLoadText), ConvertToDouble(detailView.SupplementalHeatingText), ConvertToDouble(detailView.TotalHeatingLoadText))
                        Else
                            ' Eight values. The load columns do not exist in drawing-only mode.
                            dt.Rows.Add(detailView.RoomNameText, detailView.FloorplanText, detailView.ZoneNumberText, detailView.HeatingTypeText, panel.Name, ConvertToDouble(detailView.FloorCoverRvText), ConvertToDouble(detailView.AreaText), ConvertToDouble(detailView.HeatedAreaText))

                        End If
                    Next

                Next

                'For the non-radiant rooms
                For Each detailView As MLRadiantRoomHeatingSummary In MLReportFunctions.GetMLNonRadiantRoomHeatingSummary(mlProject)
                    ' Non-radiant rooms come after all radiant rows, with Panel Type left empty.
                    If mlProject.Settings.DrawingOnly = False Then
                        dt.Rows.Add(detailView.RoomNameText, detailView.FloorplanText, detailView.ZoneNumberText, detailView.HeatingTypeText, String.Empty, ConvertToDouble(detailView.FloorCoverRvText), ConvertToDouble(detailView.AreaText), ConvertToDouble(detailView.HeatedAreaText), ConvertToDouble(detailView.UnitHeatingText), ConvertToDouble(detailView.HeatingLoadText), ConvertToDouble(detailView.SupplementalHeatingText), ConvertToDouble(detailView.TotalHeatingLoadText))
                    Else
                        dt.Rows.Add(detailView.RoomNameText, detailView.FloorplanText, detailView.ZoneNumberText, detailView.HeatingTypeText, String.Empty, ConvertToDouble(detailView.FloorCoverRvText), ConvertToDouble(detailView.AreaText), ConvertToDouble(detailView.HeatedAreaText))

                    End If
                Next

                ' Written from A1 with a header row, as in the radiant layout, so the notes below
                ' follow the same row arithmetic.
                Dim ws As IXLWorksheet = workbook.Worksheets.Add(dt, "Rooms")

                Dim notea As String
                Dim noteb As String

                ' The notes block uses the same text and row steps as the radiant room sheet:
                ' label and note (1) two rows under the table, later notes one row apart.
                ws.Cell(ws.LastRowUsed().RowNumber() + 2, 1).Value = "Notes: "
                notea = "(1) Circuits assigned to this room. Leaders from other rooms may not be counted."
                ws.Cell(ws.LastRowUsed().RowNumber(), 2).Value = notea

                ' Notes (2) and (3) are written only when the load columns exist, matching the ²
                ' and ³ headers.
                If mlProject.Settings.DrawingOnly = False Then
                    Dim noteb2 As String
                    noteb = "(2) Includes panel back loss."
                    noteb2 = "(3) Total load including panel back loss. Does not account for reclaimed loss within building envelope."
                    ws.Cell(ws.LastRowUsed().RowNumber() + 1, 2).Value = noteb
                    ws.Cell(ws.LastRowUsed().RowNumber() + 1, 2).Value = noteb2
                End If

            End If
        Catch ex As Exception
            ' Recorded under the same name as the radiant variant, so the message cannot tell
            ' which room layout failed.
            itemsFailedExport = True
            listOfFailedItems.Add("Rooms")
        End Try
    End Sub

    ''' <summary>
    ''' One row per snowmelt area, with every measure formatted by its template and parsed back to a
    ''' number. Drawing-only mode keeps the first eleven columns.
    ''' </summary>
    Private Sub CreateSnowMeltAreasSheetRadiant(ByVal mlProject As MaterialsListProject)
        ' Any exception records "Snowmelt Areas", the tab name this method adds.
        Try
            If workbook Is Nothing Then Exit Sub
            ' Snowmelt areas, not room areas, gate this sheet. A snowmelt project with none gets
            ' no tab and no failure entry.
            If mlProject.SnowMeltAreas.Count > 0 Then
                Dim dt As New DataTable

                dt.Columns.Add("Snowmelt Name", GetType(String))
                dt.Columns.Add("Construction", GetType(String))

                ' Each Double column's header unit comes from the same template whose ValueText
                ' fills that column below, so the header and the number always refer to one unit.
                dt.Columns.Add("Slab Depth (" & LoopCADAddOnBase.MeasureInputTemplates.SlabThicknessTemplate.Unit.Symbol & ")", GetType(Double))
                dt.Columns.Add("Total Area (" & LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.Unit.Symbol & ")", GetType(Double))
                dt.Columns.Add("Heated Area (" & LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.Unit.Symbol & ")", GetType(Double))
                dt.Columns.Add("Manifold(s)", GetType(String))
                dt.Columns.Add("Tube Size", GetType(String))
                ' Average spacing is a Double here, unlike the String spacing columns of the room
                ' sheets, because it is filled from a single measure formatted and parsed back.
                dt.Columns.Add("Avg. Tube Spacing (" & LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.Unit.Symbol & ")", GetType(Double))
                dt.Columns.Add("Tubing in Panel (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol & ")", GetType(Double))
                dt.Columns.Add("Avg. Circuit Length (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol & ")", GetType(Double))
                ' TotalCircuits goes into this Integer column directly, without ConvertToInt.
                dt.Columns.Add("RH Circuits¹", GetType(Integer))
                ' Four calculated columns follow in load mode: required temperature, design load,
                ' downward loss and total load.
                If Not mlProject.Settings.DrawingOnly Then
                    dt.Columns.Add("Required Temp (" & LoopCADAddOnBase.MeasureInputTemplates.HeadlossWaterTemperatureTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Design Load (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Downward Loss (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Total Load² (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol & ")", GetType(Double))
                End If

                ' Fifteen values fill the fifteen columns when loads are included. The
                ' drawing-only row stops at TotalCircuits, the eleventh column.
                For Each radiantArea As Radiant.GenericMaterials.MLFramework.MLRadiantArea In mlProject.SnowMeltAreas

                    ' A fresh summary is built for each area. Every value in the row below is read
                    ' from it or from the area itself.
                    Dim snowMeltAreaSummary As MLSnowmeltAreaSummary = New MLSnowmeltAreaSummary(radiantArea)

                    If mlProject.Settings.DrawingOnly = False Then
                        ' Manifold names come from radiantArea.AllCircuits rather than from the
                        ' summary object. The required temperature is read from the summary's
                        ' SuppyWaterTemp property.
                        dt.Rows.Add(radiantArea.Name, snowMeltAreaSummary.Construction,
                                ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.SlabThicknessTemplate.ValueText(snowMeltAreaSummary.SlabDepth)),
                                ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.ValueText(snowMeltAreaSummary.TotalArea)),
                                ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.ValueText(snowMeltAreaSummary.HeatedArea)),
                                radiantArea.AllCircuits.Manifolds.ManifoldsString(),
                                snowMeltAreaSummary.Tubing,
                                ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(snowMeltAreaSummary.AvgTubeSpacing)),
                                ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(snowMeltAreaSummary.TotalLength)),
                                ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(snowMeltAreaSummary.AvgCircuitLength)),
                                      snowMeltAreaSummary.TotalCircuits,
                                ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.HeadlossWaterTemperatureTemplate.ValueText(snowMeltAreaSummary.SuppyWaterTemp)),
                                ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(snowMeltAreaSummary.DesignLoad)),
                                ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(snowMeltAreaSummary.DownwardLoss)),
                                ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(snowMeltAreaSummary.TotalHeatLoad)))
                    Else
                        ' Eleven values, ending at the circuit count. Nothing in this branch reads
                        ' the temperature or load measures.
                        dt.Rows.Add(radiantArea.Name, snowMeltAreaSummary.Construction,
                               ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.SlabThicknessTemplate.ValueText(snowMeltAreaSummary.SlabDepth)),
                               ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.ValueText(snowMeltAreaSummary.TotalArea)),
                               ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.ValueText(snowMeltAreaSummary.HeatedArea)),
                               radiantArea.AllCircuits.Manifolds.ManifoldsString(),
                               snowMeltAreaSummary.Tubing,
                               ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(snowMeltAreaSummary.AvgTubeSpacing)),
                               ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(snowMeltAreaSummary.TotalLength)),
                               ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(snowMeltAreaSummary.AvgCircuitLength)),
                                     snowMeltAreaSummary.TotalCircuits)
                    End If

                Next
                ' In snowmelt projects this tab takes the place of the Rooms tab. The dispatch
                ' never builds both.
                Dim ws As IXLWorksheet = workbook.Worksheets.Add(dt, "Snowmelt Areas")

                Dim notea As String
                Dim noteb As String

                ' The footnote block follows the table with the same two-row gap as the room
                ' sheets.
                ws.Cell(ws.LastRowUsed().RowNumber() + 2, 1).Value = "Notes: "
                notea = "(1) Circuits assigned to this room. Leaders from other rooms may not be counted."
                ws.Cell(ws.LastRowUsed().RowNumber(), 2).Value = notea

                If mlProject.Settings.DrawingOnly = False Then
                    ' Note (2) matches the ² on Total Load. This sheet has no ³ column, so only
                    ' two notes exist.
                    noteb = "(2) Total load including panel back loss."
                    ws.Cell(ws.LastRowUsed().RowNumber() + 1, 2).Value = noteb
                End If

            End If
        Catch ex As Exception
            itemsFailedExport = True
            listOfFailedItems.Add("Snowmelt Areas")
        End Try
    End Sub

    ''' <summary>
    ''' Snowmelt projects get the circuit layout without Zone and Actuator columns.
    ''' </summary>
    Private Sub CreateCircuitsSheet(mlProject As MaterialsListProject)
        ' CreateWookbook calls this only outside LoopCADEditions.HeatCAD, so that edition never
        ' reaches either circuit layout.
        If mlProject.IsSnowMeltProject Then
            CreateCircuitsSheetSnowMelt(mlProject)
        Else
            CreateCircuitsSheetRadiant(mlProject)
        End If
    End Sub

    ''' <summary>
    ''' One row per circuit on each manifold. The layout is 10 fixed columns plus 5 calculated ones
    ''' outside drawing-only mode.
    ''' </summary>
    Private Sub CreateCircuitsSheetRadiant(mlProject As MaterialsListProject)
        ' A failure records "Circuits", the same entry as the snowmelt layout.
        Try
            If workbook Is Nothing Then
                Exit Sub
            End If
            ' Manifolds gate the sheet. If every circuit view is a Total row, the tab still
            ' appears, holding only its header and, in load mode, the notes.
            If mlProject.ManifoldsAll.Count > 0 Then
                Dim dt As New DataTable
                dt.Columns.Add("Circuit", GetType(String))
                dt.Columns.Add("Manifold", GetType(String))
                dt.Columns.Add("Zone", GetType(String))
                dt.Columns.Add("Rooms Served", GetType(String))
                dt.Columns.Add("Total Length (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol & ")", GetType(Double))
                ' Spacing is kept as the view's label text and is not parsed.
                dt.Columns.Add("Tube Spacing (" & LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.Unit.Symbol & ")", GetType(String))
                dt.Columns.Add("Area Covered (" & LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.Unit.Symbol & ")", GetType(Double))
                dt.Columns.Add("Tubing", GetType(String))
                ' Actuator and Valve Setting hold the view's text as it stands.
                dt.Columns.Add("Actuator", GetType(String))
                dt.Columns.Add("Valve Setting", GetType(String))

                ' The five calculated columns are appended after the ten fixed ones, so the
                ' drawing-only row can stop after Valve Setting.
                If Not mlProject.Settings.DrawingOnly Then
                    dt.Columns.Add("Flow Rate (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitVolumeTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Head Loss¹ (" & LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Supply Temp (" & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.Unit.Symbol & ")", GetType(Double))
                    ' Temp Drop stays a String column because its text can carry two figures, the
                    ' design drop and an estimated actual drop, as note (2) describes.
                    dt.Columns.Add("Temp Drop² (" & LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.Unit.Symbol & ")", GetType(String))
                    dt.Columns.Add("Total Load³ (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol & ")", GetType(Double))
                End If

                ' Rows are grouped by manifold in the order of ManifoldsAll, and within a manifold
                ' in the order GetMLCircuitSummaryList returns them.
                For Each projectManifold As Radiant.GenericMaterials.MLFramework.MLManifold In mlProject.ManifoldsAll
                    For Each circuitView As MaterialsListCircuitSummaryView In MLReportFunctions.GetMLCircuitSummaryList(projectManifold)
                        ' The summary list carries a "Total" row that is not exported. A circuit
                        ' whose number text is literally "Total" is dropped as well.
                        If circuitView.CircuitNumberText <> "Total" Then
                            ' Load mode needs fifteen values, one for each column added above.
                            If mlProject.Settings.DrawingOnly = False Then
                                ' Supply Temp comes from the manifold, so every circuit on the
                                ' same manifold shows the same required temperature.
                                dt.Rows.Add(circuitView.CircuitNumberText, projectManifold.Name, circuitView.Zone, circuitView.ServedRoomsText,
                           ConvertToDouble(circuitView.TotalLengthText), circuitView.SpacingLabel, ConvertToDouble(circuitView.AreaCoveredText), circuitView.TubingText, circuitView.HasActuatorText, circuitView.ValveSetting, ConvertToDouble(circuitView.FlowrateText),
                           ConvertToDouble(circuitView.HeadLossText),
                           ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(projectManifold.Heating_RequiredTemp)),
                            circuitView.HeatingTempDropText,
                           ConvertToDouble(circuitView.HeatingTotalLoadText))
                            Else
                                ' Ten values, matching the ten fixed columns.
                                dt.Rows.Add(circuitView.CircuitNumberText, projectManifold.Name, circuitView.Zone, circuitView.ServedRoomsText,
                           ConvertToDouble(circuitView.TotalLengthText), circuitView.SpacingLabel, ConvertToDouble(circuitView.AreaCoveredText), circuitView.TubingText, circuitView.HasActuatorText, circuitView.ValveSetting)
                            End If
                        End If
                    Next
                Next

                ' Worksheets.Add writes the header in row 1 and the circuits from row 2 on.
                Dim ws As IXLWorksheet = workbook.Worksheets.Add(dt, "Circuits")

                ' Drawing-only sheets carry none of the superscripted headers, so they get no
                ' notes block at all.
                If mlProject.Settings.DrawingOnly = False Then
                    Dim notea As String
                    Dim noteb As String
                    Dim notec As String
                    notea = "(1) Head loss for circuit tubing only."
                    noteb = "(2) Design Temp Drop (Estimated Actual Drop)"
                    notec = "(3) Load includes panel back losses."

                    ' With a header and 12 circuits on rows 1 to 13, "Notes: " and note (1) go on
                    ' row 15, note (2) on row 16 and note (3) on row 17.
                    ws.Cell(ws.LastRowUsed().RowNumber() + 2, 1).Value = "Notes: "
                    ws.Cell(ws.LastRowUsed().RowNumber(), 2).Value = notea
                    ws.Cell(ws.LastRowUsed().RowNumber() + 1, 2).Value = noteb
                    ws.Cell(ws.LastRowUsed().RowNumber() + 1, 2).Value = notec
                End If

            End If
        Catch ex As Exception
            itemsFailedExport = True
            listOfFailedItems.Add("Circuits")
        End Try

    End Sub

    ''' <summary>
    ''' Thirteen columns with loads, eight without. There is no Zone or Actuator column.
    ''' </summary>
    Private Sub CreateCircuitsSheetSnowMelt(mlProject As MaterialsListProject)
        ' Same guard as the radiant circuit sheet. Failures are recorded as "Circuits".
        Try
            If workbook Is Nothing Then
                Exit Sub
            End If
            If mlProject.ManifoldsAll.Count > 0 Then
                Dim dt As New DataTable
                dt.Columns.Add("Circuit", GetType(String))
                dt.Columns.Add("Manifold", GetType(String))
                ' Areas Served is filled from the view's ServedRoomsText, the same property the
                ' radiant layout shows as Rooms Served.
                dt.Columns.Add("Areas Served", GetType(String))
                dt.Columns.Add("Total Length (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol & ")", GetType(Double))
                dt.Columns.Add("Tube Spacing (" & LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.Unit.Symbol & ")", GetType(String))
                dt.Columns.Add("Area Covered (" & LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.Unit.Symbol & ")", GetType(Double))
                dt.Columns.Add("Tubing", GetType(String))
                ' Eight fixed columns, two fewer than the radiant layout: there is no Zone and no
                ' Actuator column.
                dt.Columns.Add("Valve Setting", GetType(String))

                ' The five calculated columns and their superscripts are the same as in the
                ' radiant layout.
                If Not mlProject.Settings.DrawingOnly Then
                    dt.Columns.Add("Flow Rate (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitVolumeTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Head Loss¹ (" & LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Supply Temp (" & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Temp Drop² (" & LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.Unit.Symbol & ")", GetType(String))
                    dt.Columns.Add("Total Load³ (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol & ")", GetType(Double))
                End If

                For Each projectManifold As Radiant.GenericMaterials.MLFramework.MLManifold In mlProject.ManifoldsAll
                    For Each circuitView As MaterialsListCircuitSummaryView In MLReportFunctions.GetMLCircuitSummaryList(projectManifold)
                        ' Total rows are skipped here exactly as in the radiant layout.
                        If circuitView.CircuitNumberText <> "Total" Then
                            If mlProject.Settings.DrawingOnly = False Then
                                ' Thirteen values: the eight fixed ones, then flow, head loss, the
                                ' manifold's required temperature, the temp-drop text and the
                                ' total load.
                                dt.Rows.Add(circuitView.CircuitNumberText, projectManifold.Name, circuitView.ServedRoomsText,
                           ConvertToDouble(circuitView.TotalLengthText), circuitView.SpacingLabel, ConvertToDouble(circuitView.AreaCoveredText), circuitView.TubingText, circuitView.ValveSetting, ConvertToDouble(circuitView.FlowrateText),
                           ConvertToDouble(circuitView.HeadLossText),
                           ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(projectManifold.Heating_RequiredTemp)),
                            circuitView.HeatingTempDropText,
                           ConvertToDouble(circuitView.HeatingTotalLoadText))
                            Else
                                ' Eight values for the eight fixed columns.
                                dt.Rows.Add(circuitView.CircuitNumberText, projectManifold.Name, circuitView.ServedRoomsText,
                           ConvertToDouble(circuitView.TotalLengthText), circuitView.SpacingLabel, ConvertToDouble(circuitView.AreaCoveredText), circuitView.TubingText, circuitView.ValveSetting)
                            End If
                        End If
                    Next
                Next

                Dim ws As IXLWorksheet = workbook.Worksheets.Add(dt, "Circuits")

                If mlProject.Settings.DrawingOnly = False Then
                    Dim notea As String
                    Dim noteb As String
                    Dim notec As String
                    notea = "(1) Head loss for circuit tubing only."
                    noteb = "(2) Design Temp Drop (Estimated Actual Drop)"
                    notec = "(3) Load includes panel back losses."

                    ' Same row arithmetic as the radiant circuit notes: label and note (1) two
                    ' rows under the table, the other notes one row apart.
                    ws.Cell(ws.LastRowUsed().RowNumber() + 2, 1).Value = "Notes: "
                    ws.Cell(ws.LastRowUsed().RowNumber(), 2).Value = notea
                    ws.Cell(ws.LastRowUsed().RowNumber() + 1, 2).Value = noteb
                    ws.Cell(ws.LastRowUsed().RowNumber() + 1, 2).Value = notec
                End If

            End If
        Catch ex As Exception
            itemsFailedExport = True
            listOfFailedItems.Add("Circuits")
        End Try


    End Sub

    ''' <summary>
    ''' Snowmelt projects get the manifold layout without zone, control and actuator columns.
    ''' </summary>
    Private Sub CreateManifoldsSheet(mlProject As MaterialsListProject)
        ' Reached only outside LoopCADEditions.HeatCAD. The snowmelt flag then picks the layout.
        If mlProject.IsSnowMeltProject Then
            CreateManifoldsSheetSnowMelt(mlProject)
        Else
            CreateManifoldsSheetRadiant(mlProject)
        End If
    End Sub

    ''' <summary>
    ''' Columns depend on two settings: drawing-only mode drops the flow and head-loss columns, and
    ''' supply/return adds the S/R columns. Each row branch below matches one combination.
    ''' </summary>
    Private Sub CreateManifoldsSheetRadiant(mlProject As MaterialsListProject)
        ' A thrown exception records "Manifolds". The supply/return setting is queried several
        ' times in the body; both the column set and the row branches depend on it, so it must
        ' give the same answer each time.
        Try
            If workbook Is Nothing Then
                Exit Sub
            End If
            ' The summary list includes a Total row, which the loop below skips by name. If the
            ' list holds only that row, the tab has headers and no data rows.
            Dim mlManifoldSummaryViews As Collection(Of MLManifoldSummaryView) = MLReportFunctions.GetMLRHManifoldSummary(mlProject)
            If mlManifoldSummaryViews.Count > 0 Then
                Dim dt As New DataTable
                dt.Columns.Add("Manifold Name", GetType(String))
                ' The three count columns are Integer and are filled through ConvertToInt, so
                ' unreadable counts show 0.
                dt.Columns.Add("# of Zones", GetType(Integer))
                dt.Columns.Add("# of Circuits", GetType(Integer))
                dt.Columns.Add("Manifold Type", GetType(String))
                dt.Columns.Add("Control Type", GetType(String))
                dt.Columns.Add("# of Actuators", GetType(Integer))

                If Not mlProject.Settings.DrawingOnly Then
                    ' Flow uses the circuit flow unit. The two temperatures use the head-loss
                    ' water temperature unit.
                    dt.Columns.Add("Flow Rate (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Fluid Type", GetType(String))
                    dt.Columns.Add("Required Temp (" & LoopCADAddOnBase.MeasureInputTemplates.HeadlossWaterTemperatureTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Supplied Temp (" & LoopCADAddOnBase.MeasureInputTemplates.HeadlossWaterTemperatureTemplate.Unit.Symbol & ")", GetType(Double))
                    ' Temp Drop is a String column and takes the view's text unparsed. Its unit
                    ' symbol comes from UnitTemplates rather than MeasureInputTemplates.
                    dt.Columns.Add("Temp Drop (" & LoopCADAddOnBase.UnitTemplates.TemperatureDiffTemplate.Unit.Symbol & ")", GetType(String))
                    dt.Columns.Add("Manifold Head Loss (" & LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Circuit Head Loss (" & LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.Symbol & ")", GetType(Double))
                    ' S/R head loss sits between circuit head loss and total head loss. The
                    ' calculated block is therefore nine columns with supply/return and eight
                    ' without.
                    If LoopCADAddOnBase.Instance().IsProjectSupplyReturnEnabled(mlProject) Then
                        dt.Columns.Add("S/R Head Loss¹ (" & LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.Symbol & ")", GetType(Double))
                    End If
                    ' Total Head Loss always closes the calculated block. Its ¹ ties it to note
                    ' (1), whose wording depends on whether supply/return is enabled.
                    dt.Columns.Add("Total Head Loss¹ (" & LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.Symbol & ")", GetType(Double))
                End If

                ' The S/R length and pipe columns are appended after all calculated columns. They
                ' exist even in drawing-only mode, while S/R head loss sits among the calculated
                ' columns just before Total Head Loss.
                If LoopCADAddOnBase.Instance().IsProjectSupplyReturnEnabled(mlProject) Then
                    dt.Columns.Add("S/R Length² (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("S/R Pipe", GetType(String))
                End If

                ' With calculated and S/R columns, a row has seventeen values: six fixed, seven
                ' calculated, S/R head loss, total head loss, S/R length and S/R pipe.
                For Each mlManifold As MLManifoldSummaryView In mlManifoldSummaryViews
                    'Dont add the total in the list
                    If mlManifold.Name <> "Total" Then
                        ' The four branches must match the columns added above, value for value
                        ' and in the same order. DataTable.Rows.Add throws when given more values
                        ' than there are columns, which fails the whole sheet. With fewer values,
                        ' the trailing columns are left empty without any error.
                        If Not mlProject.Settings.DrawingOnly And LoopCADAddOnBase.Instance().IsProjectSupplyReturnEnabled(mlProject) Then
                            ' A tube name of "-" is written as Nothing, which leaves the cell
                            ' empty. IIf evaluates both arguments, which is harmless here because
                            ' both are plain property reads.
                            dt.Rows.Add(mlManifold.Name, ConvertToInt(mlManifold.NumberOfZones), ConvertToInt(mlManifold.NumberOfCircuits), mlManifold.ManifoldTypeText, mlManifold.ControlTypeText, ConvertToInt(mlManifold.NumActuatorsText),
                 ConvertToDouble(mlManifold.TotalFlowrateText), mlManifold.FluidType, ConvertToDouble(mlManifold.HeatingRequiredTempText), ConvertToDouble(mlManifold.HeatingSuppliedTempText), mlManifold.HeatingTempDropText,
                 ConvertToDouble(mlManifold.ManifoldBodyLossText), ConvertToDouble(mlManifold.CircuitHeadlossText), ConvertToDouble(mlManifold.SupplyReturnHeadlossText), ConvertToDouble(mlManifold.HeadlossTotalText), ConvertToDouble(mlManifold.SupplyReturnLengthText), IIf(mlManifold.SupplyReturnTubeTypeName = "-", Nothing, mlManifold.SupplyReturnTubeTypeName))
                        ElseIf Not mlProject.Settings.DrawingOnly And Not LoopCADAddOnBase.Instance().IsProjectSupplyReturnEnabled(mlProject) Then
                            ' Without supply/return, fourteen values: the six fixed columns, the
                            ' seven calculated ones and Total Head Loss, with no S/R head loss in
                            ' between.
                            dt.Rows.Add(mlManifold.Name, ConvertToInt(mlManifold.NumberOfZones), ConvertToInt(mlManifold.NumberOfCircuits), mlManifold.ManifoldTypeText, mlManifold.ControlTypeText, ConvertToInt(mlManifold.NumActuatorsText),
                 ConvertToDouble(mlManifold.TotalFlowrateText), mlManifold.FluidType, ConvertToDouble(mlManifold.HeatingRequiredTempText), ConvertToDouble(mlManifold.HeatingSuppliedTempText), mlManifold.HeatingTempDropText,
                 ConvertToDouble(mlManifold.ManifoldBodyLossText), ConvertToDouble(mlManifold.CircuitHeadlossText), ConvertToDouble(mlManifold.HeadlossTotalText))
                        ElseIf mlProject.Settings.DrawingOnly And LoopCADAddOnBase.Instance().IsProjectSupplyReturnEnabled(mlProject) Then
                            ' Drawing-only with supply/return gives eight values: the six fixed
                            ' columns followed directly by S/R length and pipe, because the
                            ' calculated block was never added.
                            dt.Rows.Add(mlManifold.Name, ConvertToInt(mlManifold.NumberOfZones), ConvertToInt(mlManifold.NumberOfCircuits), mlManifold.ManifoldTypeText, mlManifold.ControlTypeText, ConvertToInt(mlManifold.NumActuatorsText),
                         ConvertToDouble(mlManifold.SupplyReturnLengthText), IIf(mlManifold.SupplyReturnTubeTypeName = "-", Nothing, mlManifold.SupplyReturnTubeTypeName))
                        Else
                            ' Drawing-only without supply/return gives only the six fixed columns.
                            dt.Rows.Add(mlManifold.Name, ConvertToInt(mlManifold.NumberOfZones), ConvertToInt(mlManifold.NumberOfCircuits), mlManifold.ManifoldTypeText, mlManifold.ControlTypeText, ConvertToInt(mlManifold.NumActuatorsText))
                        End If
                    End If
                Next
                ' The table is written from A1, so the notes below start two rows under the last
                ' manifold.
                Dim ws As IXLWorksheet = workbook.Worksheets.Add(dt, "Manifolds")

                ' Notes (1) and (2) match the superscripts in the head-loss and S/R length
                ' headers. Drawing-only sheets get no notes because those headers are absent.
                If Not mlProject.Settings.DrawingOnly And LoopCADAddOnBase.Instance().IsProjectSupplyReturnEnabled(mlProject) Then
                    Dim notea As String
                    Dim noteb As String

                    notea = "(1) Total Head loss includes manifold, circuits and supply/return piping if specified."
                    noteb = "(2) S/R Length = one way"

                    ' "Notes: " and note (1) share a row, and note (2) goes one row lower.
                    ws.Cell(ws.LastRowUsed().RowNumber() + 2, 1).Value = "Notes: "
                    ws.Cell(ws.LastRowUsed().RowNumber(), 2).Value = notea
                    ws.Cell(ws.LastRowUsed().RowNumber() + 1, 2).Value = noteb
                ElseIf Not mlProject.Settings.DrawingOnly Then
                    Dim notea As String
                    ' Without supply/return, the total covers only manifold and circuit head loss,
                    ' and there is no S/R length column to need a note (2).
                    notea = "(1) Total Head loss includes manifold and circuit head loss"

                    ws.Cell(ws.LastRowUsed().RowNumber() + 2, 1).Value = "Notes: "
                    ws.Cell(ws.LastRowUsed().RowNumber(), 2).Value = notea
                End If
            End If
        Catch ex As Exception
            itemsFailedExport = True
            listOfFailedItems.Add("Manifolds")
        End Try
    End Sub

    ''' <summary>
    ''' Same rules as the radiant manifold sheet, with three leading columns instead of six.
    ''' </summary>
    Private Sub CreateManifoldsSheetSnowMelt(mlProject As MaterialsListProject)
        ' Records "Manifolds" on failure, like the radiant layout.
        Try
            If workbook Is Nothing Then
                Exit Sub
            End If
            Dim mlManifoldSummaryViews As Collection(Of MLManifoldSummaryView) = MLReportFunctions.GetMLRHManifoldSummary(mlProject)
            If mlManifoldSummaryViews.Count > 0 Then
                Dim dt As New DataTable
                ' Three fixed columns: there is no zone count, control type or actuator count.
                dt.Columns.Add("Manifold Name", GetType(String))
                dt.Columns.Add("# of Circuits", GetType(Integer))
                dt.Columns.Add("Manifold Type", GetType(String))

                ' The calculated block holds the same eight or nine columns as the radiant layout,
                ' with the same superscripts.
                If Not mlProject.Settings.DrawingOnly Then
                    dt.Columns.Add("Flow Rate (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Fluid Type", GetType(String))
                    dt.Columns.Add("Required Temp (" & LoopCADAddOnBase.MeasureInputTemplates.HeadlossWaterTemperatureTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Supplied Temp (" & LoopCADAddOnBase.MeasureInputTemplates.HeadlossWaterTemperatureTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Temp Drop (" & LoopCADAddOnBase.UnitTemplates.TemperatureDiffTemplate.Unit.Symbol & ")", GetType(String))
                    dt.Columns.Add("Manifold Head Loss (" & LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("Circuit Head Loss (" & LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.Symbol & ")", GetType(Double))
                    If LoopCADAddOnBase.Instance().IsProjectSupplyReturnEnabled(mlProject) Then
                        dt.Columns.Add("S/R Head Loss¹ (" & LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.Symbol & ")", GetType(Double))
                    End If
                    dt.Columns.Add("Total Head Loss¹ (" & LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.Symbol & ")", GetType(Double))

                End If

                ' S/R length and pipe again go after every other column, in both modes.
                If LoopCADAddOnBase.Instance().IsProjectSupplyReturnEnabled(mlProject) Then
                    dt.Columns.Add("S/R Length² (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol & ")", GetType(Double))
                    dt.Columns.Add("S/R Pipe", GetType(String))
                End If

                For Each mlManifold As MLManifoldSummaryView In mlManifoldSummaryViews
                    'Dont add the total in the list
                    If mlManifold.Name <> "Total" Then
                        ' Fourteen values with loads and supply/return: three fixed, seven
                        ' calculated, S/R head loss, total, S/R length and pipe.
                        If Not mlProject.Settings.DrawingOnly And LoopCADAddOnBase.Instance().IsProjectSupplyReturnEnabled(mlProject) Then
                            dt.Rows.Add(mlManifold.Name, ConvertToInt(mlManifold.NumberOfCircuits), mlManifold.ManifoldTypeText,
                 ConvertToDouble(mlManifold.TotalFlowrateText), mlManifold.FluidType, ConvertToDouble(mlManifold.HeatingRequiredTempText), ConvertToDouble(mlManifold.HeatingSuppliedTempText), mlManifold.HeatingTempDropText,
                                  ConvertToDouble(mlManifold.ManifoldBodyLossText), ConvertToDouble(mlManifold.CircuitHeadlossText), ConvertToDouble(mlManifold.SupplyReturnHeadlossText), ConvertToDouble(mlManifold.HeadlossTotalText), ConvertToDouble(mlManifold.SupplyReturnLengthText), IIf(mlManifold.SupplyReturnTubeTypeName = "-", Nothing, mlManifold.SupplyReturnTubeTypeName))
                        ElseIf Not mlProject.Settings.DrawingOnly And Not LoopCADAddOnBase.Instance().IsProjectSupplyReturnEnabled(mlProject) Then
                            ' Eleven values: three fixed, seven calculated and the total.
                            dt.Rows.Add(mlManifold.Name, ConvertToInt(mlManifold.NumberOfCircuits), mlManifold.ManifoldTypeText,
                 ConvertToDouble(mlManifold.TotalFlowrateText), mlManifold.FluidType, ConvertToDouble(mlManifold.HeatingRequiredTempText), ConvertToDouble(mlManifold.HeatingSuppliedTempText), mlManifold.HeatingTempDropText,
                 ConvertToDouble(mlManifold.ManifoldBodyLossText), ConvertToDouble(mlManifold.CircuitHeadlossText), ConvertToDouble(mlManifold.HeadlossTotalText))
                        ElseIf mlProject.Settings.DrawingOnly And LoopCADAddOnBase.Instance().IsProjectSupplyReturnEnabled(mlProject) Then
                            ' Five values: the three fixed columns, then S/R length and pipe.
                            dt.Rows.Add(mlManifold.Name, ConvertToInt(mlManifold.NumberOfCircuits), mlManifold.ManifoldTypeText,
                         ConvertToDouble(mlManifold.SupplyReturnLengthText), IIf(mlManifold.SupplyReturnTubeTypeName = "-", Nothing, mlManifold.SupplyReturnTubeTypeName))
                        Else
                            ' Three values, the fixed columns only.
                            dt.Rows.Add(mlManifold.Name, ConvertToInt(mlManifold.NumberOfCircuits), mlManifold.ManifoldTypeText)
                        End If
                    End If
                Next
                Dim ws As IXLWorksheet = workbook.Worksheets.Add(dt, "Manifolds")

                ' The notes follow the same rules and text as the radiant manifold sheet.
                If Not mlProject.Settings.DrawingOnly And LoopCADAddOnBase.Instance().IsProjectSupplyReturnEnabled(mlProject) Then
                    Dim notea As String
                    Dim noteb As String

                    notea = "(1) Total Head loss includes manifold, circuits and supply/return piping if specified."
                    noteb = "(2) S/R Length = one way"

                    ws.Cell(ws.LastRowUsed().RowNumber() + 2, 1).Value = "Notes: "
                    ws.Cell(ws.LastRowUsed().RowNumber(), 2).Value = notea
                    ws.Cell(ws.LastRowUsed().RowNumber() + 1, 2).Value = noteb
                ElseIf Not mlProject.Settings.DrawingOnly Then
                    Dim notea As String
                    notea = "(1) Total Head loss includes manifold and circuit head loss"

                    ws.Cell(ws.LastRowUsed().RowNumber() + 2, 1).Value = "Notes: "
                    ws.Cell(ws.LastRowUsed().RowNumber(), 2).Value = notea
                End If


            End If
        Catch ex As Exception
            itemsFailedExport = True
            listOfFailedItems.Add("Manifolds")
        End Try
    End Sub

    ''' <summary>
    ''' Exits without a sheet when nothing is selected in the quotation. It may prompt the user and
    ''' refresh the materials list before reading it.
    ''' </summary>
    Private Sub CreateMaterialsSheet(mlProject As Radiant.GenericMaterials.MLFramework.MaterialsListProject)
        ' A failure records "Materials".
        Try
            If workbook Is Nothing Then Exit Sub
            ' An empty or missing selection exits before any prompt and records no failure, so the
            ' Materials tab is simply absent.
            If App.AW.CurrentDocument.Quotation.SelectedProducts Is Nothing OrElse App.AW.CurrentDocument.Quotation.SelectedProducts.Count = 0 Then Exit Sub
            Dim prompt As String

            ' The prompt appears only when a main form exists, so an export without a window never
            ' blocks on a modal box. Answering No exports the quotation as it stands.
            If App.AW.CurrentDocument.Quotation.IsDirty And Not App.AW.MainForm Is Nothing Then
                prompt = "The current materials list has not been updated to reflect the latest design changes. It is recommended that you update the materials before continuing the export." & vbCrLf & vbCrLf & "Do you want to update the materials now?  (Click 'No' to export as is.)"
                ' Only a Yes answer updates. A No answer falls through and exports the current
                ' selection.
                If MsgBox(prompt, vbYesNo, "Export Project") = vbYes Then
                    App.AW.UpdateMaterialsList()
                End If
            End If
            ' Checked again because UpdateMaterialsList may have replaced or emptied the selected
            ' products.
            If Not App.AW.CurrentDocument.Quotation.SelectedProducts Is Nothing AndAlso App.AW.CurrentDocument.Quotation.SelectedProducts.Count > 0 Then
                Dim dt As New DataTable
                ' Eight columns. Unit Price and Price hold the quote's formatted text, while
                ' Quantity and Multiplier are typed numbers.
                dt.Columns.Add("Part Number", GetType(String))
                dt.Columns.Add("Product Group", GetType(String))
                dt.Columns.Add("Description", GetType(String))
                dt.Columns.Add("Quantity", GetType(Integer))
                dt.Columns.Add("Package Descriptor", GetType(String))
                dt.Columns.Add("Unit Price", GetType(String))
                dt.Columns.Add("Multiplier", GetType(Double))
                dt.Columns.Add("Price", GetType(String))

                ' Stays empty unless a "Quote Warning" item is met. It decides whether the warning
                ' block is written below the table.
                Dim warningMsg As String = String.Empty

                ' The items are read after any update above, so the rows reflect the refreshed
                ' quotation when the user answered Yes.
                Dim items As Belderio.Quotation.QuoteItemCollection = App.AW.CurrentDocument.Quotation.SelectedProducts
                ' The rows follow the order in which the collection view enumerates the items.
                Dim view As New Belderio.Quotation.QuoteItemCollectionView(items)

                For Each item As Belderio.Quotation.QuoteItem In view
                    ' The "Quote Warning" entry is kept out of the table and written below it. If
                    ' there are several, only the last description is kept.
                    If item.PartNumber = "Quote Warning" Then
                        warningMsg = item.Description
                    Else
                        ' Each remaining quote item gives one row of eight values in column order.
                        dt.Rows.Add(item.PartNumber, item.ProductGroupName, item.Description, item.Quantity, item.PackageDescriptor, item.BasePriceText, item.Multiplier, item.PriceTotalText)
                    End If
                Next

                ' Written from A1, so columns 1 to 8 hold the eight fields in the order added
                ' above.
                Dim ws As IXLWorksheet = workbook.Worksheets.Add(dt, "Materials")

                ' Columns 6 and 8 are Unit Price and Price by position in the table above.
                ' Reordering those columns moves this formatting onto other data.
                ws.Column(6).Style.NumberFormat.Format = "$ #,##0.00"
                ws.Column(8).Style.NumberFormat.Format = "$ #,##0.00"
                ' Auto-fit measures the content present at call time, so it has to stay after the
                ' table is written.
                ws.Column(6).AdjustToContents()
                ws.Column(8).AdjustToContents()

                ' The warning goes two rows below the last product, with the label in column 1 and
                ' the text in column 2 on the same row.
                If Not String.IsNullOrEmpty(warningMsg) Then
                    ws.Cell(ws.LastRowUsed().RowNumber() + 2, 1).Value = "Warning(s): "
                    ws.Cell(ws.LastRowUsed().RowNumber(), 2).Value = warningMsg
                End If

            End If
        Catch ex As Exception
            itemsFailedExport = True
            listOfFailedItems.Add("Materials")
        End Try
    End Sub


#End Region

#Region "Info"
    ''' <summary>
    ''' Writes a label/value/unit list. The fixed header rows come first, then the areas and counts,
    ''' then the load rows and method details outside drawing-only mode, and last a pointer to the
    ''' disclaimers.
    ''' </summary>
    Private Sub CreateRadiantInfoSheet(ByVal mlProject As MaterialsListProject)
        ' A failure records "Project Summary". The tab is added before any row is written, so a
        ' failure can leave it with only its first rows.
        Try
            If workbook Is Nothing Then Exit Sub

            Dim projectType As String = String.Empty
            ' The project type comes from mlProject here, while the workbook comments and the
            ' disclaimers read commercial mode from the document's design settings.
            If mlProject.IsCommercialProject Then
                projectType = "Commercial"
            Else
                projectType = "Residential"
            End If

            ' The heat-loss summary is read once and supplies infiltration and every summary-based
            ' load row below. The values do not depend on drawing-only mode, but the rows that
            ' show them do.
            Dim lossSummary As HeatlossSummary = App.AW.CurrentDocument.GetHeatlossSummary

            ' Loads not filled by the method branch below stay at zero, and the > zero tests later
            ' keep their rows off the sheet.
            Dim totalLoad As Measure(Of Belderio.Units.UnitPower) = UnitPower.Zero
            Dim heatLossIntoRoom As Measure(Of Belderio.Units.UnitPower) = UnitPower.Zero
            ' Infiltration is the only load taken from the summary before the method branch, so
            ' both branches subtract the same value.
            Dim infiltrationLoad As Measure(Of Belderio.Units.UnitPower) = lossSummary.InfiltrationLoss
            Dim humidificationLoad As Measure(Of Belderio.Units.UnitPower) = UnitPower.Zero
            Dim ductLoad As Measure(Of Belderio.Units.UnitPower) = UnitPower.Zero
            Dim centralVentilationLoad As Measure(Of Belderio.Units.UnitPower) = UnitPower.Zero

            ' Added before any row is written, and named like the snowmelt summary;
            ' CreateSummarySheet calls only one of the two.
            Dim xlsheet As IXLWorksheet = workbook.Worksheets.Add("Project Summary")

            ' csvitemcount is the next free row. valueitemCount stays 1, so labels go in column 1,
            ' values in column 2 and unit symbols in column 3. Every optional row shifts all rows
            ' below it.
            Dim csvitemcount As Integer = 1
            Dim valueitemCount As Integer = 1

            ' Rows 1 to 4 are fixed: the bold title, then name, number and project type.
            xlsheet.Cell(1, 1).Value = "PROJECT SUMMARY"
            xlsheet.Cell(1, 1).Style.Font.Bold = True
            csvitemcount = 2
            xlsheet.Cell(2, 1).Value = "Name"
            xlsheet.Cell(2, 2).Value = App.AW.CurrentDocument.Header.Name
            csvitemcount = 3
            xlsheet.Cell(3, 1).Value = "Number"
            xlsheet.Cell(3, 2).Value = App.AW.CurrentDocument.Header.Number
            csvitemcount = 4
            xlsheet.Cell(4, 1).Value = "Project Type"
            xlsheet.Cell(4, 2).Value = projectType
            csvitemcount = 5

            ' The OEM row is written only when an OEM id exists, which moves every later row down
            ' by one.
            If App.AW.MainAddOn.Info.OEMID <> String.Empty Then
                ' Column 3 stays empty on this row and on the header rows, since they carry no
                ' unit.
                xlsheet.Cell(csvitemcount, valueitemCount).Value = "OEM"
                xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MainAddOn.Info.OEMID
                csvitemcount += 1
            End If

            ' One row per floor plan, in collection order, each with its own heated gross area.
            ' With no OEM and two floor plans, they land on rows 5 and 6 and Total Area on row 7.
            For Each flrplan As MLFloorPlan In mlProject.Floorplans
                xlsheet.Cell(csvitemcount, valueitemCount).Value = flrplan.Name
                ' The measure is formatted in the display unit by its template, then parsed back
                ' to a number. The cell therefore holds a number in the unit named in column 3,
                ' and is 0 if the text does not parse.
                xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.ValueText(flrplan.RadiantAreas.HeatedRooms.TotalGrossArea))
                xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.Unit.UnitSymbol
                csvitemcount += 1
            Next

            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Total Area"
            ' Total Area comes from mlProject.RoomAreas rather than from a sum of the rows above,
            ' though both read HeatedRooms.TotalGrossArea.
            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.ValueText(mlProject.RoomAreas.HeatedRooms.TotalGrossArea))
            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.Unit.UnitSymbol
            csvitemcount += 1

            xlsheet.Cell(csvitemcount, valueitemCount).Value = "# of Zones"
            ' The zone count is written as an integer cell directly, with no text conversion.
            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = mlProject.Zones.Count
            csvitemcount += 1

            ' Manifold and circuit counts are left out for the HeatCAD edition, which also gets no
            ' manifold or circuit sheets.
            If LoopCADAddOnBase.Instance().Edition <> LoopCADEditions.HeatCAD Then
                ' With these counts, a non-HeatCAD export without OEM and with one floor plan
                ' reaches row 10 before the load section.
                xlsheet.Cell(csvitemcount, valueitemCount).Value = "# of Manifolds"
                xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = mlProject.ManifoldsAll.Count
                csvitemcount += 1
                xlsheet.Cell(csvitemcount, valueitemCount).Value = "# of Circuits"
                xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = mlProject.CircuitsAll.Count
                csvitemcount += 1
            End If

            ' In drawing-only mode the sheet goes straight from the counts to the disclaimer
            ' pointer.
            If mlProject.Settings.DrawingOnly = False Then

                ' Manual J documents get the extra duct, ventilation, humidity and piping terms.
                ' Every other method uses the summary totals as they are.
                If App.AW.CurrentDocument.DesignSettings.HeatlossMethodID = Belderio.HeatLoss.ManualJ.ManualJ.MethodID Then
                    Dim building As JBuilding = App.AW.CurrentDocument.JBuilding

                    ' Only the sensible winter duct load is used. No latent duct load enters the
                    ' sheet's loads.
                    ductLoad = building.ZoneLoad.Winter.DuctLoad_Sensible
                    ' Only the part of the building's sensible ventilation load not carried by
                    ' non-duct heated rooms. Example: 1500 − 500 = 1000.
                    centralVentilationLoad = building.ZoneLoad.Winter.Ventilation_Sensible - building.AllRooms.NonDuctHeatedRooms.ZoneLoad.Winter.Ventilation_Sensible
                    ' Humidity and piping are added into one value and shown on a single row.
                    humidificationLoad = building.ZoneLoad.Winter.Humidity + building.ZoneLoad.Winter.PipingLoad
                    ' Worked example: TotalLoad 50000, RadiantSystemLoss 3000, infiltration 8000,
                    ' humidity and piping 1000, duct 2000. Component losses = 50000 − 3000 − 8000
                    ' + 1000 + 2000 = 42000.
                    heatLossIntoRoom = lossSummary.TotalLoad - lossSummary.RadiantSystemLoss - infiltrationLoad +
                        humidificationLoad + ductLoad
                    ' With the numbers above, the total is 50000 + 1000 + 2000 = 53000. The other
                    ' methods add nothing, giving 39000 into the room and a total of 50000.
                    totalLoad = lossSummary.TotalLoad + humidificationLoad + ductLoad

                Else
                    ' In this branch the humidification, duct and central ventilation loads stay
                    ' at zero, so their rows never appear for these methods.
                    heatLossIntoRoom = lossSummary.TotalLoad - lossSummary.RadiantSystemLoss - infiltrationLoad
                    totalLoad = lossSummary.TotalLoad
                End If

                xlsheet.Cell(csvitemcount, valueitemCount).Value = "Load Calculation Method"
                ' The method name comes from a lookup on the document, not from the ID tested
                ' above.
                xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.GetProjectHeatlossMethod(App.AW.CurrentDocument).Name
                csvitemcount += 1

                ' With a manual heat loss there is no design location, so these two rows are
                ' skipped.
                If Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Design Location"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.CurrentDocument.DesignSettings.DesignLocation.Name
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Outdoor Heating Design Temp"
                    ' The outdoor temperature uses the display temperature template, while the
                    ' load rows below use the input heat-loss template.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueText(App.AW.CurrentDocument.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp))
                    csvitemcount += 1
                End If


                ' Load rows appear only when strictly above zero. Zero or negative components
                ' leave no row rather than a 0.
                If heatLossIntoRoom > UnitPower.Zero Then
                    ' With the worked figures above, this row shows 42000 for Manual J and 39000
                    ' for the other methods.
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Component Losses"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(heatLossIntoRoom))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                End If

                ' Infiltration is shown only for calculated heat loss, even when a manual entry
                ' carries a value.
                If App.AW.CurrentDocument.DesignSettings.IsManualHeatloss = False AndAlso infiltrationLoad > UnitPower.Zero Then
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Infiltration/Ventilation"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(infiltrationLoad))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                End If

                If lossSummary.RadiantHeatingLoadIntoRoom > UnitPower.Zero Then
                    ' Radiant heating into the room is read straight from the summary, with no
                    ' adjustment by method.
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Radiant Heating"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(lossSummary.RadiantHeatingLoadIntoRoom))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                End If

                If lossSummary.RadiantSystemLoss > UnitPower.Zero Then
                    ' Back losses are the same RadiantSystemLoss subtracted from the component
                    ' losses above, shown here on a row of its own.
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Radiant Back Losses"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(lossSummary.RadiantSystemLoss))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                End If
                If lossSummary.BaseBoardLoad > UnitPower.Zero Then
                    ' Baseboard, forced air and other loads come straight from the summary. Each
                    ' appears only when above zero, so the rows below move up when one is absent.
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Baseboard"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(lossSummary.BaseBoardLoad))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                End If

                If lossSummary.ForcedAirLoad > UnitPower.Zero Then
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Forced Air"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(lossSummary.ForcedAirLoad))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                End If

                If lossSummary.OtherLoad > UnitPower.Zero Then
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Other"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(lossSummary.OtherLoad))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                End If
                If humidificationLoad > UnitPower.Zero Then
                    ' Only the Manual J branch assigns this value, so other methods never show
                    ' this row.
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Humidity & Piping Losses"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(humidificationLoad))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                End If
                If ductLoad > UnitPower.Zero Then
                    ' Also assigned only in the Manual J branch.
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Duct Losses"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(ductLoad))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                End If
                If centralVentilationLoad > UnitPower.Zero Then
                    ' Central ventilation is the Manual J difference computed above. A result of
                    ' zero or below, such as when non-duct rooms carry all the sensible
                    ' ventilation, leaves no row.
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Central Ventilation Load"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(centralVentilationLoad))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                End If

                If totalLoad > UnitPower.Zero Then
                    ' The total row closes the load list. With the Manual J example it reads
                    ' 53000.
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Total Heating Load"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(totalLoad))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                End If

                ' The detail blocks below exist only for the Manual J and CSA 2012 methods. Other
                ' methods end the sheet after the load rows.
                If App.AW.CurrentDocument.DesignSettings.HeatlossMethodID = ManualJHeatloss.MethodID Then
                    ' This building comes from ManualJLoadCalculator.CalculateLoad, not from the
                    ' document's JBuilding used for the load rows above.
                    Dim building As JBuilding = ManualJLoadCalculation.CalculateLoad(App.AW.CurrentDocument)
                    ' Each detail section starts with a blank row, then a bold upper-case heading
                    ' such as "OUTDOOR CONDITIONS", then its rows.
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Outdoor Conditions".ToUpper
                    xlsheet.Cell(csvitemcount, valueitemCount).Style.Font.Bold = True
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Total Heating "
                    ' "Total Heating " uses the winter total sensible load. The next two rows take
                    ' their sensible and latent totals from the peak cooling season instead.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(building.ZoneLoad.Winter.TotalSensibleLoad()))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Total Sensible "
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(building.ZoneLoad.PeakCoolingSeasonLoad.TotalSensibleLoad()))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Total Latent "
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(building.ZoneLoad.PeakCoolingSeasonLoad.TotalLatentLoad()))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Location"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = building.LocationData.Name
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Elevation"
                    ' Elevation is formatted with the distance template, and that template's unit
                    ' symbol goes in column 3.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.DistanceLengthTemplate.ValueText(building.LocationData.Elevation))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.DistanceLengthTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Latitude"
                    ' Latitude goes through ConvertToDouble directly, without a template, and has
                    ' no unit cell.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(building.LocationData.Latitude)
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Dry Bulb"
                    ' The three temperatures use the display temperature template, each with its
                    ' unit symbol in column 3.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueText(building.LocationData.HeatingDryBulb))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Dry Bulb"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueText(building.LocationData.CoolingDryBulb))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Daily Range"
                    ' The daily range is written as its enum description text.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = EnumHelper.EnumHelper.GetDescription(building.LocationData.DailyRange)
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Wet Bulb"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueText(building.LocationData.WebBulb))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureTemplate.Unit.UnitSymbol
                    csvitemcount += 1

                    ' Blank row, then the indoor heading.
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Indoor Conditions".ToUpper
                    xlsheet.Cell(csvitemcount, valueitemCount).Style.Font.Bold = True
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Room Temp"
                    ' An empty range text leaves the cell blank. RangeText is called twice, once
                    ' for the test and once for the value.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = IIf(Not String.IsNullOrEmpty(building.AllRooms.IndoorHeatingTempRange.RangeText(LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate)), building.AllRooms.IndoorHeatingTempRange.RangeText(LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate), "")
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Room Temp"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = IIf(Not String.IsNullOrEmpty(building.AllRooms.IndoorCoolingTempRange.RangeText(LoopCADAddOnBase.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate)), building.AllRooms.IndoorCoolingTempRange.RangeText(LoopCADAddOnBase.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate), "")
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Design Temp Diff"
                    ' HTD and CTD are written with the temperature difference template, not the
                    ' temperature template.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueText(building.HTD))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Design Temp Diff"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueText(building.CTD))
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.Unit.UnitSymbol
                    csvitemcount += 1

                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Humidity"
                    ' The humidity values are written as they stand, with no unit cell.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = building.HeatingHumidity_Per
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Indoor RH"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = building.CoolingHumidity_Per
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Moisture Diff (Grains)"
                    ' Rounded to one decimal as text and parsed back in the same culture. 23.46
                    ' becomes "23.5", then 23.5.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(building.CoolingGrainsDifference_Summer.ToString("0.0"))
                    csvitemcount += 1

                    ' Blank row, then the infiltration heading.
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Infiltration".ToUpper
                    xlsheet.Cell(csvitemcount, valueitemCount).Style.Font.Bold = True
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Method"
                    ' The method decides which rows follow: Simple adds construction and
                    ' fireplaces, BlowerDoorTest adds wind shielding and test values, and Combined
                    ' adds wind shielding and max ACH50.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = EnumHelper.EnumHelper.GetDescription(building.Infiltration.InfiltrationMethod)
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Stories"
                    ' Storeys is written as it stands.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = building.Infiltration.Storeys
                    csvitemcount += 1

                    If building.Infiltration.InfiltrationMethod = InfiltrationMethod.Simple Then
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Construction"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = EnumHelper.EnumHelper.GetDescription(building.Infiltration.ConstructionCategory)
                        csvitemcount += 1
                    End If

                    ' Exposure category is written for every method, between the construction row
                    ' and the method-specific rows.
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Exposure Category"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = EnumHelper.EnumHelper.GetDescription(building.Infiltration.ExposureCategory)
                    csvitemcount += 1

                    If building.Infiltration.InfiltrationMethod = InfiltrationMethod.Simple Then
                        ' Zero fireplaces is written as "None". Otherwise the count is followed by
                        ' the category, as in "2 (description)".
                        If building.Infiltration.NumFirePlaces = 0 Then
                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Num Fireplaces"
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = "None"
                            csvitemcount += 1
                        Else
                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Num Fireplaces"
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = building.Infiltration.NumFirePlaces & " (" & EnumHelper.EnumHelper.GetDescription(building.Infiltration.FireplaceCategory) & ")"
                            csvitemcount += 1
                        End If
                    ElseIf building.Infiltration.InfiltrationMethod = InfiltrationMethod.BlowerDoorTest Then
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Wind Shielding "
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = EnumHelper.EnumHelper.GetDescription(building.Infiltration.WindShielding)
                        csvitemcount += 1
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Test Values (C/n)"
                        ' Written as text, C and n joined by a slash.
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = building.Infiltration.BlowerDoorData.Test_C_Value & "/" & building.Infiltration.BlowerDoorData.Test_n_Value
                        csvitemcount += 1
                    ElseIf building.Infiltration.InfiltrationMethod = InfiltrationMethod.Combined Then
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Wind Shielding "
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = EnumHelper.EnumHelper.GetDescription(building.Infiltration.WindShielding)
                        csvitemcount += 1
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Max ACH50"
                        ' Max ACH50 is written as formatted text and not parsed, so this cell
                        ' holds text.
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(building.Infiltration.MaxACH50)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.Unit.Symbol
                        csvitemcount += 1
                    End If

                    ' The cooling half of each pair comes from the summer or the fall
                    ' infiltration, whichever season holds the peak cooling load.
                    If building.ZoneLoad.PeakCoolingSeason = Belderio.HeatLoss.ManualJ.Fenestration.CoolingSeason.Summer Then
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Net Air Changes (Heat/Cool)"
                        ' Both halves are formatted text joined by " / ", so the cell holds text
                        ' such as "0.35 / 0.20" rather than a number.
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(building.InfiltrationWinter.NetAirChanges) & " / " & LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(building.InfiltrationSummer.NetAirChanges)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.Unit.Symbol
                        csvitemcount += 1
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Net Flow (Heat/Cool)"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.InfiltrationWinter.NetFlow) & " / " & LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.InfiltrationSummer.NetFlow)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.Unit.Symbol
                        csvitemcount += 1
                    Else
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Net Air Changes (Heat/Cool)"
                        ' Same as the summer branch, except that the cooling halves come from the
                        ' fall infiltration.
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(building.InfiltrationWinter.NetAirChanges) & " / " & LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(building.InfiltrationFall.NetAirChanges)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.Unit.Symbol
                        csvitemcount += 1
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Net Flow (Heat/Cool)"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.InfiltrationWinter.NetFlow) & " / " & LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.InfiltrationFall.NetFlow)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.Unit.Symbol
                        csvitemcount += 1
                    End If

                    ' Blank row, then the ventilation heading.
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Ventilation".ToUpper
                    xlsheet.Cell(csvitemcount, valueitemCount).Style.Font.Bold = True
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Num Occupants"
                    ' The occupant count is written as it stands.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = building.NumOccupants
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Type"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = EnumHelper.EnumHelper.GetDescription(building.HeatingSystem.Ventilation.VentilationType)
                    csvitemcount += 1

                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating ACH"
                    ' Outdoor air rate divided by the heated above-grade volume, shown per hour as
                    ' text with two decimals.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = (building.HeatingSystem.Ventilation.TotalOutdoorAirRate / building.AllRooms.HeatedRooms.TotalVolumeAboveGrade()).ToString(UnitRate.PerHour, "0.00")
                    csvitemcount += 1
                    ' Supply writes two rows, Exhaust four and Heatrecovery two. Any other heating
                    ' ventilation type writes no rows here.
                    Select Case building.HeatingSystem.Ventilation.VentilationType
                        Case HeatingVentilationType.Supply
                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Outside Air"
                            ' Outside air and other exhaust are ventilation rates, written as
                            ' formatted text with the ventilation unit in column 3.
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.HeatingSystem.Ventilation.Rate)
                            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.Unit.Symbol
                            csvitemcount += 1

                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Other Exhaust"
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.HeatingSystem.Ventilation.Exhaust)
                            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.Unit.Symbol
                            csvitemcount += 1

                        Case HeatingVentilationType.Exhaust
                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Outside Air"
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.HeatingSystem.Ventilation.Rate)
                            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.Unit.Symbol
                            csvitemcount += 1

                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Other Exhaust"
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.HeatingSystem.Ventilation.Exhaust)
                            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.Unit.Symbol
                            csvitemcount += 1

                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Ventilation"
                            ' Exhaust adds the ventilator rate and the exit temperature after the
                            ' two rows it shares with Supply.
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.HeatingSystem.Ventilation.VentilatorRate)
                            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.Unit.Symbol
                            csvitemcount += 1

                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Exit Temp"
                            ' The exit temperature is formatted with the outdoor heating design
                            ' temperature template.
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.OutdoorHeatingDesignTemperatureInputTemplate.ValueText(building.HeatingSystem.Ventilation.VentExitTemp)
                            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.OutdoorHeatingDesignTemperatureInputTemplate.Unit.Symbol
                            csvitemcount += 1

                        Case HeatingVentilationType.Heatrecovery
                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Outside Air"
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.HeatingSystem.Ventilation.Rate)
                            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.Unit.Symbol
                            csvitemcount += 1

                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Sensible Eff"
                            ' Sensible efficiency is written as it stands, with "%" in the unit
                            ' column.
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = building.HeatingSystem.Ventilation.SER_Percent
                            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = "%"
                            csvitemcount += 1
                    End Select

                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Type"
                    ' The cooling half mirrors the heating half, with its own type, ACH and rows.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = EnumHelper.EnumHelper.GetDescription(building.CoolingSystem.Ventilation.VentilationType)
                    csvitemcount += 1
                    ' Cooling ACH is written only when cooled rooms exist, so the volume it
                    ' divides by comes from a non-empty set of rooms.
                    If building.AllRooms.CooledRooms.Count > 0 Then
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling ACH"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = (building.CoolingSystem.Ventilation.TotalOutdoorAirRate / building.AllRooms.CooledRooms.TotalVolumeAboveGrade()).ToString(UnitRate.PerHour, "0.00")
                        csvitemcount += 1
                    End If
                    ' Supply writes two rows, KeepHumidityOut five, Heatrecovery two and Enthalpy
                    ' three. Any other cooling type writes none.
                    Select Case building.CoolingSystem.Ventilation.VentilationType
                        Case CoolingVentilationType.Supply
                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Outside Air"
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.CoolingSystem.Ventilation.Rate)
                            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.Unit.Symbol
                            csvitemcount += 1

                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Other Exhaust"
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.CoolingSystem.Ventilation.Exhaust)
                            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.Unit.Symbol
                            csvitemcount += 1
                        Case CoolingVentilationType.KeepHumidityOut
                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Outside Air"
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.CoolingSystem.Ventilation.Rate)
                            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.Unit.Symbol
                            csvitemcount += 1

                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Other Exhaust"
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.CoolingSystem.Ventilation.Exhaust)
                            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.Unit.Symbol
                            csvitemcount += 1

                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Ventilation"
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.CoolingSystem.Ventilation.VentilatorRate)
                            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.Unit.Symbol
                            csvitemcount += 1

                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Exit Temp"
                            ' The cooling exit temperature uses the same outdoor heating design
                            ' temperature template as the heating exit temperature.
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.OutdoorHeatingDesignTemperatureInputTemplate.ValueText(building.CoolingSystem.Ventilation.VentExitTemp)
                            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.OutdoorHeatingDesignTemperatureInputTemplate.Unit.Symbol
                            csvitemcount += 1

                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Exit Grains"
                            ' Exit grains is written as it stands, with no unit.
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = building.CoolingSystem.Ventilation.ExitGrains
                            csvitemcount += 1
                        Case CoolingVentilationType.Heatrecovery
                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Outside Air"
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.CoolingSystem.Ventilation.Rate)
                            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.Unit.Symbol
                            csvitemcount += 1

                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Sensible Eff"
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = building.CoolingSystem.Ventilation.SER_Percent
                            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = "%"
                            csvitemcount += 1
                        Case CoolingVentilationType.Enthalpy
                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Outside Air"
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.CoolingSystem.Ventilation.Rate)
                            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.Unit.Symbol
                            csvitemcount += 1
                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Sensible Eff"
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = building.CoolingSystem.Ventilation.SER_Percent
                            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = "%"
                            csvitemcount += 1

                            xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Latent Eff"
                            ' Enthalpy is the only cooling type that adds a latent efficiency row.
                            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = building.CoolingSystem.Ventilation.LER_Percent
                            xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = "%"
                            csvitemcount += 1
                    End Select
                ElseIf App.AW.CurrentDocument.DesignSettings.HeatlossMethodID = CSA2012Heatloss.MethodID Then
                    ' The CSA results come from CSA2012Heatloss with no argument, whereas the
                    ' Manual J block calculates from the current document.
                    Dim building As CSABuilding = CSA2012Heatloss.GetCSAResults

                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Outdoor Conditions".ToUpper
                    xlsheet.Cell(csvitemcount, valueitemCount).Style.Font.Bold = True
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Total Heating"
                    ' From here on, the CSA block writes ValueText strings without
                    ' ConvertToDouble, so these cells hold text while the Manual J block writes
                    ' numbers.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(building.HeatLoss.TotalLoad)
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Total Cooling"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(building.HeatGain.TotalLoad)
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Latent Factor"
                    ' The latent multiplier is written as it stands, with no unit.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = building.LatentGainMultiplier
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Location"
                    ' The location joins the name and the province or state with ", ".
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = building.DesignLocation.Name & ", " & building.DesignLocation.ProvState
                    csvitemcount += 1
                    ' Elevation is optional here. A location without altitude leaves no row and
                    ' moves everything below up by one.
                    If (Not building.DesignLocation.Altitude Is Nothing) Then
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Elevation"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.DistanceLengthTemplate.ValueText(building.DesignLocation.Altitude)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.DistanceLengthTemplate.Unit.UnitSymbol
                        csvitemcount += 1
                    End If
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Latitude"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = building.DesignLocation.Latitude
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Soil Temp"
                    ' Soil temperature uses the display temperature template and its unit.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueText(building.DesignLocation.MeanSoilTemp)
                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureTemplate.Unit.UnitSymbol
                    csvitemcount += 1


                    ' Zero or negative sensible gain is treated as heating only, and the cooling
                    ' rows are left out. The same test gates the indoor, infiltration and
                    ' ventilation blocks below.
                    If building.HeatGain.TotalSensible <= UnitPower.Zero Then
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Design Temp"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueText(building.DesignLocation.OutdoorHeatingDesignTemp)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureTemplate.Unit.UnitSymbol
                        csvitemcount += 1
                    Else
                        ' With a positive sensible gain, both design temperatures are written,
                        ' heating first.
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Design Temp"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueText(building.DesignLocation.OutdoorHeatingDesignTemp)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureTemplate.Unit.UnitSymbol
                        csvitemcount += 1
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Design Temp"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueText(building.DesignLocation.OutdoorCoolingDesignTemp)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureTemplate.Unit.UnitSymbol
                        csvitemcount += 1
                    End If


                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Indoor Conditions".ToUpper
                    xlsheet.Cell(csvitemcount, valueitemCount).Style.Font.Bold = True
                    csvitemcount += 1
                    ' The same zero-gain test decides between heating-only rows and paired heating
                    ' and cooling rows.
                    If building.HeatGain.TotalSensible <= UnitPower.Zero Then
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Room Temp"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = IIf(Not String.IsNullOrEmpty(LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueText(building.IndoorHeatingTemp)), LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueText(building.IndoorHeatingTemp), "")
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.Unit.UnitSymbol

                        csvitemcount += 1
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Design ΔT"
                        ' DHTD is formatted with the temperature difference template.
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueText(building.DHTD)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.Unit.UnitSymbol
                        csvitemcount += 1
                    Else
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Room Temp"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = IIf(Not String.IsNullOrEmpty(LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueText(building.IndoorHeatingTemp)), LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueText(building.IndoorHeatingTemp), "")
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.Unit.UnitSymbol
                        csvitemcount += 1
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Room Temp"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = IIf(Not String.IsNullOrEmpty(LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueText(building.IndoorCoolingTemp)), LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueText(building.IndoorCoolingTemp), "")
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.Unit.UnitSymbol
                        csvitemcount += 1
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Design ΔT"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueText(building.DHTD)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.Unit.UnitSymbol
                        csvitemcount += 1
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Design ΔT"
                        ' The cooling difference row appears only in the paired branch.
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueText(building.DCTD)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.Unit.UnitSymbol
                        csvitemcount += 1
                    End If

                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Infiltration".ToUpper
                    xlsheet.Cell(csvitemcount, valueitemCount).Style.Font.Bold = True
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Stories"
                    ' Each infiltration setting is written as its enum description. These seven
                    ' rows appear for every CSA project.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = EnumHelper.EnumHelper.GetDescription(building.InfiltrationSettings.NumStories)
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Air Tightness"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = EnumHelper.EnumHelper.GetDescription(building.InfiltrationSettings.BuildingAirTightness)
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Building Site"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = EnumHelper.EnumHelper.GetDescription(building.InfiltrationSettings.BuildingSite)
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Walls Shielding"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = EnumHelper.EnumHelper.GetDescription(building.InfiltrationSettings.WallsShielding)
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Flue Shielding"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = EnumHelper.EnumHelper.GetDescription(building.InfiltrationSettings.FlueShielding)
                    csvitemcount += 1

                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Building Type"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = EnumHelper.EnumHelper.GetDescription(building.InfiltrationSettings.ProjectBuildingType)
                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Foundation"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = EnumHelper.EnumHelper.GetDescription(building.InfiltrationSettings.BuildingFoundation)
                    csvitemcount += 1

                    ' The ELA details apply only to this air-tightness setting. Other settings add
                    ' no rows here.
                    If building.InfiltrationSettings.BuildingAirTightness = AIM2.AIM2Settings.AirTightness.Extra_Tight_Website Then
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "ELA Pressure"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = EnumHelper.EnumHelper.GetDescription(building.InfiltrationSettings.ELAPressureOption)
                        csvitemcount += 1
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "ELA"
                        ' ELA uses the area template on InfiltrationSettingsCSA2012 rather than
                        ' the add-on's templates.
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = InfiltrationSettingsCSA2012.AreaTemplate.ValueText(building.InfiltrationSettings.ELAUser)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = InfiltrationSettingsCSA2012.AreaTemplate.Unit.UnitSymbol
                        csvitemcount += 1
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "ACH 50 Pa"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(building.InfiltrationSettings.ACH_50Pa)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.Unit.UnitSymbol
                        csvitemcount += 1
                    End If

                    ' Each flue above zero adds its diameter, and every one after the first is
                    ' prefixed with ", ". With Flue1 = 6 in and Flue2 = 4 in the result is "6 in,
                    ' 4 in". IIf evaluates both arguments, so toStringWithUnits runs for zero
                    ' diameters too.
                    Dim strDiameters As String = IIf(building.InfiltrationSettings.Flue1Diameter > UnitLength.Zero,
                                                     building.InfiltrationSettings.Flue1Diameter.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.JoistSpacingInputTemplate), "") &
                                                     IIf(building.InfiltrationSettings.Flue2Diameter > UnitLength.Zero,
                                                     ", " & building.InfiltrationSettings.Flue2Diameter.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.JoistSpacingInputTemplate), "") &
                                                      IIf(building.InfiltrationSettings.Flue3Diameter > UnitLength.Zero,
                                                     ", " & building.InfiltrationSettings.Flue3Diameter.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.JoistSpacingInputTemplate), "") &
                                                      IIf(building.InfiltrationSettings.Flue4Diameter > UnitLength.Zero,
                                                     ", " & building.InfiltrationSettings.Flue4Diameter.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.JoistSpacingInputTemplate), "")
                    ' No flue above zero leaves an empty string, which becomes "No flues".
                    If String.IsNullOrEmpty(strDiameters) Then strDiameters = "No flues"
                    ' The flue row is written for every CSA project, either as the diameter list
                    ' or as "No flues".
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Flue Diameters"
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = strDiameters
                    csvitemcount += 1

                    If building.HeatGain.TotalSensible <= UnitPower.Zero Then
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Air Changes"
                        ' Heating air changes come from the heat-loss infiltration, and cooling
                        ' air changes from the heat-gain infiltration.
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureInputTemplates.AirChangesInputTemplate.ValueText(building.InfiltrationHeatLoss.AirChanges)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureInputTemplates.AirChangesInputTemplate.Unit.UnitSymbol
                        csvitemcount += 1
                    Else
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Air Changes"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureInputTemplates.AirChangesInputTemplate.ValueText(building.InfiltrationHeatLoss.AirChanges)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureInputTemplates.AirChangesInputTemplate.Unit.UnitSymbol
                        csvitemcount += 1
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Air Changes"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureInputTemplates.AirChangesInputTemplate.ValueText(building.InfiltrationHeatGain.AirChanges)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureInputTemplates.AirChangesInputTemplate.Unit.UnitSymbol
                        csvitemcount += 1
                    End If

                    csvitemcount += 1
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Ventilation".ToUpper
                    xlsheet.Cell(csvitemcount, valueitemCount).Style.Font.Bold = True
                    csvitemcount += 1
                    ' The heating-only branch writes occupants, air changes, flow rate and
                    ' effectiveness. The paired branch writes heating and cooling air changes,
                    ' flow rates and effectiveness, with no occupant row.
                    If building.HeatGain.TotalSensible <= UnitPower.Zero Then
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Num Occupants"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = building.NumOfPersons
                        csvitemcount += 1
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Air Changes"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureInputTemplates.AirChangesInputTemplate.ValueText(building.VentilationHeating.AirChanges)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureInputTemplates.AirChangesInputTemplate.Unit.UnitSymbol
                        csvitemcount += 1

                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Flowrate"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.VentilationHeating.HRVFlowRate)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.Unit.Symbol
                        csvitemcount += 1
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Effectiveness"
                        ' Effectiveness is written as it stands, without a unit.
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = building.VentilationHeating.HRVSensibleEffectiveness
                        csvitemcount += 1

                    Else
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Air Changes"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureInputTemplates.AirChangesInputTemplate.ValueText(building.VentilationHeating.AirChanges)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureInputTemplates.AirChangesInputTemplate.Unit.UnitSymbol
                        csvitemcount += 1
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Air Changes"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureInputTemplates.AirChangesInputTemplate.ValueText(building.VentilationCooling.AirChanges)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureInputTemplates.AirChangesInputTemplate.Unit.UnitSymbol
                        csvitemcount += 1

                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Flowrate"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.VentilationHeating.HRVFlowRate)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.Unit.Symbol
                        csvitemcount += 1
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Flowrate"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueText(building.VentilationCooling.HRVFlowRate)
                        xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.Unit.Symbol
                        csvitemcount += 1

                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Effectiveness"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = building.VentilationHeating.HRVSensibleEffectiveness
                        csvitemcount += 1
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Effectiveness"
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = building.VentilationCooling.HRVSensibleEffectiveness
                        csvitemcount += 1
                    End If

                    ' Air-handler rows need air-flow calculation enabled and at least one
                    ' air-heated or air-cooled room.
                    If building.CalculateAirFlowEnabled Then
                        ' With both air-heated and air-cooled rooms, heating and cooling rows are
                        ' written. With only one kind, only that side is written. The sizing mode
                        ' chooses between estimated and user-specified labels.
                        If building.Rooms.AirCooledRooms.Count > 0 And building.Rooms.AirHeatedRooms.Count > 0 Then
                            'Both then check in the default modes
                            Select Case building.DefaultAirHandler.SizingMode
                                Case Belderio.HeatLoss.AirHandlerSizingMode.EstimateSupplyAirDeltaT
                                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Supply Air ΔT¹"
                                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueText(building.DefaultAirHandler.HeatingDeltaT)
                                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.Unit.UnitSymbol
                                    csvitemcount += 1
                                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Supply Air ΔT¹"
                                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueText(building.DefaultAirHandler.CoolingDeltaT)
                                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.Unit.UnitSymbol
                                    csvitemcount += 1

                                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Est. Blower Capacity²"
                                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueText(building.DefaultAirHandler.FlowRateHeating)
                                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.Unit.UnitSymbol
                                    csvitemcount += 1
                                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Est. Blower Capacity²"
                                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueText(building.DefaultAirHandler.FlowRateCooling)
                                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.Unit.UnitSymbol
                                    csvitemcount += 1
                                Case Belderio.HeatLoss.AirHandlerSizingMode.SpecifyBlowerCapacity
                                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Est. Supply Air ΔT¹"
                                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueText(building.DefaultAirHandler.HeatingDeltaT)
                                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.Unit.UnitSymbol
                                    csvitemcount += 1
                                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Est. Supply Air ΔT¹"
                                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueText(building.DefaultAirHandler.CoolingDeltaT)
                                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.Unit.UnitSymbol
                                    csvitemcount += 1

                                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Blower Capacity²"
                                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueText(building.DefaultAirHandler.FlowRateHeating)
                                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.Unit.UnitSymbol
                                    csvitemcount += 1
                                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Blower Capacity²"
                                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueText(building.DefaultAirHandler.FlowRateCooling)
                                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.Unit.UnitSymbol
                                    csvitemcount += 1
                            End Select
                        ElseIf building.Rooms.AirCooledRooms.Count > 0 Then
                            Select Case building.DefaultAirHandler.SizingMode
                                Case Belderio.HeatLoss.AirHandlerSizingMode.EstimateSupplyAirDeltaT
                                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Supply Air ΔT¹"
                                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueText(building.DefaultAirHandler.CoolingDeltaT)
                                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.Unit.UnitSymbol
                                    csvitemcount += 1

                                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Est. Cooling Blower Capacity²"
                                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueText(building.DefaultAirHandler.FlowRateCooling)
                                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.Unit.UnitSymbol
                                    csvitemcount += 1
                                Case Belderio.HeatLoss.AirHandlerSizingMode.SpecifyBlowerCapacity
                                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Est. Cooling Supply Air ΔT¹"
                                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueText(building.DefaultAirHandler.CoolingDeltaT)
                                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.Unit.UnitSymbol
                                    csvitemcount += 1

                                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Cooling Blower Capacity²"
                                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueText(building.DefaultAirHandler.FlowRateCooling)
                                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.Unit.UnitSymbol
                                    csvitemcount += 1
                            End Select
                        ElseIf building.Rooms.AirHeatedRooms.Count > 0 Then
                            Select Case building.DefaultAirHandler.SizingMode
                                Case Belderio.HeatLoss.AirHandlerSizingMode.EstimateSupplyAirDeltaT
                                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Supply Air ΔT¹"
                                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueText(building.DefaultAirHandler.HeatingDeltaT)
                                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.Unit.UnitSymbol
                                    csvitemcount += 1

                                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Est. Heating Blower Capacity²"
                                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueText(building.DefaultAirHandler.FlowRateHeating)
                                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.Unit.UnitSymbol
                                    csvitemcount += 1
                                Case Belderio.HeatLoss.AirHandlerSizingMode.SpecifyBlowerCapacity
                                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Est. Heating Supply Air ΔT¹"
                                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueText(building.DefaultAirHandler.HeatingDeltaT)
                                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.Unit.UnitSymbol
                                    csvitemcount += 1

                                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Heating Blower Capacity²"
                                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueText(building.DefaultAirHandler.FlowRateHeating)
                                    xlsheet.Cell(csvitemcount, valueitemCount + 2).Value = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.Unit.UnitSymbol
                                    csvitemcount += 1
                            End Select
                        End If

                        ' Notes (1) and (2) match the superscripts in the air-handler labels
                        ' above. They are written only when at least one such label was written.
                        If building.Rooms.AirCooledRooms.Count > 0 Or building.Rooms.AirHeatedRooms.Count > 0 Then
                            Dim strNoterminal As String = "(1) ΔT: Difference between supply air and return air"
                            ' The notes use LastRowUsed instead of csvitemcount and leave
                            ' csvitemcount unchanged. Nothing after this point reads csvitemcount.
                            xlsheet.Cell(xlsheet.LastRowUsed().RowNumber() + 2, 1).Value = "Notes: "
                            xlsheet.Cell(xlsheet.LastRowUsed().RowNumber(), 2).Value = strNoterminal

                            Select Case building.DefaultAirHandler.SizingMode
                                Case Belderio.HeatLoss.AirHandlerSizingMode.EstimateSupplyAirDeltaT
                                    Dim note2 As String = "(2) Estimated air flow based on specified supply air ΔT"
                                    xlsheet.Cell(xlsheet.LastRowUsed().RowNumber() + 1, 2).Value = note2
                                Case Belderio.HeatLoss.AirHandlerSizingMode.SpecifyBlowerCapacity
                                    Dim note2 As String = "(2) User specified blower capacity"
                                    xlsheet.Cell(xlsheet.LastRowUsed().RowNumber() + 1, 2).Value = note2
                            End Select

                        End If
                    End If
                End If
            End If

            ' Placed two rows below whatever was written last, including any air-handler notes, so
            ' it always ends the sheet.
            Dim notes As String = "See DISCLAIMERS section for important notes and disclaimers."
            ' Two rows below the last used row, with the label in column 1 and the pointer text
            ' beside it on the same row.
            xlsheet.Cell(xlsheet.LastRowUsed().RowNumber() + 2, 1).Value = "Disclaimers: "
            xlsheet.Cell(xlsheet.LastRowUsed().RowNumber(), 2).Value = notes
            ' Must run after the last write to the sheet, so the label and value columns fit every
            ' row, including the notes.
            xlsheet.Column(1).AdjustToContents()
            xlsheet.Column(2).AdjustToContents()

        Catch ex As Exception
            itemsFailedExport = True
            listOfFailedItems.Add("Project Summary")
        End Try

    End Sub

    ''' <summary>
    ''' Snowmelt summary: counts, then the snowmelt report items and totals, or only the total area
    ''' in drawing-only mode.
    ''' </summary>
    Private Sub CreateSnowMeltSummarySheet(ByVal mlProject As MaterialsListProject)
        ' A failure records "Project Summary", the same name as the radiant summary.
        Try
            If workbook Is Nothing Then Exit Sub

            ' The project type is fixed. Commercial mode plays no part in this sheet.
            Dim projectType As String = "Snow Melt"
            ' Added before any row is written, so a later failure leaves a partial tab.
            Dim xlsheet As IXLWorksheet = workbook.Worksheets.Add("Project Summary")

            Dim csvitemcount As Integer = 1
            Dim valueitemCount As Integer = 1

            ' Unlike the radiant summary, this sheet has no title row, so Name sits on row 1.
            xlsheet.Cell(1, 1).Value = "Name"
            xlsheet.Cell(1, 2).Value = App.AW.CurrentDocument.Header.Name
            csvitemcount = 2
            xlsheet.Cell(2, 1).Value = "Number"
            xlsheet.Cell(2, 2).Value = App.AW.CurrentDocument.Header.Number
            csvitemcount = 3
            xlsheet.Cell(3, 1).Value = "Project Type"
            xlsheet.Cell(3, 2).Value = projectType
            csvitemcount = 4

            ' The OEM row moves the counts down one row, as on the radiant summary.
            If App.AW.MainAddOn.Info.OEMID <> String.Empty Then
                xlsheet.Cell(csvitemcount, valueitemCount).Value = "OEM"
                xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = App.AW.MainAddOn.Info.OEMID
                csvitemcount += 1
            End If

            ' Manifold and circuit counts are written for every edition on this sheet.
            xlsheet.Cell(csvitemcount, valueitemCount).Value = "# of Manifolds"
            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = mlProject.ManifoldsAll.Count
            csvitemcount += 1
            xlsheet.Cell(csvitemcount, valueitemCount).Value = "# of Circuits"
            xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = mlProject.CircuitsAll.Count
            csvitemcount += 1

            If Not mlProject.Settings.DrawingOnly Then
                ' Report items come from the project settings in their stored order, one row each.
                For Each item As ReportItem In mlProject.Settings.SnowMeltReportItems
                    ' A non-empty suffix is appended after a space: a value 125 with suffix "x"
                    ' becomes the text "125 x". Without a suffix the value's ToString is used
                    ' alone. Both are written as text.
                    If item.Suffix <> String.Empty Then
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = item.Name
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = item.Value.ToString & " " & item.Suffix
                        csvitemcount += 1
                    Else
                        xlsheet.Cell(csvitemcount, valueitemCount).Value = item.Name
                        xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = item.Value.ToString
                        csvitemcount += 1
                    End If
                Next

                ' In this sheet the unit goes into the label itself, not a third column.
                xlsheet.Cell(csvitemcount, valueitemCount).Value = "Total Flow Rate (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Unit.UnitSymbol & ")"
                ' Total flow is read from the snowmelt manifolds collection and parsed back to a
                ' number in the unit named in the label.
                xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(mlProject.ManifoldsAll.SnowmeltManifolds.TotalFlow))
                csvitemcount += 1
                ' Max head loss is shown only when snowmelt manifolds exist.
                If mlProject.ManifoldsAll.SnowmeltManifolds.Count > 0 Then
                    xlsheet.Cell(csvitemcount, valueitemCount).Value = "Max. Head Loss (" & LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.UnitSymbol & ")"
                    ' Max head loss comes from the project's water temperature data, not from the
                    ' manifolds.
                    xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueText(mlProject.WaterTemperatures.MaxHeadloss))
                    csvitemcount += 1
                End If
                xlsheet.Cell(csvitemcount, valueitemCount).Value = "Design Temp. Drop (" & LoopCADAddOnBase.UnitTemplates.TemperatureDiffTemplate.Unit.UnitSymbol & ")"
                ' The design temperature drop is the default snowmelt panel's heating ΔT, not a
                ' per-area figure.
                xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(ConvertToDouble(LoopCADAddOnBase.UnitTemplates.TemperatureDiffTemplate.ValueText(App.AW.CurrentDocument.RadiantDesignDefaults.DefaultSnowMeltPanel.Heating_DeltaT)))
                csvitemcount += 1
                xlsheet.Cell(csvitemcount, valueitemCount).Value = "Total Area (" & LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.Unit.UnitSymbol & ")"
                ' Total area is the same value the drawing-only branch writes.
                xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.ValueText(mlProject.SnowMeltAreas.TotalArea))
                csvitemcount += 1
                xlsheet.Cell(csvitemcount, valueitemCount).Value = "Total Snow Melt Load (" & LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.Unit.UnitSymbol & ")"
                ' The load uses UnitTemplates.HeatlossTemplate, so both its unit symbol and its
                ' value formatting come from that template.
                xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueText(mlProject.SnowMeltAreas.TotalRadiantLoad))
                csvitemcount += 1
            Else
                ' Drawing-only mode writes only the total area after the counts.
                xlsheet.Cell(csvitemcount, valueitemCount).Value = "Total Area (" & LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.Unit.UnitSymbol & ")"
                xlsheet.Cell(csvitemcount, valueitemCount + 1).Value = ConvertToDouble(LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.ValueText(mlProject.SnowMeltAreas.TotalArea))
                csvitemcount += 1
            End If

            Dim notes As String = "See DISCLAIMERS section for important notes and disclaimers."
            ' The pointer goes two rows below the last row written.
            xlsheet.Cell(xlsheet.LastRowUsed().RowNumber() + 2, 1).Value = "Disclaimers: "
            xlsheet.Cell(xlsheet.LastRowUsed().RowNumber(), 2).Value = notes
            ' Auto-fit runs last so that it measures every row, including the pointer.
            xlsheet.Column(1).AdjustToContents()
            xlsheet.Column(2).AdjustToContents()
        Catch ex As Exception
            itemsFailedExport = True
            listOfFailedItems.Add("Project Summary")
        End Try
    End Sub


    ''' <summary>
    ''' Writes each non-empty disclaimer into column 2 with wrapping, followed by the creation
    ''' details.
    ''' </summary>
    Private Sub CreateInfoSheet(ByVal mlProject As MaterialsListProject)
        ' A failure records "Disclaimers".
        Try
            If workbook Is Nothing Then Exit Sub
            ' CreateWookbook calls this last, so DISCLAIMERS is the final tab.
            Dim xlsheet As IXLWorksheet = workbook.Worksheets.Add("DISCLAIMERS")
            ' csvItemCount is the next free row. Each disclaimer that is written takes one row in
            ' column 2.
            Dim csvItemCount As Integer = 1
            Dim strValue As String = String.Empty

            ' Built like the workbook comments in CreateWookbook, minus the date and version. Keep
            ' the two in step.
            strValue = App.AW.MainAddOn.Info.Title
            If App.AW.MainAddOn.Info.SubTitle <> String.Empty Then
                strValue = strValue & " " & App.AW.MainAddOn.Info.SubTitle
            End If
            If App.AW.CurrentDocument.DesignSettings.IsCommercialMode Then
                strValue = strValue & " C"
            Else
                strValue = strValue & " R"
            End If
            If App.AW.Info.IsValid = False AndAlso App.AW.CurrentDocument.DocumentType = DocumentType.HeatCAD_Project AndAlso
                                Not (App.AW.CurrentDocument.DocumentType = DocumentType.LoopCAD_Project) Then
                strValue = strValue & " (Trial)"
            End If

            ' The label sits in A1 beside the first disclaimer.
            xlsheet.Cell(csvItemCount, 1).Value = "Disclaimers: "
            Dim strDisclaimer As String = String.Empty
            ' A snowmelt project with a manual load gets no method disclaimer. Other projects get
            ' the heat-loss method's disclaimer when it is not empty.
            If mlProject.IsSnowMeltProject Then
                If App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowmeltManualLoad = False Then
                    ' The snowmelt method is looked up by ID from the radiant design defaults.
                    Dim snowmeltmethod As ISnowMeltMethod = LoopCADAddOnBase.Instance().SafeGetSnowMeltMethod(App.AW.CurrentDocument.RadiantDesignDefaults.SnowMeltMethodID)
                    ' Two line breaks are appended, leaving blank lines inside the wrapped cell
                    ' after the text.
                    strDisclaimer = snowmeltmethod.Disclaimer & vbCrLf & vbCrLf
                    xlsheet.Cell(csvItemCount, 2).Value = strDisclaimer
                    xlsheet.Cell(csvItemCount, 2).Style.Alignment.WrapText = True
                    ' csvItemCount advances only when a disclaimer is written, so the disclaimers
                    ' stay on consecutive rows with no gaps.
                    csvItemCount += 1
                End If
            Else
                ' GetProjectHeatlossMethod is called twice, once for the test and once for the
                ' text.
                If LoopCADAddOnBase.GetProjectHeatlossMethod(App.AW.CurrentDocument).Disclaimer <> String.Empty Then
                    strDisclaimer = LoopCADAddOnBase.GetProjectHeatlossMethod(App.AW.CurrentDocument).Disclaimer & vbCrLf & vbCrLf
                    xlsheet.Cell(csvItemCount, 2).Value = strDisclaimer
                    xlsheet.Cell(csvItemCount, 2).Style.Alignment.WrapText = True
                    csvItemCount += 1
                End If
            End If
            ' The add-on's report disclaimer is added after the method disclaimer, whenever it is
            ' not empty.
            If LoopCADAddOnBase.Instance().ReportDisclaimer <> String.Empty Then
                ' The report disclaimer is written as it stands, with no extra line breaks.
                strDisclaimer = LoopCADAddOnBase.Instance().ReportDisclaimer
                xlsheet.Cell(csvItemCount, 2).Value = strDisclaimer
                xlsheet.Cell(csvItemCount, 2).Style.Alignment.WrapText = True
                csvItemCount += 1
            End If
            ' Added for commercial mode with a calculated heat loss.
            If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And App.AW.CurrentDocument.DesignSettings.IsManualHeatloss = False Then
                strDisclaimer = Belderio.LoopCAD.Commercial.ResidentialCommercialConverter.ResidentialHeatLossReportMessage
                xlsheet.Cell(csvItemCount, 2).Value = strDisclaimer
                xlsheet.Cell(csvItemCount, 2).Style.Alignment.WrapText = True
                csvItemCount += 1
            End If

            ' A disclaimer from the project's resources comes last among the disclaimers, whenever
            ' it is not empty.
            If My.Resources.BelderioDisclaimer <> String.Empty Then
                strDisclaimer = My.Resources.BelderioDisclaimer
                xlsheet.Cell(csvItemCount, 2).Value = strDisclaimer
                xlsheet.Cell(csvItemCount, 2).Style.Alignment.WrapText = True
                csvItemCount += 1
            End If

            ' Leaves one blank row between the disclaimers and the creation details.
            csvItemCount += 1
            ' With all four disclaimers on rows 1 to 4, row 5 stays blank and the creation details
            ' fill rows 6 to 8.
            xlsheet.Cell(csvItemCount, 1).Value = "Created Using: "
            xlsheet.Cell(csvItemCount, 2).Value = strValue
            csvItemCount += 1
            xlsheet.Cell(csvItemCount, 1).Value = "Version: "
            ' The full version text, as in the workbook comments.
            xlsheet.Cell(csvItemCount, 2).Value = App.AW.MainAddOn.Info.FullVersionText
            csvItemCount += 1
            xlsheet.Cell(csvItemCount, 1).Value = "Date Generated: "
            ' The date is the current culture's long date text.
            xlsheet.Cell(csvItemCount, 2).Value = Date.Today.ToLongDateString
            xlsheet.Cell(csvItemCount, 2).DataType = XLDataType.DateTime
            ' Top and left alignment keep each label level with the first line of its wrapped
            ' disclaimer.
            xlsheet.Column(1).Style.Alignment.Vertical = XLAlignmentVerticalValues.Top
            xlsheet.Column(1).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left
            ' The fixed width gives the wrapped disclaimer text a set line length. Only column 1
            ' is auto-fitted.
            xlsheet.Columns(2).Width = 100
            xlsheet.Column(2).Style.Alignment.Vertical = XLAlignmentVerticalValues.Top
            xlsheet.Column(2).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left
            ' Column 1 is auto-fitted after all its labels are written.
            xlsheet.Column(1).AdjustToContents()

        Catch ex As Exception
            itemsFailedExport = True
            listOfFailedItems.Add("Disclaimers")
        End Try
    End Sub


#End Region

#Region "Dispatch"

    ''' <summary>
    ''' Snowmelt projects get the snowmelt areas sheet. Non-HeatCAD editions get the room sheet with
    ''' tubing and circuit columns, and the HeatCAD edition gets the shorter room sheet.
    ''' </summary>
    Private Sub CreateRoomsSheet(mlProject As MaterialsListProject)
        ' Snowmelt is tested before the edition, so a snowmelt project gets the snowmelt areas
        ' sheet in every edition.
        If mlProject.IsSnowMeltProject Then
            CreateSnowMeltAreasSheetRadiant(mlProject)
        Else
            If LoopCADAddOnBase.Instance().Edition <> LoopCADEditions.HeatCAD Then
                CreateRoomsSheetRadiant(mlProject)
            Else
                CreateRoomsSheetLoopZones(mlProject)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Snowmelt projects get their own summary. All others get the heat-loss summary.
    ''' </summary>
    Private Sub CreateSummarySheet(mlProject As MaterialsListProject)
        ' This dispatch ignores the edition. The radiant summary checks the edition itself when
        ' writing the manifold and circuit counts.
        If mlProject.IsSnowMeltProject Then
            CreateSnowMeltSummarySheet(mlProject)
        Else
            CreateRadiantInfoSheet(mlProject)
        End If
    End Sub


#End Region

#Region "Zone/Floorplan"

    ''' <summary>
    ''' One row per water supply. The head loss column takes each supply's maximum head loss text.
    ''' </summary>
    Private Sub CreateWaterSupplySheet(ByVal mlProject As MaterialsListProject)
        ' A failure records "Water Supply".
        Try
            ' Project templates never get a water supply sheet.
            If App.AW.CurrentDocument.DocumentType = DocumentType.ProjectTemplate Then
                Exit Sub
            End If
            If workbook Is Nothing Then Exit Sub
            'Water Supply
            If MLReportFunctions.GetMLWaterTempSuppySummary(mlProject).Count > 0 Then
                Dim dtWaterSupply As New DataTable

                dtWaterSupply.Columns.Add("Name", GetType(String))
                ' The count columns are Integer and are filled through ConvertToInt.
                dtWaterSupply.Columns.Add("# of Manifolds", GetType(Integer))
                dtWaterSupply.Columns.Add("# of Circuits", GetType(Integer))
                ' # of Zones is left out for snowmelt projects, which moves every later column one
                ' place left.
                If Not mlProject.IsSnowMeltProject Then
                    dtWaterSupply.Columns.Add("# of Zones", GetType(Integer))
                End If
                dtWaterSupply.Columns.Add("Fluid Type", GetType(String))
                dtWaterSupply.Columns.Add("Total Fluid Vol (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitVolumeTemplate.Unit.Symbol & ")", GetType(Double))
                dtWaterSupply.Columns.Add("Total Glycol Vol (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitVolumeTemplate.Unit.Symbol & ")", GetType(Double))
                ' Four calculated columns follow outside drawing-only mode.
                If Not mlProject.Settings.DrawingOnly Then
                    dtWaterSupply.Columns.Add("Temperature (" & LoopCADAddOnBase.MeasureInputTemplates.HeadlossWaterTemperatureTemplate.Unit.Symbol & ")", GetType(Double))
                    dtWaterSupply.Columns.Add("Total Flow (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Unit.Symbol & ")", GetType(Double))
                    dtWaterSupply.Columns.Add("Head Loss¹ (" & LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.Symbol & ")", GetType(Double))
                    dtWaterSupply.Columns.Add("Total Load (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol & ")", GetType(Double))
                End If

                For Each view As MLWaterTempSuppySummary In MLReportFunctions.GetMLWaterTempSuppySummary(mlProject)
                    ' "# of Zones" is added only for non-snowmelt projects, and the calculated
                    ' columns only outside drawing-only mode. Each branch passes exactly the
                    ' values for one of those four column sets.
                    If Not mlProject.Settings.DrawingOnly And Not mlProject.IsSnowMeltProject Then
                        ' Eleven values: name, three counts, fluid type, two volumes and the four
                        ' calculated values.
                        dtWaterSupply.Rows.Add(view.Name, ConvertToInt(view.NumManifoldsText), ConvertToInt(view.NumCircuitsText), ConvertToInt(view.NumZonesText), view.FluidTypeText,
                    ConvertToDouble(view.TotalFluidVolText), ConvertToDouble(view.TotalGlycolVolText), ConvertToDouble(view.TemperatureText), ConvertToDouble(view.TotalFlowText), ConvertToDouble(view.MaxHeadLossText), ConvertToDouble(view.TotalLoadText))
                    ElseIf Not mlProject.Settings.DrawingOnly And mlProject.IsSnowMeltProject Then
                        ' Ten values: the same without the zone count.
                        dtWaterSupply.Rows.Add(view.Name, ConvertToInt(view.NumManifoldsText), ConvertToInt(view.NumCircuitsText), view.FluidTypeText,
                    ConvertToDouble(view.TotalFluidVolText), ConvertToDouble(view.TotalGlycolVolText), ConvertToDouble(view.TemperatureText), ConvertToDouble(view.TotalFlowText), ConvertToDouble(view.MaxHeadLossText), ConvertToDouble(view.TotalLoadText))
                    ElseIf mlProject.Settings.DrawingOnly And Not mlProject.IsSnowMeltProject Then
                        ' Seven values: the fixed columns, with the zone count.
                        dtWaterSupply.Rows.Add(view.Name, ConvertToInt(view.NumManifoldsText), ConvertToInt(view.NumCircuitsText), ConvertToInt(view.NumZonesText), view.FluidTypeText,
                    ConvertToDouble(view.TotalFluidVolText), ConvertToDouble(view.TotalGlycolVolText))
                    Else
                        ' Six values: the fixed columns, without the zone count.
                        dtWaterSupply.Rows.Add(view.Name, ConvertToInt(view.NumManifoldsText), ConvertToInt(view.NumCircuitsText), view.FluidTypeText,
ConvertToDouble(view.TotalFluidVolText), ConvertToDouble(view.TotalGlycolVolText))
                    End If
                Next
                ' Written from A1, so the notes start two rows under the last supply.
                Dim ws As IXLWorksheet = workbook.Worksheets.Add(dtWaterSupply, "Water Supply")

                If Not mlProject.Settings.DrawingOnly Then
                    Dim notea As String = "(1) Head loss includes manifolds, circuits, and supply/return piping if specified, may also contain control valve losses."
                    Dim noteb As String = "(2) Load includes all panel back losses."
                    ' "Notes: " and note (1) share a row, and note (2) goes one row lower.
                    ' Drawing-only sheets get no notes.
                    ws.Cell(ws.LastRowUsed().RowNumber() + 2, 1).Value = "Notes: "
                    ws.Cell(ws.LastRowUsed().RowNumber(), 2).Value = notea
                    ws.Cell(ws.LastRowUsed().RowNumber() + 1, 2).Value = noteb
                End If
            End If
        Catch ex As Exception
            itemsFailedExport = True
            listOfFailedItems.Add("Water Supply")
        End Try

    End Sub

    ''' <summary>
    ''' One row per zone with that zone's circuits. In drawing-only mode rows stop after "# of
    ''' Manifolds".
    ''' </summary>
    Private Sub CreateZonesSheetLoop(mlProject As MaterialsListProject)
        ' A failure records "Heating Zones".
        Try
            If workbook Is Nothing Then Exit Sub
            ' One view per zone, built before the snowmelt test.
            Dim mlZoneSummaryViews As New Collection(Of MLZoneSummaryView)
            ' Rows follow the order of mlProject.Zones after this call. No other sorting is
            ' applied to the sheet.
            SortAlphaNum.SortByAlphaNum(Of MLZone)(mlProject.Zones, "Name")
            Dim mlZoneCircuits As MLCircuitCollection
            For Each zone As MLZone In mlProject.Zones
                ' Each zone's circuits are filtered from all circuits, so a zone with none still
                ' gets a view and a row.
                mlZoneCircuits = mlProject.CircuitsAll.FilterByZone(zone)
                mlZoneSummaryViews.Add(New MLZoneSummaryView(zone, mlZoneCircuits))
            Next

            ' Snowmelt projects never get a zones sheet, even though the views above are built for
            ' them.
            If mlZoneSummaryViews.Count > 0 AndAlso Not mlProject.IsSnowMeltProject Then
                Dim dtZoneSummary As New DataTable

                ' Seven fixed columns. RH Circuits¹ and the two count columns are Integer.
                dtZoneSummary.Columns.Add("Zone Name", GetType(String))
                dtZoneSummary.Columns.Add("Gross Area (" & LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.Unit.Symbol & ")", GetType(Double))
                dtZoneSummary.Columns.Add("Construction", GetType(String))
                dtZoneSummary.Columns.Add("Heating Types", GetType(String))
                dtZoneSummary.Columns.Add("RH Circuits¹", GetType(Integer))
                dtZoneSummary.Columns.Add("Total Tubing (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol & ")", GetType(Double))
                dtZoneSummary.Columns.Add("# of Manifolds", GetType(Integer))
                ' Six calculated columns follow outside drawing-only mode.
                If Not mlProject.Settings.DrawingOnly Then
                    dtZoneSummary.Columns.Add("Flow Rate (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Unit.Symbol & ")", GetType(Double))
                    dtZoneSummary.Columns.Add("Head Loss (Circuit Only)(" & LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.Symbol & ")", GetType(Double))
                    dtZoneSummary.Columns.Add("Radiant Heated Area (" & LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.Unit.Symbol & ")", GetType(Double))
                    dtZoneSummary.Columns.Add("Supplemental Load (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol & ")", GetType(Double))
                    dtZoneSummary.Columns.Add("Radiant Heating Load² (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol & ")", GetType(Double))
                    dtZoneSummary.Columns.Add("Total Load³ (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol & ")", GetType(Double))
                End If

                For Each view As MLZoneSummaryView In mlZoneSummaryViews
                    If Not mlProject.Settings.DrawingOnly Then
                        ' Thirteen values for thirteen columns.
                        dtZoneSummary.Rows.Add(view.ZoneName, ConvertToDouble(view.GrossFloorAreaText), view.ConstructionText, view.HeatingTypesText, ConvertToInt(view.RHCircuitText),
                     ConvertToDouble(view.TotalTubingText), ConvertToInt(view.ManifoldsText), ConvertToDouble(view.FlowRateText), ConvertToDouble(view.HeadlossText),
                        ConvertToDouble(view.HeatedAreaText), ConvertToDouble(view.HeatingSupplementalLoadText), ConvertToDouble(view.RoomHeatingLoadText), ConvertToDouble(view.HeatingTotalLoadText))
                    Else
                        ' Seven values for the seven fixed columns.
                        dtZoneSummary.Rows.Add(view.ZoneName, ConvertToDouble(view.GrossFloorAreaText), view.ConstructionText, view.HeatingTypesText, ConvertToInt(view.RHCircuitText),
                     ConvertToDouble(view.TotalTubingText), view.ManifoldsText)
                    End If
                Next
                ' Both zone variants use the name "Heating Zones". CreateWookbook calls only one
                ' of them.
                Dim ws As IXLWorksheet = workbook.Worksheets.Add(dtZoneSummary, "Heating Zones")
                ' Note (1) is written in both modes because RH Circuits¹ is always present in this
                ' layout.
                Dim notea As String = "(1) Complete circuits assigned to this zone."
                ws.Cell(ws.LastRowUsed().RowNumber() + 2, 1).Value = "Notes: "
                ws.Cell(ws.LastRowUsed().RowNumber(), 2).Value = notea
                ' Notes (2) and (3) go with the load columns and their ² and ³ headers.
                If Not mlProject.Settings.DrawingOnly Then
                    Dim noteb As String = "(2) Total Radiant heating load for rooms in zone, including all panel back loss."
                    Dim noteb2 As String = "(3) Total load for zone including all panel back loss. Does not account for reclaimed loss within building envelope."
                    ws.Cell(ws.LastRowUsed().RowNumber() + 1, 2).Value = noteb
                    ws.Cell(ws.LastRowUsed().RowNumber() + 1, 2).Value = noteb2
                End If
            End If
        Catch ex As Exception
            itemsFailedExport = True
            listOfFailedItems.Add("Heating Zones")
        End Try
    End Sub

    ''' <summary>
    ''' One row per zone, with four columns plus four load columns outside drawing-only mode.
    ''' </summary>
    Private Sub CreateZonesSheetRadiant(mlProject As MaterialsListProject)
        ' A failure records "Heating Zones", the same entry as the other zone variant.
        Try
            If workbook Is Nothing Then Exit Sub
            Dim mlZoneSummaryViews As New Collection(Of MLZoneSummaryView)
            ' Sorted the same way as in the other zone variant, so zone order matches between
            ' editions.
            SortAlphaNum.SortByAlphaNum(Of MLZone)(mlProject.Zones, "Name")
            Dim mlZoneCircuits As MLCircuitCollection
            For Each zone As MLZone In mlProject.Zones
                mlZoneCircuits = mlProject.CircuitsAll.FilterByZone(zone)
                mlZoneSummaryViews.Add(New MLZoneSummaryView(zone, mlZoneCircuits))
            Next

            If mlZoneSummaryViews.Count > 0 AndAlso Not mlProject.IsSnowMeltProject Then
                Dim dtZoneSummary As New DataTable

                ' Four fixed columns: name, gross area, construction and heating types.
                dtZoneSummary.Columns.Add("Zone Name", GetType(String))
                dtZoneSummary.Columns.Add("Gross Area (" & LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.Unit.Symbol & ")", GetType(Double))
                dtZoneSummary.Columns.Add("Construction", GetType(String))
                dtZoneSummary.Columns.Add("Heating Types", GetType(String))

                ' The DrawingOnly check adds the load columns, and the row branches below mirror
                ' it.
                If Not mlProject.Settings.DrawingOnly Then
                    dtZoneSummary.Columns.Add("Radiant Heated Area (" & LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.Unit.Symbol & ")", GetType(Double))
                    dtZoneSummary.Columns.Add("Supplemental Load (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol & ")", GetType(Double))
                    dtZoneSummary.Columns.Add("Radiant Heating Load² (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol & ")", GetType(Double))
                    dtZoneSummary.Columns.Add("Total Load³ (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.Symbol & ")", GetType(Double))
                End If

                For Each view As MLZoneSummaryView In mlZoneSummaryViews
                    If Not mlProject.Settings.DrawingOnly Then
                        ' Eight values with loads.
                        dtZoneSummary.Rows.Add(view.ZoneName, ConvertToDouble(view.GrossFloorAreaText), view.ConstructionText, view.HeatingTypesText,
                        ConvertToDouble(view.HeatedAreaText), ConvertToDouble(view.HeatingSupplementalLoadText), ConvertToDouble(view.RoomHeatingLoadText), ConvertToDouble(view.HeatingTotalLoadText))
                    Else
                        ' Four values in drawing-only mode.
                        dtZoneSummary.Rows.Add(view.ZoneName, ConvertToDouble(view.GrossFloorAreaText), view.ConstructionText, view.HeatingTypesText)
                    End If
                Next
                Dim ws As IXLWorksheet = workbook.Worksheets.Add(dtZoneSummary, "Heating Zones")
                ' The notes are written with the same text and row steps as the other zone
                ' variant.
                Dim notea As String = "(1) Complete circuits assigned to this zone."
                ws.Cell(ws.LastRowUsed().RowNumber() + 2, 1).Value = "Notes: "
                ws.Cell(ws.LastRowUsed().RowNumber(), 2).Value = notea
                If Not mlProject.Settings.DrawingOnly Then
                    Dim noteb As String = "(2) Total Radiant heating load for rooms in zone, including all panel back loss."
                    Dim noteb2 As String = "(3) Total load for zone including all panel back loss. Does not account for reclaimed loss within building envelope."
                    ws.Cell(ws.LastRowUsed().RowNumber() + 1, 2).Value = noteb
                    ws.Cell(ws.LastRowUsed().RowNumber() + 1, 2).Value = noteb2
                End If
            End If
        Catch ex As Exception
            itemsFailedExport = True
            listOfFailedItems.Add("Heating Zones")
        End Try
    End Sub
#End Region

#Region "Overview"

    ''' <summary>
    ''' One row per document error, with the severity written as its enum name. No sheet is added
    ''' when there are no errors.
    ''' </summary>
    Private Sub CreateErrorsSheet(ByVal mlProject As MaterialsListProject)
        ' A failure records "Errors & Warnings".
        Try
            If workbook Is Nothing Then Exit Sub
            ' All document errors are read in one call. An empty collection adds no tab.
            Dim errors As Library.DocumentErrorCollection = App.AW.CurrentDocument.GetAllDocumentErrors
            If errors.Count > 0 Then
                Dim dtErrors As New DataTable
                dtErrors.Columns.Add("Type", GetType(String))
                dtErrors.Columns.Add("Description", GetType(String))
                For Each docError As Library.DocumentError In errors
                    ' Severity is written as its ToString text, and the description as it stands.
                    dtErrors.Rows.Add(docError.Severity.ToString, docError.Description)
                Next
                ' The tab name contains "&", which Excel accepts in sheet names.
                Dim ws As IXLWorksheet = workbook.Worksheets.Add(dtErrors, "Errors & Warnings")
                ' Descriptions can be long, so the column wraps instead of widening.
                ws.Column(2).Style.Alignment.WrapText = True
            End If
        Catch ex As Exception
            itemsFailedExport = True
            listOfFailedItems.Add("Errors & Warnings")
        End Try
    End Sub

#End Region

#Region "Helper Methods"
    ''' <summary>
    ''' Returns each heated area's panel structure once, keyed by Name, in order of first
    ''' appearance. Names are compared, not references. Two structures sharing a name give one
    ''' entry, so the room rows for that name are requested once. Unheated areas never contribute.
    ''' </summary>
    Private Function GetPanelStructures(mlProject As MaterialsListProject) As IList(Of RadiantPanelStructure)
        ' A list keeps the order in which names are first met.
        Dim panelStructures As New List(Of RadiantPanelStructure)
        ' Areas come from mlProject.Floorplans.RoomAreas, while the room sheets test
        ' mlProject.RoomAreas.Count before calling this.
        For Each radiantArea As MLRadiantArea In mlProject.Floorplans.RoomAreas
            ' Unheated areas are skipped before their panel structure is read.
            If Not radiantArea.IsHeated Then
                Continue For
            End If
            Dim panelStructure As Radiant.RadiantPanelStructure = radiantArea.PanelStructure
            Dim found As Boolean = False
            ' A linear scan of the names kept so far. With n heated areas and k distinct names,
            ' this makes up to n·k comparisons.
            For Each existing As RadiantPanelStructure In panelStructures
                ' Only the first structure seen with a given name is kept. Later ones with the
                ' same name are dropped even if they differ.
                If existing.Name = panelStructure.Name Then
                    ' The scan continues after a match, but found stays True, so the outcome is
                    ' the same.
                    found = True
                End If
            Next
            If Not found Then
                ' A structure is added only when no kept entry has its name. Names A, B, A give
                ' the list A, B.
                panelStructures.Add(panelStructure)
            End If
        Next
        ' An empty list comes back when no area is heated. The room sheets then write only
        ' non-radiant rows.
        Return panelStructures
    End Function
#End Region

End Class
