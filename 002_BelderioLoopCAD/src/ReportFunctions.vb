' Builds the text, row collections and table reports that the loop design reports print. Legend
' strings come from the unit templates in use, so the symbols follow the current unit settings.
' The summary builders walk the document's floorplans, rooms, zones, manifolds and supplies, and
' turn them into view objects for table reports. Most of those lists end with a total row. The
' room component rows look up their codes in a construction legend built by a matching method, so
' each pair must select the same constructions. CreateSupplyReport runs the full path: format a
' table, bind a summary list, add columns, then generate.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.GenericHeatlossSurfaces

''' <summary>
''' Only Shared members, so callers use it as a stateless toolbox and never create an instance;
''' every method reads the document passed in or the global unit templates and settings.
''' </summary>
Public Class ReportFunctions

#Region "Public Methods"

    ''' <summary>
    '''  Returns the current page height in twips
    ''' </summary>
    Public Shared Function GetCurrentPageHeight(rpt As DataDynamics.ActiveReports.ActiveReport) As Double
        ' Starts at the given report and moves up the ParentReport chain until it finds a report
        ' with a current page, so a subreport, which has no page of its own, returns its host
        ' page's height.
        Dim i As DataDynamics.ActiveReports.ActiveReport

        Try
            i = rpt

            While i.CurrentPage Is Nothing
                ' Reaching the top of the chain without finding a page yields 0.0, which callers
                ' get instead of an exception.
                If i.ParentReport Is Nothing Then Return 0.0
                i = i.ParentReport
                ' Same test as the loop condition; it leaves the loop as soon as the parent has a
                ' page.
                If i.CurrentPage IsNot Nothing Then Exit While
            End While

            Return i.CurrentPage.Height

        Catch ex As Exception
            Return 0.0
        End Try
    End Function

    ''' <summary>
    ''' Builds the legend for landscape pages as two lines: the break comes after the Rv entry, and
    ''' the heating type abbreviations fill the second line. Entries are separated by eight spaces.
    ''' </summary>
    Public Shared Function ReportLegendTextLandscape() As String
        Dim st As New System.Text.StringBuilder()

        With st
            ' Each unit symbol is read from its template at call time, so the legend matches
            ' whatever unit system the templates hold when the report is built. The tab after
            ' Length sets it apart from the rest of the first line.
            .Append("Length = " & App.AW.MeasureInputTemplates.GenericLengthTemplate.Unit.UnitSymbol & vbTab)
            .Append("Area = " & App.AW.MeasureInputTemplates.RoomAreaInputTemplate.Unit.Symbol & "        ")
            .Append("Temperature = " & App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.Unit.Symbol & "        ")
            .Append("Flowrate = " & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Unit.Symbol & "        ")
            .Append("Air Flow = " & LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.Unit.Symbol & "        ")
            .Append("Heat Loss = " & App.AW.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol & "        ")
            .Append("Unit Heat Loss = " & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.Unit.UnitSymbol & "        ")
            .Append("Rv = " & LoopCADAddOnBase.UnitTemplates.RValueTemplate.Unit.UnitSymbol & vbCrLf)
            .Append("Head Loss = " & LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.UnitSymbol & "        ")
            .Append("RH = Radiant Floor Heating        ")
            .Append("BB = Baseboard        ")
            .Append("FA = Forced Air        ")
            .Append("OTH = Other Heating        ")
            .Append("SM = Snowmelt        ")
            .Append("N = Not Heated")
        End With

        Return st.ToString
    End Function

    ''' <summary>
    ''' Single-line landscape variant. It adds Volume, leaves out Air Flow, Rv and the heating type
    ''' abbreviations, and ends with trailing spaces.
    ''' </summary>
    Public Shared Function ReportLegendAlternativeTextLandscape() As String
        Dim st As New System.Text.StringBuilder()

        With st
            .Append("Length = " & App.AW.MeasureInputTemplates.GenericLengthTemplate.Unit.UnitSymbol & vbTab)
            .Append("Area = " & App.AW.MeasureInputTemplates.RoomAreaInputTemplate.Unit.Symbol & "        ")
            .Append("Temperature = " & App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.Unit.Symbol & "        ")
            .Append("Flowrate = " & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Unit.Symbol & "        ")
            .Append("Heat Loss = " & App.AW.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol & "        ")
            .Append("Unit Heat Loss = " & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.Unit.UnitSymbol & "        ")
            .Append("Head Loss = " & LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.UnitSymbol & "        ")
            .Append("Volume = " & LoopCADAddOnBase.MeasureInputTemplates.CircuitVolumeTemplate.Unit.UnitSymbol & "        ")
        End With

        Return st.ToString
    End Function

    ''' <summary>
    ''' Portrait variant with four-space gaps and three lines, because the narrower page needs a
    ''' break after Heat Loss and another after the RH entry.
    ''' </summary>
    Public Shared Function ReportLegendTextPortrait() As String
        Dim st As New System.Text.StringBuilder()

        With st
            .Append("Length = " & App.AW.MeasureInputTemplates.GenericLengthTemplate.Unit.UnitSymbol & vbTab)
            .Append("Area = " & App.AW.MeasureInputTemplates.RoomAreaInputTemplate.Unit.Symbol & "    ")
            .Append("Temperature = " & App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.Unit.Symbol & "    ")
            .Append("Flowrate = " & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Unit.Symbol & "    ")
            .Append("Air Flow = " & LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.Unit.Symbol & "    ")
            .Append("Heat Loss = " & App.AW.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol & vbCrLf)
            .Append("Unit Heat Loss = " & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.Unit.UnitSymbol & "    ")
            .Append("Rv = " & LoopCADAddOnBase.UnitTemplates.RValueTemplate.Unit.UnitSymbol & "    ")
            .Append("Head Loss = " & LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.UnitSymbol & "    ")
            ' This line break moves the remaining heating type abbreviations onto a third line.
            .Append("RH = Radiant Floor Heating" & vbCrLf)
            .Append("BB = Baseboard    ")
            .Append("FA = Forced Air    ")
            .Append("OTH = Other Heating    ")
            .Append("SM = Snowmelt    ")
            .Append("N = Not Heated")
        End With

        Return st.ToString
    End Function

    ''' <summary>
    ''' Returns the note to print about supplemental heat or cooling, or an empty string when no
    ''' note applies. Drawing-only and snowmelt projects never get a note.
    ''' </summary>
    Public Shared Function ShowSupplementalWarningText(project As CADDocument) As String
        If project.DesignSettings.DrawingOnly Then Return String.Empty

        If project.RadiantDesignDefaults.IsSnowMeltProject Then Return String.Empty

        ' With cooling on any supply, each radiant room is tested on its own for heating overage,
        ' and the project is tested as a whole for cooling shortfall. The result picks one of
        ' three messages.
        If project.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
            Dim ReportingRadiantSupplementalOverage As Boolean
            Dim ReportingSupplementalCoolingRequired As Boolean

            ' Once a flag is set it is never cleared, so a single room over its limit is enough to
            ' produce the heating part of the note.
            For Each r In project.AllRooms

                If r.IsRadiantHeating Then
                    ' SupplementalWarningLimit is a percentage of the room's radiant load. For
                    ' example, a limit of 10 with a load of 20,000 gives a threshold of 2,000; a
                    ' supplemental heat of 2,500 sets the flag, and 1,500 does not.
                    If r.SupplementalHeat > r.GetHeatlossSummary.RadiantHeatingLoad * LoopCADAddOnBase.Settings.SupplementalWarningLimit / 100 Then
                        ReportingRadiantSupplementalOverage = True
                    End If
                End If
            Next

            ' Cooling counts as needing a supplement only when the required supplemental cooling
            ' is above a fixed 100 Btu/h, so small remainders do not trigger the note.
            If project.RadiantHeatingSystem.RadiantCoolingSupplementalRequired > (100 * Belderio.Units.UnitPower.Btu_per_Hour) Then
                ReportingSupplementalCoolingRequired = True
            End If

            ' When both flags are set, the combined heating and cooling message takes priority
            ' over the two single messages.
            If ReportingRadiantSupplementalOverage And ReportingSupplementalCoolingRequired Then
                Return "Note that this project has rooms that may require a supplemental heating/cooling supply to meet the design load."
            ElseIf ReportingRadiantSupplementalOverage Then
                Return "Note that this project has rooms that may require a supplemental heat supply to meet the design load."
            ElseIf ReportingSupplementalCoolingRequired Then
                Return "Note that this project has rooms that may require a supplemental cooling supply to meet the design load."
            End If

        Else

            ' A project with no positive total load returns early, so an empty design never shows
            ' the note.
            If project.GetHeatlossSummary.TotalLoad <= Belderio.Units.UnitPower.Zero Then Return String.Empty
            ' Without cooling, the check is made once for the whole project. The project's
            ' required radiant supplement is compared against the same percentage of the project
            ' radiant load as in the room check above.
            If project.RadiantHeatingSystem.RadiantSupplementalRequired > project.GetHeatlossSummary.RadiantHeatingLoad * LoopCADAddOnBase.Settings.SupplementalWarningLimit / 100 Then
                Return "Note that this project has rooms that may require a supplemental heat supply to meet the design load."

            End If

            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Returns True when the backloss rule reports at least one design error. Snowmelt projects
    ''' check each snowmelt area; other projects check each room with the room panel rule.
    ''' </summary>
    Public Shared Function ShowBacklossCheckWarning(project As CADDocument) As Boolean
        Try

            ' Errors from all checked items are collected first, and only the count is used
            ' afterwards.
            Dim DesignErrorList As New DesignErrorCollection

            ' Only one rule runs per project, chosen by the snowmelt setting.
            If project.RadiantDesignDefaults.IsSnowMeltProject Then
                With New DesignValidation.DesignRules.SnowMeltBacklossRule
                    For Each SnowMelt In project.AllRadiantAreas.SnowMelts
                        DesignErrorList.AddRange(.Validate(SnowMelt))
                    Next
                End With
            Else
                With New DesignValidation.DesignRules.RoomPanelBacklossRule
                    For Each room In project.AllRooms
                        DesignErrorList.AddRange(.Validate(room))
                    Next
                End With
            End If


            If DesignErrorList.Count > 0 Then
                Return True
            End If
            Return False

        Catch ex As Exception
            ' A failure inside validation hides the warning rather than stopping the report.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Changes the given table report in place and returns the same instance, so a new report can
    ''' be created and formatted in one expression, as CreateSupplyReport does.
    ''' </summary>
    Public Shared Function FormatTableReport(unformattedTableReport As Reports.TableReport) As Reports.TableReport
        With unformattedTableReport
            ' The header is set both ways here, so reusing one report object for both kinds always
            ' leaves the flag correct.
            If TypeOf unformattedTableReport Is Reports.ItemTableReport Then

                'Make sure no header shows up for any Item Table Reports
                .ShowHeader = False
            Else
                .ShowHeader = True
            End If

            ' Removes the padding between cells so the wider tables fit across the page.
            .HorizontalPadding = 0 'That's tight!
            ' Both fonts are Arial at 8.25 pt, with bold for the header; each call creates new
            ' font objects.
            .DefaultCellFont = New System.Drawing.Font("Arial", 8.25, System.Drawing.FontStyle.Regular)
            .DefaultHeaderFont = New System.Drawing.Font("Arial", 8.25, System.Drawing.FontStyle.Bold)

            Return unformattedTableReport
        End With
    End Function
    ''' <summary>
    ''' Right-aligns a number in a column that is ColumnWidth characters wide. It counts in
    ''' half-character units: a digit takes two, and a comma or an added space takes one. The
    ''' padding therefore assumes spaces and commas are about half as wide as a digit.
    ''' </summary>
    Private Shared Function AddSpaceForValue(ByVal StringVal As String, ByVal ColumnWidth As Integer) As String

        ' A lone dash does not follow the normal width rule and gets two fewer half-units of
        ' padding than a full column.
        If StringVal = "-" Then
            Return Space(ColumnWidth * 2 - 2) & "-"   'This puts the unit on the same line as the other values.  The -2 aligns with field values
        End If

        ' Counts the commas by comparing the string's length before and after they are removed.
        Dim CommasInString As Integer = StringVal.Length - StringVal.Replace(",", String.Empty).Length
        Dim NonCommaNumberOfCharacters As Integer = StringVal.Length - CommasInString
        ' Example with "1,234" and a column width of 6: there is 1 comma and 4 other characters,
        ' so the text needs 4*2+1 = 9 half-units. The column has 12, which leaves 3 spaces of
        ' padding.
        Dim NumberOfCharactersToFill As Integer = NonCommaNumberOfCharacters * 2 + CommasInString
        Dim ColumnWidthInHalfCharacters As Integer = ColumnWidth * 2
        Dim SpacingInCharacters As Integer = ColumnWidthInHalfCharacters - NumberOfCharactersToFill
        ' A value wider than the column gets no padding at all. It is not cut, so it simply runs
        ' past the column edge.
        SpacingInCharacters = Math.Max(0, SpacingInCharacters)

        Dim st As String = Space(SpacingInCharacters) & StringVal

        Return st

    End Function

    ''' <summary>
    ''' Places two padded values side by side, separated by "  | ". The length argument is a string
    ''' converted with CInt, so it must hold a number or the conversion throws.
    ''' </summary>
    Public Shared Function PadValues(left As String, right As String, length As String) As String
        Return AddSpaceForValue(left, CInt(length)) & "  | " & AddSpaceForValue(right, CInt(length))
    End Function

    ''' <summary>
    ''' Returns one summary view per heated zone that actually carries heating, followed by a
    ''' project total row built from the whole document.
    ''' </summary>
    Public Shared Function GetZoneSummaryList(document As CADDocument) As ObjectModel.Collection(Of ZoneSummaryView)

        Dim SummaryCollection As New ObjectModel.Collection(Of ZoneSummaryView)

        Try
            ' Sorts the document's own zone collection, so after this call the document's zone
            ' order is by number, not only the order of this list.
            document.Zones.SortByNumber()
            For Each item As Zone In document.Zones.HeatedZones

                ' In LoopCad documents, a heated zone is listed only if it has at least one room.
                If document.DocumentType = DocumentType.LoopCad AndAlso item.Rooms.Count > 0 Then SummaryCollection.Add(New ZoneSummaryView(item))

                ' In QuickHeat documents, a zone is listed only if some quick design panel points
                ' to that same zone object; the test compares references, not names.
                If document.DocumentType = DocumentType.QuickHeat Then
                    Dim PanelOnZone As Boolean = False
                    For Each QuickPanel As QuickHeatedPanel In document.AllQuickDesignPanels
                        If QuickPanel.Zone Is item Then
                            PanelOnZone = True
                            Exit For
                        End If
                    Next
                    If PanelOnZone Then SummaryCollection.Add(New ZoneSummaryView(item))
                End If
            Next
            ' The total row is added after the loop. If an exception is swallowed earlier, the
            ' caller gets the rows collected so far and no total.
            SummaryCollection.Add(New ZoneSummaryView(document))

        Catch
        End Try
        Return SummaryCollection
    End Function

    ''' <summary>
    ''' Lists each heated room on every floorplan whose floor panel structure name equals the given
    ''' name exactly, sorted with CompareByMaxTemp.
    ''' </summary>
    Public Shared Function GetRoomHeatingSummary(document As CADDocument, PanelStructure As String) As ObjectModel.Collection(Of HeatingSystemSummaryView)

        Dim SummaryCollection As New ObjectModel.Collection(Of HeatingSystemSummaryView)
        Dim RoomList As New List(Of HeatingSystemSummaryView)

        For Each fp In document.Floorplans
            For Each room In fp.Rooms
                If room.IsHeated Then
                    ' Rooms are matched by the structure's name string, so two structures with the
                    ' same name are reported together.
                    If room.FloorRadiantPanel.RadiantPanel.PanelStructure.Name = PanelStructure Then
                        Dim RoomView As New HeatingSystemSummaryView(room)
                        RoomList.Add(RoomView)
                    End If
                End If
            Next
        Next

        ' Sorting is done on a List, because Collection has no Sort, and the items are then copied
        ' into the Collection that is returned.
        RoomList.Sort(AddressOf HeatingSystemSummaryView.CompareByMaxTemp)

        For Each Item In RoomList
            SummaryCollection.Add(Item)
        Next
        Return SummaryCollection

    End Function

    ''' <summary>
    ''' Lists the heated rooms of any floorplan whose name matches, in the floorplan's room order
    ''' and with no sort or total row. If several floorplans share the name, all of their rooms are
    ''' included.
    ''' </summary>
    Public Shared Function GetRoomHeatingSummaryOnFloorplan(document As CADDocument, Floorplan As String) As ObjectModel.Collection(Of HeatingSystemSummaryView)

        Dim SummaryCollection As New ObjectModel.Collection(Of HeatingSystemSummaryView)

        For Each fp In document.Floorplans
            If fp.Name = Floorplan Then
                For Each room In fp.Rooms
                    If room.IsHeated Then
                        Dim RoomView As New HeatingSystemSummaryView(room)
                        SummaryCollection.Add(RoomView)
                    End If
                Next
            End If
        Next
        Return SummaryCollection

    End Function


    ''' <summary>
    ''' One row per water temperature supply, in collection order and with no total row.
    ''' CreateSupplyReport uses it as its data source.
    ''' </summary>
    Public Shared Function GetWaterTempSuppySummary(document As CADDocument) As ObjectModel.Collection(Of SupplySummaryView)
        Dim SummaryCollection As New ObjectModel.Collection(Of SupplySummaryView)

        Dim Supply As SupplySummaryView

        For Each mf In document.RadiantHeatingSystem.WaterTempSupplies
            Supply = New SupplySummaryView(mf)
            SummaryCollection.Add(Supply)
        Next

        Return SummaryCollection
    End Function

    ''' <summary>
    ''' Builds the manifold rows. LoopCad documents use real manifolds; other document types get
    ''' virtual manifolds computed from the quick design panels.
    ''' </summary>
    Public Shared Function GetRHManifoldSummary(document As CADDocument) As ObjectModel.Collection(Of ManifoldSummaryView)

        Dim SummaryCollection As New ObjectModel.Collection(Of ManifoldSummaryView)
        Dim ManifoldList As New List(Of ManifoldSummaryView)
        If document.DocumentType = DocumentType.LoopCad Then

            For Each mf In document.RadiantHeatingSystem.Manifolds
                Dim circuitView As New ManifoldSummaryView(mf)
                ManifoldList.Add(circuitView)
            Next

            ' Manifolds are sorted alphanumerically on their Name property, which is named here by
            ' string, so renaming that property would break the sort.
            Call Library.SortAlphaNum.SortByAlphaNum(ManifoldList, "Name")

            For Each Item In ManifoldList
                SummaryCollection.Add(Item)
            Next
            ' Only the LoopCad branch adds a total row, which is built from the whole document.
            SummaryCollection.Add(New ManifoldSummaryView(document))
        Else

            ' All panels are computed in one call, and each manifold ID in the result becomes one
            ' virtual manifold row. These rows are neither sorted nor totalled.
            Dim result = QuickDesignRadiantCalcs.GetAllPanels(document)

            For Each manifoldID In result.ManifoldIDs
                Dim VirtualManifold As New ManifoldSummaryView(manifoldID, result)
                ManifoldList.Add(VirtualManifold)
            Next

            For Each Item In ManifoldList
                SummaryCollection.Add(Item)
            Next
        End If
        Return SummaryCollection

    End Function

    ''' <summary>
    ''' Returns one row per circuit of the manifold, ordered by circuit number, followed by a total
    ''' row.
    ''' </summary>
    Public Shared Function GetCircuitSummaryList(manifoldForSummary As Manifold) As ObjectModel.Collection(Of CircuitSummaryView)

        Dim SummaryCollection As New ObjectModel.Collection(Of CircuitSummaryView)

        ' Sorting a shallow copy leaves the manifold's own circuit order unchanged, while the
        ' circuit objects themselves are shared with the original.
        Dim circuitCollectionCopy As CircuitsCollection = manifoldForSummary.Circuits.ShallowCopy()
        circuitCollectionCopy.SortByNumber()

        For Each c In circuitCollectionCopy
            Dim circuitView As New CircuitSummaryView(c)
            SummaryCollection.Add(circuitView)
        Next

        'Add In the TOTAL row
        SummaryCollection.Add(New CircuitSummaryView(manifoldForSummary.Circuits))

        ' The total row is built from the manifold's original circuit collection, not from the
        ' sorted copy.
        Return SummaryCollection
    End Function
    ''' <summary>
    ''' Builds the heat loss table for one room in a fixed order: rows for openings and generic
    ''' walls, the exposed wall total, cold partition rows and their total, the floor by structure
    ''' type, the ceiling, skylights, and a final total. Wall rows join the distinct construction
    ''' codes and R-values into comma lists.
    ''' </summary>
    Public Shared Function GetRoomComponentSummaryList(roomForSummary As Room) As ObjectModel.Collection(Of RoomComponentSummary)
        Dim SummaryCollection As New ObjectModel.Collection(Of RoomComponentSummary)

        ' The code lookup covers the whole document. Every construction used below must be chosen
        ' by the same rules as GetConstructionLegendSummaryList, so that each lookup has an entry;
        ' change both methods together.
        Dim ConstructionCodeCollection As ConstructionCodeItemCollection = GetConstructionLegendSummaryList(roomForSummary.Document)

        ' The wall totals start at zero in fixed units, so sums work even when the room has no
        ' walls.
        Dim averageWallHeight As Belderio.Units.Measure(Of Belderio.Units.UnitLength) = 0 * Belderio.Units.UnitLength.Feet
        Dim totalWidthOfWalls As Belderio.Units.Measure(Of Belderio.Units.UnitLength) = 0 * Belderio.Units.UnitLength.Feet

        Dim wallRValuesText As String = String.Empty
        Dim wallCodesText As String = String.Empty

        Dim totalAreaOfWalls As Belderio.Units.Measure(Of Belderio.Units.UnitArea) = 0 * Belderio.Units.UnitArea.Feet2
        Dim totalWallHeatloss As Belderio.Units.Measure(Of Belderio.Units.UnitPower) = 0 * Belderio.Units.UnitPower.Btu_per_Hour

        Dim ConstructionCodes As New ObjectModel.Collection(Of String)
        ' Every unit heat loss value in this method is a component loss divided by this summary's
        ' UnitLoadArea.
        Dim heatlossSummaryOfCurrentLevel As Belderio.HeatLoss.HeatlossSummary = roomForSummary.GetHeatlossSummary

        ConstructionCodes.Clear()

        ' First pass: exposed walls that are not cold partitions. Each wall adds its above-grade
        ' loss to the total, and its construction code and R-value are added to the lists once.
        For Each Wall As Wall In roomForSummary.BoundingWalls
            If Wall.IsExposed And Wall.IsColdPartition = False Then

                If Wall.IsColdPartition = False Then totalWallHeatloss += Wall.AboveGradeHeatloss

                ' Ordinary walls always add their above-grade construction; basement walls add it
                ' only when part of the wall is above grade.
                If Wall.IsBasementWall = False Then

                    ' no accounting for sub walls on left side here...
                    If String.IsNullOrEmpty(wallCodesText) And String.IsNullOrEmpty(wallRValuesText) Then

                        ' Both texts empty means this is the first wall listed, so the texts are
                        ' set without a leading comma.
                        wallCodesText = ConstructionCodeCollection(Wall.AboveGradeConstruction).ConstructionCode
                        If Wall.IsColdPartition = False Then wallRValuesText = LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate.ValueText(Wall.AboveGradeConstruction.Rv)
                        ConstructionCodes.Add(wallCodesText)
                    Else
                        ' Codes already seen are skipped, so walls with codes W1, W2 and W1 give
                        ' "W1,W2", with the R-values listed in the same order.
                        If Not ConstructionCodes.Contains(ConstructionCodeCollection(Wall.AboveGradeConstruction).ConstructionCode) Then
                            wallCodesText += "," & ConstructionCodeCollection(Wall.AboveGradeConstruction).ConstructionCode
                            If Wall.IsColdPartition = False Then wallRValuesText += "," & LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate.ValueText(Wall.AboveGradeConstruction.Rv)
                            ConstructionCodes.Add(ConstructionCodeCollection(Wall.AboveGradeConstruction).ConstructionCode)

                        End If
                    End If

                Else
                    If Wall.HasAboveGradePortion Then
                        If String.IsNullOrEmpty(wallCodesText) And String.IsNullOrEmpty(wallRValuesText) Then
                            wallCodesText = ConstructionCodeCollection(Wall.AboveGradeConstruction).ConstructionCode
                            wallRValuesText = LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate.ValueText(Wall.AboveGradeConstruction.Rv)
                            ConstructionCodes.Add(wallCodesText)
                        Else
                            If Not ConstructionCodes.Contains(ConstructionCodeCollection(Wall.AboveGradeConstruction).ConstructionCode) Then
                                wallCodesText += "," & ConstructionCodeCollection(Wall.AboveGradeConstruction).ConstructionCode
                                wallRValuesText += "," & LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate.ValueText(Wall.AboveGradeConstruction.Rv)
                                ConstructionCodes.Add(ConstructionCodeCollection(Wall.AboveGradeConstruction).ConstructionCode)

                            End If
                        End If
                    End If
                End If

                ' add the exposed openings
                For Each WallOpening In Wall.WallOpenings
                    ' Openings without a computed heat loss get no row. Openings on basement walls
                    ' are listed too.
                    If Not WallOpening.Heatloss Is Nothing Then
                        ' Each opening is its own row, added ahead of the exposed wall total row,
                        ' and its unit loss divides by the room's UnitLoadArea.
                        Dim ocSummary As New RoomComponentSummary(WallOpening.Name, WallOpening.Height, WallOpening.Width, WallOpening.Construction.Rv, ConstructionCodeCollection(WallOpening.Construction).ConstructionCode, WallOpening.Area, WallOpening.Heatloss, WallOpening.Heatloss / heatlossSummaryOfCurrentLevel.UnitLoadArea)
                        SummaryCollection.Add(ocSummary)
                    End If
                Next
            End If
        Next

        'Add the generic walls and windows so they show up in the Wall Summaries
        For Each gw In roomForSummary.AdditionalHeatlossSurfaces.Walls
            ' Generic walls and their windows get one row each and do not go into the exposed wall
            ' total.
            Dim gwSummary As New RoomComponentSummary("Wall", gw.AverageHeight, gw.Length, gw.Construction.Rv, ConstructionCodeCollection(gw.Construction).ConstructionCode, gw.NetArea, gw.HeatLoss, gw.HeatLoss / heatlossSummaryOfCurrentLevel.UnitLoadArea)
            SummaryCollection.Add(gwSummary)

            For Each gwin In gw.Windows
                If gwin.Heatloss IsNot Nothing Then
                    Dim gwinSummary As New RoomComponentSummary("Window", gwin.Height, gwin.Width, gwin.Construction.Rv, ConstructionCodeCollection(gwin.Construction).ConstructionCode, gwin.Area, gwin.Heatloss, gwin.Heatloss / heatlossSummaryOfCurrentLevel.UnitLoadArea)
                    SummaryCollection.Add(gwinSummary)
                End If
            Next
        Next

        ' add the exposed exterior walls to the table
        If roomForSummary.ExteriorWalls.Count > 0 Then

            ' The width, area and height in the total row come from the exterior wall collection,
            ' while the heat loss and the code lists come from the loop above.
            totalWidthOfWalls = roomForSummary.ExteriorWalls.ExposedLength
            totalAreaOfWalls = roomForSummary.ExteriorWalls.TotalNetExposedAreaAboveGradeLine
            averageWallHeight = roomForSummary.ExteriorWalls.AverageExposedWallHeightAboveGrade

            ' create the wall component item
            Dim ecSummary As New RoomComponentSummary("Exposed Walls Above Grade", averageWallHeight, totalWidthOfWalls, wallRValuesText, wallCodesText, totalAreaOfWalls, totalWallHeatloss, totalWallHeatloss / heatlossSummaryOfCurrentLevel.UnitLoadArea)
            ' This row is added only when the room has exterior walls, even though openings from
            ' that loop may already have been added.
            SummaryCollection.Add(ecSummary)

        End If

        ' The totals and code lists are reset here so that exterior wall codes do not carry over
        ' into the cold partition row.
        totalWallHeatloss = 0 * Belderio.Units.UnitPower.Btu_per_Hour
        wallCodesText = String.Empty
        wallRValuesText = String.Empty
        ConstructionCodes.Clear()

        ' Second pass over cold partition walls, using the same code and R-value rules as the
        ' first pass.
        For Each Wall As Wall In roomForSummary.ColdPartitionWalls

            ' Cold partition heat loss is counted only for heated rooms; an unheated room's row
            ' shows a zero load.
            If roomForSummary.IsHeated Then totalWallHeatloss += Wall.AboveGradeHeatloss

            If Wall.IsBasementWall = False Then

                ' no accounting for sub walls on left side here...
                If String.IsNullOrEmpty(wallCodesText) And String.IsNullOrEmpty(wallRValuesText) Then

                    wallCodesText = ConstructionCodeCollection(Wall.AboveGradeConstruction).ConstructionCode
                    wallRValuesText = LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate.ValueText(Wall.AboveGradeConstruction.Rv)
                    ConstructionCodes.Add(wallCodesText)
                Else
                    If Not ConstructionCodes.Contains(ConstructionCodeCollection(Wall.AboveGradeConstruction).ConstructionCode) Then
                        wallCodesText += "," & ConstructionCodeCollection(Wall.AboveGradeConstruction).ConstructionCode
                        wallRValuesText += "," & LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate.ValueText(Wall.AboveGradeConstruction.Rv)
                        ConstructionCodes.Add(ConstructionCodeCollection(Wall.AboveGradeConstruction).ConstructionCode)

                    End If
                End If

            Else
                If Wall.HasAboveGradePortion Then
                    If String.IsNullOrEmpty(wallCodesText) And String.IsNullOrEmpty(wallRValuesText) Then
                        wallCodesText = ConstructionCodeCollection(Wall.AboveGradeConstruction).ConstructionCode
                        wallRValuesText = LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate.ValueText(Wall.AboveGradeConstruction.Rv)
                        ConstructionCodes.Add(wallCodesText)
                    Else
                        If Not ConstructionCodes.Contains(ConstructionCodeCollection(Wall.AboveGradeConstruction).ConstructionCode) Then
                            wallCodesText += "," & ConstructionCodeCollection(Wall.AboveGradeConstruction).ConstructionCode
                            wallRValuesText += "," & LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate.ValueText(Wall.AboveGradeConstruction.Rv)
                            ConstructionCodes.Add(ConstructionCodeCollection(Wall.AboveGradeConstruction).ConstructionCode)

                        End If
                    End If
                End If
            End If

            ' add the cold partition openings
            For Each WallOpening In Wall.WallOpenings
                If Not WallOpening.Heatloss Is Nothing Then
                    Dim ocSummary As New RoomComponentSummary(WallOpening.Name, WallOpening.Height, WallOpening.Width, WallOpening.Construction.Rv, ConstructionCodeCollection(WallOpening.Construction).ConstructionCode, WallOpening.Area, WallOpening.Heatloss, WallOpening.Heatloss / heatlossSummaryOfCurrentLevel.UnitLoadArea)
                    SummaryCollection.Add(ocSummary)
                End If
            Next
        Next

        ' The cold partition total row is added only when such walls exist, with sizes taken from
        ' the collection's own properties.
        If roomForSummary.ColdPartitionWalls.Count > 0 Then

            totalWidthOfWalls = roomForSummary.ColdPartitionWalls.ColdPartitionLength
            totalAreaOfWalls = roomForSummary.ColdPartitionWalls.ColdPartitionArea
            averageWallHeight = roomForSummary.ColdPartitionWalls.ColdPartitionAverageHeight

            ' create the wall component item
            Dim ecSummary As New RoomComponentSummary("Cold Partition Walls", averageWallHeight, totalWidthOfWalls, wallRValuesText, wallCodesText, totalAreaOfWalls, totalWallHeatloss, totalWallHeatloss / heatlossSummaryOfCurrentLevel.UnitLoadArea)
            SummaryCollection.Add(ecSummary)

        End If

        ' Used only in the basement case, where below-grade wall loss is folded into the floor
        ' row.
        Dim totalHeatlossOfBelowGradeWall As Belderio.Units.Measure(Of Belderio.Units.UnitPower) = 0 * Belderio.Units.UnitPower.Btu_per_Hour

        ' create the component row based on the structure type
        Select Case roomForSummary.StructureType
            ' The floor row uses the radiant panel's structure for radiant rooms and the floor
            ' construction otherwise; load and unit load come straight from the heat loss summary.
            Case Heatloss.FloorplanStructureType.AbovePartiallyEnclosedSpace, Heatloss.FloorplanStructureType.Floating
                If roomForSummary.HeatingType = Belderio.HeatLoss.HeatingType.Radiant Then
                    Dim cSummary As New RoomComponentSummary("Floor", Nothing, Nothing, ConstructionCodeCollection(roomForSummary.FloorRadiantPanel.RadiantPanel.PanelStructure).RV, ConstructionCodeCollection(roomForSummary.FloorRadiantPanel.RadiantPanel.PanelStructure).ConstructionCode, heatlossSummaryOfCurrentLevel.Area, heatlossSummaryOfCurrentLevel.TotalFloorLoad, heatlossSummaryOfCurrentLevel.TotalFloorLoadUnit)
                    SummaryCollection.Add(cSummary)
                Else
                    Dim cSummary As New RoomComponentSummary("Floor", Nothing, Nothing, ConstructionCodeCollection(roomForSummary.FloorConstruction).RV, ConstructionCodeCollection(roomForSummary.FloorConstruction).ConstructionCode, heatlossSummaryOfCurrentLevel.Area, heatlossSummaryOfCurrentLevel.TotalFloorLoad, heatlossSummaryOfCurrentLevel.TotalFloorLoadUnit)
                    SummaryCollection.Add(cSummary)

                End If

            ' Slabs are described through an adapter chosen by the foundation loss model, and the
            ' adapter's StructureTypeText becomes the row name.
            Case Heatloss.FloorplanStructureType.Slab, Heatloss.FloorplanStructureType.SlabOnGrade
                If roomForSummary.Document.DesignSettings.FoundationLossModel = FoundationLossModel.CSA Then
                    Dim slabAdapter As New Belderio.HeatLoss.CSASlabConstructionAdapter(roomForSummary.CSASlabFoundation)
                    Dim cSummary As New RoomComponentSummary(slabAdapter.StructureTypeText, Nothing, Nothing, ConstructionCodeCollection(slabAdapter).RV, ConstructionCodeCollection(slabAdapter).ConstructionCode, heatlossSummaryOfCurrentLevel.Area, heatlossSummaryOfCurrentLevel.TotalFloorLoad, heatlossSummaryOfCurrentLevel.TotalFloorLoadUnit)
                    SummaryCollection.Add(cSummary)
                Else
                    Dim slabAdapter As New Belderio.HeatLoss.SlabConstructionAdapter(roomForSummary.Slab)
                    Dim cSummary As New RoomComponentSummary(slabAdapter.StructureTypeText, Nothing, Nothing, ConstructionCodeCollection(slabAdapter).RV, ConstructionCodeCollection(slabAdapter).ConstructionCode, heatlossSummaryOfCurrentLevel.Area, heatlossSummaryOfCurrentLevel.TotalFloorLoad, heatlossSummaryOfCurrentLevel.TotalFloorLoadUnit)
                    SummaryCollection.Add(cSummary)
                End If

            ' Basement rows add every exterior wall's below-grade loss to the floor load and
            ' recompute the unit load from that sum. For example, a floor of 3,000 plus walls of
            ' 1,500 over a unit area of 1,000 gives 4.5.
            Case Heatloss.FloorplanStructureType.BelowPartiallyEnclosedSpace, Heatloss.FloorplanStructureType.Basement
                For Each wall In roomForSummary.ExteriorWalls
                    totalHeatlossOfBelowGradeWall += wall.BelowGradeHeatloss
                Next
                If roomForSummary.Document.DesignSettings.FoundationLossModel = FoundationLossModel.CSA Then
                    Dim basementAdapter As New Belderio.HeatLoss.CSABasementConstructionAdapter(roomForSummary.CSABasementFoundation)
                    Dim cSummary As New RoomComponentSummary(basementAdapter.StructureTypeText, Nothing, Nothing, ConstructionCodeCollection(basementAdapter).RV, ConstructionCodeCollection(basementAdapter).ConstructionCode, heatlossSummaryOfCurrentLevel.Area, heatlossSummaryOfCurrentLevel.TotalFloorLoad + totalHeatlossOfBelowGradeWall, (heatlossSummaryOfCurrentLevel.TotalFloorLoad + totalHeatlossOfBelowGradeWall) / heatlossSummaryOfCurrentLevel.UnitLoadArea)
                    SummaryCollection.Add(cSummary)
                Else
                    Dim basementAdapter As New Belderio.HeatLoss.BasementConstructionAdapter(roomForSummary.Basement)
                    Dim cSummary As New RoomComponentSummary(basementAdapter.StructureTypeText, Nothing, Nothing, ConstructionCodeCollection(basementAdapter).RV, ConstructionCodeCollection(basementAdapter).ConstructionCode, heatlossSummaryOfCurrentLevel.Area, heatlossSummaryOfCurrentLevel.TotalFloorLoad + totalHeatlossOfBelowGradeWall, (heatlossSummaryOfCurrentLevel.TotalFloorLoad + totalHeatlossOfBelowGradeWall) / heatlossSummaryOfCurrentLevel.UnitLoadArea)
                    SummaryCollection.Add(cSummary)
                End If
            ' Unheated spaces get no floor row.
            Case Heatloss.FloorplanStructureType.UnheatedSpace


        End Select


        ' create the ceiling component item
        Dim ciSummary As New RoomComponentSummary("Exposed Ceiling", Nothing, Nothing, ConstructionCodeCollection(roomForSummary.CeilingConstruction).RV, ConstructionCodeCollection(roomForSummary.CeilingConstruction).ConstructionCode, roomForSummary.GrossExposedCeilingArea, heatlossSummaryOfCurrentLevel.CeilingLoss, heatlossSummaryOfCurrentLevel.CeilingLossUnit)
        ' The ceiling row is added whatever the structure type, using the summary's ceiling loss
        ' values.
        SummaryCollection.Add(ciSummary)

        ' add the skylights
        For Each sl In roomForSummary.Skylights
            ' Skylights of 0.1 ft² or less are left out, the same threshold the legend uses, so
            ' every listed skylight has a code.
            If sl.Area > 0.1 * Belderio.Units.UnitArea.Feet2 Then
                Dim slSummary As New RoomComponentSummary(sl.Name, Nothing, Nothing, sl.Construction.Rv, ConstructionCodeCollection(sl.Construction).ConstructionCode, sl.Area, sl.Heatloss, sl.Heatloss / heatlossSummaryOfCurrentLevel.UnitLoadArea)
                SummaryCollection.Add(slSummary)
            End If
        Next

        ' add total summary line
        Dim tSummary As New RoomComponentSummary("Total", Nothing, Nothing, "", "", Nothing, heatlossSummaryOfCurrentLevel.TotalComponentLoad, heatlossSummaryOfCurrentLevel.TotalComponentLoadUnit)
        ' The total comes from the summary's TotalComponentLoad, not from adding up the rows
        ' above.
        SummaryCollection.Add(tSummary)

        Return SummaryCollection

    End Function

    ''' <summary>
    ''' Collects every construction shown in room reports across all floorplans, then wraps them in
    ''' the code item collection that assigns the codes the tables look up.
    ''' </summary>
    Public Shared Function GetConstructionLegendSummaryList(document As CADDocument) As ConstructionCodeItemCollection
        Dim constrCollection As New Heatloss.IBuildingConstructionCollection

        For Each fp In document.Floorplans
            For Each r In fp.Rooms

                For Each Wall As Wall In r.BoundingWalls
                    ' Walls count if they are exposed or cold partitions, a wider rule than the
                    ' component table, which splits these walls into two passes.
                    If Wall.IsColdPartition Or Wall.IsExposed Then
                        ' A basement wall adds its room's basement construction, using the adapter
                        ' for the current foundation loss model, and adds its above-grade
                        ' construction only when part of the wall is above grade.
                        If Wall.IsBasementWall = False Then
                            constrCollection.Add(Wall.AboveGradeConstruction)
                        Else
                            If document.DesignSettings.FoundationLossModel = FoundationLossModel.CSA Then
                                constrCollection.Add(New Belderio.HeatLoss.CSABasementConstructionAdapter(r.CSABasementFoundation))
                            Else
                                constrCollection.Add(New Belderio.HeatLoss.BasementConstructionAdapter(r.Basement))
                            End If

                            If Wall.HasAboveGradePortion Then
                                constrCollection.Add(Wall.AboveGradeConstruction)
                            End If
                        End If

                        ' Opening constructions are collected for every counted wall.
                        For Each wOpening In Wall.WallOpenings
                            constrCollection.Add(wOpening.Construction)
                        Next

                    End If
                Next

                ' Generic surfaces add their wall and window constructions, matching the rows
                ' added for them in the component table.
                For Each wall In r.AdditionalHeatlossSurfaces.Walls
                    constrCollection.Add(wall.Construction)
                    For Each window In wall.Windows
                        constrCollection.Add(window.Construction)
                    Next
                Next

                ' add floor to the component collection
                Select Case r.StructureType
                    ' Floor selection repeats the component table's structure type cases, so each
                    ' floor row has its code.
                    Case Heatloss.FloorplanStructureType.AbovePartiallyEnclosedSpace, Heatloss.FloorplanStructureType.Floating
                        If r.HeatingType = Belderio.HeatLoss.HeatingType.Radiant Then
                            constrCollection.Add(r.RadiantPanel.RadiantPanel.PanelStructure)
                        Else
                            constrCollection.Add(r.FloorConstruction)
                        End If
                    Case Heatloss.FloorplanStructureType.Slab, Heatloss.FloorplanStructureType.SlabOnGrade
                        If document.DesignSettings.FoundationLossModel = FoundationLossModel.CSA Then
                            constrCollection.Add(New Belderio.HeatLoss.CSASlabConstructionAdapter(r.CSASlabFoundation))
                        Else
                            constrCollection.Add(New Belderio.HeatLoss.SlabConstructionAdapter(r.Slab))
                        End If
                    Case Heatloss.FloorplanStructureType.BelowPartiallyEnclosedSpace, Heatloss.FloorplanStructureType.Basement
                        If document.DesignSettings.FoundationLossModel = FoundationLossModel.CSA Then
                            constrCollection.Add(New Belderio.HeatLoss.CSABasementConstructionAdapter(r.CSABasementFoundation))
                        Else
                            constrCollection.Add(New Belderio.HeatLoss.BasementConstructionAdapter(r.Basement))
                        End If
                    ' Unheated spaces add no floor construction.
                    Case Heatloss.FloorplanStructureType.UnheatedSpace

                End Select

                ' add the ceiling and skylight
                constrCollection.Add(r.CeilingConstruction)
                ' Ceilings are always added; skylights only above 0.1 ft², matching the component
                ' rows.
                For Each sl In r.Skylights
                    If sl.Area > 0.1 * Belderio.Units.UnitArea.Feet2 Then constrCollection.Add(sl.Construction)
                Next
            Next
        Next

        Return New ConstructionCodeItemCollection(constrCollection)

    End Function
    ''' <summary>
    ''' One row per floorplan followed by a document total row.
    ''' </summary>
    Public Shared Function GetFloorplanSummaryList(document As CADDocument) As ObjectModel.Collection(Of FloorplanSummaryView)

        Dim SummaryCollection As New ObjectModel.Collection(Of FloorplanSummaryView)

        For Each item As FloorplanDrawing In document.Floorplans
            SummaryCollection.Add(New FloorplanSummaryView(item))
        Next
        SummaryCollection.Add(New FloorplanSummaryView(document))
        Return SummaryCollection

    End Function

    ''' <summary>
    ''' Heat loss summaries per floorplan plus the document's own summary as the last row.
    ''' </summary>
    Public Shared Function GetFloorplanHeatlosSummaryList(document As CADDocument) As HeatlossSummaryViewCollection

        Dim SummaryCollection As New HeatlossSummaryViewCollection

        For Each item As FloorplanDrawing In document.Floorplans
            SummaryCollection.Add(New HeatlossSummaryView(item.GetHeatlossSummary))
        Next
        SummaryCollection.Add(New HeatlossSummaryView(document.GetHeatlossSummary))

        Return SummaryCollection

    End Function

    ''' <summary>
    ''' Quick design counterpart of the room component table. Rows appear only for components with
    ''' positive loss, because quick design areas carry loss and area totals instead of wall
    ''' objects. Codes come from GetQuickDesignAreaConstructionLegendSummaryList, which uses the
    ''' same positive-loss tests.
    ''' </summary>
    Public Shared Function GetQuickDesignAreaComponentSummaryList(roomForSummary As QuickDesignArea) As ObjectModel.Collection(Of RoomComponentSummary)
        Dim SummaryCollection As New ObjectModel.Collection(Of RoomComponentSummary)

        ' The quick design legend is built over the whole document, like the room version.
        Dim ConstructionCodeCollection As ConstructionCodeItemCollection = GetQuickDesignAreaConstructionLegendSummaryList(roomForSummary.Document)

        Dim ConstructionCodes As New ObjectModel.Collection(Of String)
        Dim heatlossSummaryOfCurrentLevel As Belderio.HeatLoss.HeatlossSummary = roomForSummary.GetHeatlossSummary

        ConstructionCodes.Clear()

        ' Positive loss is the only condition for a row, so a component with zero loss is missing
        ' from the table rather than shown as zero.
        If roomForSummary.WindowLoss > Belderio.Units.UnitPower.Zero Then
            Dim w As New RoomComponentSummary("Window", Nothing, Nothing,
                                              roomForSummary.Constructions.Window.Rv, ConstructionCodeCollection(roomForSummary.Constructions.Window).ConstructionCode, roomForSummary.WindowArea,
                                              roomForSummary.WindowLoss, roomForSummary.WindowLoss / heatlossSummaryOfCurrentLevel.UnitLoadArea)
            SummaryCollection.Add(w)
        End If
        If roomForSummary.DoorLoss > Belderio.Units.UnitPower.Zero Then
            Dim d As New RoomComponentSummary("Door", Nothing, Nothing,
                                              roomForSummary.Constructions.Door.Rv, ConstructionCodeCollection(roomForSummary.Constructions.Door).ConstructionCode, roomForSummary.DoorArea,
                                              roomForSummary.DoorLoss, roomForSummary.DoorLoss / heatlossSummaryOfCurrentLevel.UnitLoadArea)
            SummaryCollection.Add(d)
        End If

        ' A single exposed wall row uses the area's one wall construction, so there is no comma
        ' list of codes here.
        If roomForSummary.AboveGradeWallLoss > Belderio.Units.UnitPower.Zero Then
            ' create the wall component item
            Dim ecSummary As New RoomComponentSummary("Exposed Walls Above Grade", Nothing, Nothing, roomForSummary.Constructions.Wall.Rv,
                    ConstructionCodeCollection(roomForSummary.Constructions.Wall).ConstructionCode, roomForSummary.AboveGradeExposedWallArea, roomForSummary.AboveGradeWallLoss, roomForSummary.AboveGradeWallLoss / heatlossSummaryOfCurrentLevel.UnitLoadArea)
            SummaryCollection.Add(ecSummary)
        End If

        ' create the component row based on the structure type
        Select Case roomForSummary.StructureType
            ' A floor row for this structure type appears only for radiant areas and uses the
            ' heating panel's structure.
            Case Heatloss.FloorplanStructureType.AbovePartiallyEnclosedSpace

                If roomForSummary.HeatingType = Belderio.HeatLoss.HeatingType.Radiant Then
                    Dim cSummary As New RoomComponentSummary("Floor", Nothing, Nothing, ConstructionCodeCollection(roomForSummary.FloorHeatingPanel.RadiantPanel.PanelStructure).RV, ConstructionCodeCollection(roomForSummary.FloorHeatingPanel.RadiantPanel.PanelStructure).ConstructionCode, heatlossSummaryOfCurrentLevel.Area, heatlossSummaryOfCurrentLevel.TotalFloorLoad, heatlossSummaryOfCurrentLevel.TotalFloorLoadUnit)
                    SummaryCollection.Add(cSummary)
                End If

            Case Heatloss.FloorplanStructureType.Slab
                If roomForSummary.Document.DesignSettings.FoundationLossModel = FoundationLossModel.CSA Then
                    Dim slabAdapter As New Belderio.HeatLoss.CSASlabConstructionAdapter(roomForSummary.Constructions.CSASlabFoundation)
                    Dim cSummary As New RoomComponentSummary(slabAdapter.StructureTypeText, Nothing, Nothing, ConstructionCodeCollection(slabAdapter).RV, ConstructionCodeCollection(slabAdapter).ConstructionCode, heatlossSummaryOfCurrentLevel.Area, heatlossSummaryOfCurrentLevel.TotalFloorLoad, heatlossSummaryOfCurrentLevel.TotalFloorLoadUnit)
                    SummaryCollection.Add(cSummary)
                Else
                    Dim slabAdapter As New Belderio.HeatLoss.SlabConstructionAdapter(roomForSummary.Constructions.CSASlab)
                    Dim cSummary As New RoomComponentSummary(slabAdapter.StructureTypeText, Nothing, Nothing, ConstructionCodeCollection(slabAdapter).RV, ConstructionCodeCollection(slabAdapter).ConstructionCode, heatlossSummaryOfCurrentLevel.Area, heatlossSummaryOfCurrentLevel.TotalFloorLoad, heatlossSummaryOfCurrentLevel.TotalFloorLoadUnit)
                    SummaryCollection.Add(cSummary)
                End If

            ' Below-grade wall loss is added to the floor load here, as in the room version, with
            ' the unit load recomputed from the sum.
            Case Heatloss.FloorplanStructureType.BelowPartiallyEnclosedSpace

                If roomForSummary.Document.DesignSettings.FoundationLossModel = FoundationLossModel.CSA Then
                    Dim basementAdapter As New Belderio.HeatLoss.CSABasementConstructionAdapter(roomForSummary.Constructions.CSABasementFoundation)
                    Dim cSummary As New RoomComponentSummary(basementAdapter.StructureTypeText, Nothing, Nothing, ConstructionCodeCollection(basementAdapter).RV, ConstructionCodeCollection(basementAdapter).ConstructionCode, heatlossSummaryOfCurrentLevel.Area, heatlossSummaryOfCurrentLevel.TotalFloorLoad + roomForSummary.BelowGradeWallLoss, (heatlossSummaryOfCurrentLevel.TotalFloorLoad + roomForSummary.BelowGradeWallLoss) / heatlossSummaryOfCurrentLevel.UnitLoadArea)
                    SummaryCollection.Add(cSummary)
                Else
                    Dim basementAdapter As New Belderio.HeatLoss.BasementConstructionAdapter(roomForSummary.Constructions.CSABasement)
                    Dim cSummary As New RoomComponentSummary(basementAdapter.StructureTypeText, Nothing, Nothing, ConstructionCodeCollection(basementAdapter).RV, ConstructionCodeCollection(basementAdapter).ConstructionCode, heatlossSummaryOfCurrentLevel.Area, heatlossSummaryOfCurrentLevel.TotalFloorLoad + roomForSummary.BelowGradeWallLoss, (heatlossSummaryOfCurrentLevel.TotalFloorLoad + roomForSummary.BelowGradeWallLoss) / heatlossSummaryOfCurrentLevel.UnitLoadArea)
                    SummaryCollection.Add(cSummary)
                End If
            ' Unheated spaces get no floor row.
            Case Heatloss.FloorplanStructureType.UnheatedSpace


        End Select


        ' create the ceiling component item

        If roomForSummary.CeilingLoss > Belderio.Units.UnitPower.Zero Then
            ' Unlike the room version, the ceiling row is skipped when the ceiling loss is not
            ' positive, and its area is the net ceiling area.
            Dim ciSummary As New RoomComponentSummary("Exposed Ceiling", Nothing, Nothing, ConstructionCodeCollection(roomForSummary.Constructions.Roof).RV, ConstructionCodeCollection(roomForSummary.Constructions.Roof).ConstructionCode, roomForSummary.NetCeilingArea, heatlossSummaryOfCurrentLevel.CeilingLoss, heatlossSummaryOfCurrentLevel.CeilingLossUnit)
            SummaryCollection.Add(ciSummary)
        End If


        ' One combined skylight row uses the area's skylight construction and totals.
        If roomForSummary.SkylightLoss > Belderio.Units.UnitPower.Zero Then
            Dim s As New RoomComponentSummary("Skylight", Nothing, Nothing,
                                              roomForSummary.Constructions.Skylight.Rv, ConstructionCodeCollection(roomForSummary.Constructions.Skylight).ConstructionCode, roomForSummary.SkylightArea,
                                              roomForSummary.SkylightLoss, roomForSummary.SkylightLoss / heatlossSummaryOfCurrentLevel.UnitLoadArea)
            SummaryCollection.Add(s)
        End If

        ' add total summary line
        Dim tSummary As New RoomComponentSummary("Total", Nothing, Nothing, "", "", Nothing, heatlossSummaryOfCurrentLevel.TotalComponentLoad, heatlossSummaryOfCurrentLevel.TotalComponentLoadUnit)
        ' The total comes from the summary's TotalComponentLoad, as in the room table.
        SummaryCollection.Add(tSummary)

        Return SummaryCollection

    End Function

    ''' <summary>
    ''' Collects the constructions of every quick design area on every floorplan, using the same
    ''' positive-loss tests as the quick design component rows.
    ''' </summary>
    Public Shared Function GetQuickDesignAreaConstructionLegendSummaryList(document As CADDocument) As ConstructionCodeItemCollection
        Dim constrCollection As New Heatloss.IBuildingConstructionCollection

        For Each fp In document.Floorplans
            For Each r As QuickDesignArea In fp.QuickDesignAreas
                ' Each construction is added only when its loss is positive, matching when the
                ' component table creates a row.
                If r.AboveGradeWallLoss > Belderio.Units.UnitPower.Zero Then constrCollection.Add(r.Constructions.Wall)
                ' Below-grade wall loss adds the basement construction, using the adapter for the
                ' active foundation loss model.
                If r.BelowGradeWallLoss > Belderio.Units.UnitPower.Zero Then
                    If document.DesignSettings.FoundationLossModel = FoundationLossModel.CSA Then
                        constrCollection.Add(New Belderio.HeatLoss.CSABasementConstructionAdapter(r.Constructions.CSABasementFoundation))
                    Else
                        constrCollection.Add(New Belderio.HeatLoss.BasementConstructionAdapter(r.Constructions.CSABasement))
                    End If
                End If
                If r.DoorLoss > Belderio.Units.UnitPower.Zero Then constrCollection.Add(r.Constructions.Door)
                If r.WindowLoss > Belderio.Units.UnitPower.Zero Then constrCollection.Add(r.Constructions.Window)


                ' add floor to the component collection
                Select Case r.StructureType
                    ' The panel structure is added for this structure type even for non-radiant
                    ' areas, a wider rule than the component table, which adds that row only for
                    ' radiant heating.
                    Case Heatloss.FloorplanStructureType.AbovePartiallyEnclosedSpace

                        constrCollection.Add(r.FloorHeatingPanel.RadiantPanel.PanelStructure)

                    Case Heatloss.FloorplanStructureType.Slab
                        If document.DesignSettings.FoundationLossModel = FoundationLossModel.CSA Then
                            constrCollection.Add(New Belderio.HeatLoss.CSASlabConstructionAdapter(r.Constructions.CSASlabFoundation))
                        Else
                            constrCollection.Add(New Belderio.HeatLoss.SlabConstructionAdapter(r.Constructions.CSASlab))
                        End If
                    Case Heatloss.FloorplanStructureType.BelowPartiallyEnclosedSpace
                        If document.DesignSettings.FoundationLossModel = FoundationLossModel.CSA Then
                            constrCollection.Add(New Belderio.HeatLoss.CSABasementConstructionAdapter(r.Constructions.CSABasementFoundation))
                        Else
                            constrCollection.Add(New Belderio.HeatLoss.BasementConstructionAdapter(r.Constructions.CSABasement))
                        End If

                    Case Heatloss.FloorplanStructureType.UnheatedSpace

                End Select

                ' add the ceiling and skylight
                constrCollection.Add(r.Constructions.Roof)
                ' The roof is added unconditionally, while skylights need positive loss.
                If r.SkylightLoss > Belderio.Units.UnitPower.Zero Then constrCollection.Add(r.Constructions.Skylight)


            Next
        Next

        ' Codes are assigned by the wrapping collection from what was gathered here.
        Return New ConstructionCodeItemCollection(constrCollection)

    End Function


#End Region


#Region "REPORTS"

    ''' <summary>
    ''' Builds the supply table report: the table is formatted first, then the supply summary rows
    ''' are bound, columns are added, and the report is generated at the given width.
    ''' </summary>
    Public Shared Function CreateSupplyReport(proj As CADDocument, width As Double) As DataDynamics.ActiveReports.ActiveReport

        Dim tr As Belderio.Reports.TableReport = FormatTableReport(New Belderio.Reports.TableReport())

        With tr
            ' The second argument of each AddColumn names the SupplySummaryView property bound to
            ' that column, so renaming a property means updating it here.
            .DataSource = GetWaterTempSuppySummary(proj)
            .AddColumn("Name", "Name", DataDynamics.ActiveReports.TextAlignment.Left)
            ' Drawing-only projects show only name, circuit and zone counts, because they have no
            ' calculated temperatures, flows or loads.
            If Not proj.DesignSettings.DrawingOnly Then
                .AddColumn("Temp", "Temperature", DataDynamics.ActiveReports.TextAlignment.Center)
                .AddColumn("Total Flow", "TotalFlow", DataDynamics.ActiveReports.TextAlignment.Center)
                ' The superscript one in this header refers to the footnote set below, and both
                ' are added only when not drawing-only.
                .AddColumn("Head Loss¹", "MaxHeadLoss", DataDynamics.ActiveReports.TextAlignment.Center)
                .AddColumn("Load", "TotalLoad", DataDynamics.ActiveReports.TextAlignment.Center)
            End If
            .AddColumn("# Circuits", "NumCircuits", DataDynamics.ActiveReports.TextAlignment.Center)
            ' The zone count column is left out for quick design and snowmelt projects.
            If proj.RadiantQuickDesign = False And proj.RadiantDesignDefaults.IsSnowMeltProject = False Then
                .AddColumn("# Zones", "NumZones", DataDynamics.ActiveReports.TextAlignment.Center)
            End If

            ' The minimum column width and the requested width are given to the table, which sizes
            ' its columns to fit.
            .MinimumColumnWidth = 0.1
            .AutoSizeWidth = width
            If Not proj.DesignSettings.DrawingOnly Then .Footnote = "(1) Head loss includes manifolds, circuits, and supply/return piping if specified, may also contain control valve losses."
            ' GenerateReport is called last, after the data source, columns, widths and footnote
            ' are set, so that all of them are in the generated report.
            Return .GenerateReport()
        End With
    End Function

#End Region

End Class
