Imports System.Text
Imports System.Net
Imports Belderio.Units
Imports Belderio.HeatLoss.CSA
Imports Belderio.HeatLoss.CSA2012.AIM2
Imports Belderio.HeatLoss.CSA2012.Basements

Namespace Belderio.HeatLoss.CSA2012
    ''' <summary>
    ''' Moves a CSA F280-M90 project's inputs to CSA F280-12: foundations, air leakage and the
    ''' design location, with HTML notes of what each became.
    ''' </summary>
    Public NotInheritable Class CSA2012Converter
        Private Sub New()
        End Sub

        ''' <summary>
        ''' A basement's F280-12 settings: its wall insulation down to its configuration's depth
        ''' (0.6 m for the partial tables) and its floor insulation.
        ''' </summary>
        Public Shared Function BasementSettings(basement As CSABasement) As CSABasementSettings
            Dim s As New CSABasementSettings With {.Description = basement.Description}
            If basement.HasWallInsulation Then
                s.WallInsulation = basement.WallInsulation
                If basement.BasementTable.WallPlacement = InsulationPlacement.Partial Then s.InsulationDepth = 0.6 * UnitLength.Meters
            End If
            s.FloorInsulation = If(basement.FloorInsulation, 0.0 * UnitRValue.R)
            Return s
        End Function

        ''' <summary>A slab's F280-12 settings: its insulation at the edge, or under the floor for a whole-slab table.</summary>
        Public Shared Function BasementSettings(slab As CSASlab) As CSASlabSettings
            Dim s As New CSASlabSettings With {.Description = slab.Description}
            Dim placement = If(slab.SlabTable Is Nothing, InsulationPlacement.None, slab.SlabTable.UnderFloor)
            Dim r = If(slab.Insulation, 0.0 * UnitRValue.R)
            Select Case placement
                Case InsulationPlacement.Full : s.FloorInsulation = r
                Case InsulationPlacement.Partial : s.EdgeInsulation = r
            End Select
            Return s
        End Function

        ''' <summary>F280-12 air leakage inputs for F280-M90 ones: tightness, storeys and exposure carried over.</summary>
        Public Shared Function InfiltrationSettings(csa As CSAInfiltrationSettings) As AIM2Settings
            Dim a As New AIM2Settings
            If csa Is Nothing Then Return a
            Select Case csa.BuildingCategory
                Case CSABuildingCategory.Tight : a.BuildingAirTightness = AIM2Settings.AirTightness.EnergyTight
                Case CSABuildingCategory.Loose : a.BuildingAirTightness = AIM2Settings.AirTightness.Loose
                Case Else : a.BuildingAirTightness = AIM2Settings.AirTightness.Average
            End Select
            Select Case csa.StoreyCategory
                Case CSAStoreyCategory.One : a.NumStories = AIM2Settings.NumberOfStories.OneStory
                Case CSAStoreyCategory.Two : a.NumStories = AIM2Settings.NumberOfStories.TwoStory
                Case Else : a.NumStories = AIM2Settings.NumberOfStories.ThreeStory
            End Select
            Select Case csa.BuildingType
                Case CSABuildingType.SemiDetached : a.ProjectBuildingType = AIM2Settings.BuildingType.SemiDetached
                Case CSABuildingType.Row : a.ProjectBuildingType = AIM2Settings.BuildingType.RowMiddle
                Case Else : a.ProjectBuildingType = AIM2Settings.BuildingType.Detached
            End Select
            Select Case csa.ExposureCategory
                Case CSAExposureCategory.Sheltered : a.WallsShielding = AIM2Settings.Shielding.Sheltered
                Case CSAExposureCategory.Exposed : a.WallsShielding = AIM2Settings.Shielding.Exposed
                Case Else : a.WallsShielding = AIM2Settings.Shielding.Normal
            End Select
            Return a
        End Function

        ''' <summary>The F280-12 location standing for <paramref name="location"/> (Winnipeg where none matches).</summary>
        Public Shared Function LocationSettings(location As DesignLocation) As DesignLocation
            Return CSA2012Data.Locations().SafeFindEquivalentLocation(location, "Winnipeg")
        End Function

        ''' <summary>HTML table of the basements converted: table name, description and the F280-12 settings.</summary>
        Public Shared Function BasementsReport(basements As Microsoft.VisualBasic.Collection) As String
            Dim sb As New StringBuilder("<h3>Basements</h3><table><tr><th>Table</th><th>Was</th><th>Now</th></tr>")
            For Each b As CSABasement In basements
                Dim s = BasementSettings(b)
                sb.Append(Row(If(b.BasementTable Is Nothing, "", b.BasementTable.TableName), b.Description, SettingsText(s)))
            Next
            Return sb.Append("</table>").ToString
        End Function

        ''' <summary>HTML table of the slabs converted.</summary>
        Public Shared Function SlabsReport(slabs As Microsoft.VisualBasic.Collection) As String
            Dim sb As New StringBuilder("<h3>Slabs</h3><table><tr><th>Table</th><th>Was</th><th>Now</th></tr>")
            For Each s As CSASlab In slabs
                sb.Append(Row(If(s.SlabTable Is Nothing, "", s.SlabTable.TableName), s.Description, SettingsText(BasementSettings(s))))
            Next
            Return sb.Append("</table>").ToString
        End Function

        ''' <summary>HTML table of the F280-12 air leakage inputs.</summary>
        Public Shared Function InfiltrationReport(settings As AIM2Settings, shortLength As MeasureTemplate(Of UnitLength), longLength As MeasureTemplate(Of UnitLength)) As String
            Dim sb As New StringBuilder("<h3>Air leakage</h3><table>")
            sb.Append(Row("Air tightness", settings.BuildingAirTightness.ToString, settings.ACH50.ToString("0.##") & " ACH at 50 Pa"))
            sb.Append(Row("Storeys", settings.NumStories.ToString, ""))
            sb.Append(Row("Wall shielding", settings.WallsShielding.ToString, ""))
            sb.Append(Row("Highest ceiling", If(settings.HighestCeilingHeight Is Nothing, "", longLength.ValueUnitsText(settings.HighestCeilingHeight)), ""))
            sb.Append(Row("Design air changes", settings.DesignAirChanges.ToString("0.###") & " per hour", ""))
            Return sb.Append("</table>").ToString
        End Function

        Private Shared Function SettingsText(s As CSAFoundationSettings) As String
            Return String.Format("wall RSI {0:0.##}{1}, edge RSI {2:0.##}, floor RSI {3:0.##}", SI.Rsi(s.WallInsulation),
                                 If(s.InsulationDepth Is Nothing, "", " to " & SI.M(s.InsulationDepth).ToString("0.#") & " m"), SI.Rsi(s.EdgeInsulation), SI.Rsi(s.FloorInsulation))
        End Function

        Private Shared Function Row(ParamArray cells As String()) As String
            Return "<tr>" & String.Concat(cells.Select(Function(c) "<td>" & WebUtility.HtmlEncode(c) & "</td>")) & "</tr>"
        End Function
    End Class

    ''' <summary>Checks of a house's inputs before its loads are trusted.</summary>
    Public NotInheritable Class CSAValidationReports
        Private Sub New()
        End Sub

        ''' <summary>
        ''' A report of the problems found: rooms with no area or height, surfaces with no
        ''' construction, cooled rooms with no outdoor cooling temperature, glazing of cooled rooms
        ''' with no SHGC. A report with no items means none were found.
        ''' </summary>
        Public Shared Function ValidationReport(building As CSABuilding) As ReportGroup
            Dim g As New ReportGroup With {.Title = "CSA F280-12 input check"}
            If building.DesignLocation Is Nothing Then g.AddItem("House", "No design location")
            For Each rm In building.Rooms
                Dim name = If(String.IsNullOrEmpty(rm.Name), "(unnamed room)", rm.Name)
                If SI.M2(rm.Area) <= 0 Then g.AddItem(name, "No floor area")
                If SI.M(rm.AverageHeight) <= 0 Then g.AddItem(name, "No ceiling height")
                For Each w In rm.Walls
                    If w.Construction Is Nothing Then g.AddItem(name, "A wall has no construction")
                    For Each x In w.Windows
                        If x.Construction Is Nothing Then
                            g.AddItem(name, "A window has no construction")
                        ElseIf rm.IsCooled AndAlso TypeOf x.Construction Is BuildingConstruction AndAlso Not CType(x.Construction, BuildingConstruction).HasCoolingData Then
                            g.AddItem(name, "A window has no SHGC for the cooling load")
                        End If
                    Next
                    For Each d In w.Doors
                        If d.Construction Is Nothing Then g.AddItem(name, "A door has no construction")
                    Next
                Next
                For Each c In rm.Ceilings
                    If c.Construction Is Nothing Then g.AddItem(name, "A ceiling has no construction")
                Next
                For Each f In rm.Floors
                    If f.Construction Is Nothing Then g.AddItem(name, "A floor has no construction")
                Next
                If rm.IsCooled AndAlso building.DesignLocation IsNot Nothing AndAlso building.DesignLocation.OutdoorCoolingDesignTemp Is Nothing Then
                    g.AddItem(name, "Cooled, but the location has no cooling design temperature")
                End If
            Next
            Return g
        End Function
    End Class

    ''' <summary>The working figures of a house's calculation, room by room.</summary>
    Public NotInheritable Class CSADiagnostics
        Private Sub New()
        End Sub

        ''' <summary>
        ''' A report with the house's air change rate and ventilation load, then one group a room
        ''' with its area, volume and heating loss by part.
        ''' </summary>
        Public Shared Function BuildCSAReport(building As CSABuilding) As ReportGroup
            Dim g As New ReportGroup With {.Title = "CSA F280-12 diagnostics"}
            g.AddItem("Design air changes (per hour)", building.InfiltrationSettings.DesignAirChanges)
            g.AddItem("Ventilation load", building.VentilationHeating.TotalLoad)
            For Each rm In building.Rooms
                Dim r As New ReportGroup With {.Title = rm.Name}
                r.AddItem("Area", rm.Area)
                r.AddItem("Volume", rm.Volume)
                With rm.HeatLoss
                    r.AddItem("Walls", .AboveGradeWalls)
                    r.AddItem("Windows", .Windows)
                    r.AddItem("Doors", .Doors)
                    r.AddItem("Ceilings", .Ceiling)
                    r.AddItem("Skylights", .Skylights)
                    r.AddItem("Floors", .ExposedFloors)
                    r.AddItem("Foundation", .Foundation)
                    r.AddItem("Air leakage", .Infiltration)
                    r.AddItem("Ventilation", .Ventilation)
                    r.AddItem("Ducts", .DuctLoad)
                    r.AddItem("Radiant back loss out", .FloorRadiantPanelLossExternal)
                    r.AddItem("Total", .TotalSensible)
                End With
                g.SubGroups.Add(r)
            Next
            Return g
        End Function
    End Class
End Namespace
