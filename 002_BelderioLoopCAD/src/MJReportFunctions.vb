' Turns Manual J load results into report-ready row collections: zone and room heating or cooling
' summaries, a per-component zone load table, and per-category construction and glazing
' breakdowns. Each method walks its input, wraps each item in a summary-row object and returns a
' new Collection. The zone and room lists are first sorted with SortAlphaNum on named properties.
' All members are shared and keep no state, so call order does not matter. Window rows in the
' glazing list get their description from GetWindowDescription, which adds the shading adjustments
' to the construction name.
Imports System.Collections.ObjectModel
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.HeatLoss
Imports Belderio.Library
Imports Belderio.CAD.Application.App

Public Class MJReportFunctions
    ''' <summary>
    ''' With no As clause the declared return type is Object, though the value returned is a
    ''' Collection(Of JZoneHeatingSummaryData). An empty zone collection yields an empty collection.
    ''' </summary>
    Public Shared Function GetJHeatingZoneSummaryList(JZones As JZoneCollection)
        Dim orderedList As New List(Of JZoneHeatingSummaryData)
        For Each jz As JZone In JZones
            orderedList.Add(New JZoneHeatingSummaryData(jz))
        Next
        ' The sort key is passed as a property name string, so the row type must expose a property
        ' called "Zone". orderedList is read after the call without taking a return value, so the
        ' sort acts on this list itself.
        SortAlphaNum.SortByAlphaNum(orderedList, "Zone")
        ' The sorted rows are copied into a new Collection, so the caller never receives the
        ' working list.
        Dim outputList As New ObjectModel.Collection(Of JZoneHeatingSummaryData)
        For Each z As JZoneHeatingSummaryData In orderedList
            outputList.Add(z)
        Next
        Return outputList
    End Function

    ''' <summary>
    ''' Same steps as the heating version, but it builds cooling rows, so both reports list zones in
    ''' the same order.
    ''' </summary>
    Public Shared Function GetJCoolingZoneSummaryList(JZones As JZoneCollection)
        Dim orderedList As New List(Of JZoneCoolingSummaryData)
        For Each jz As JZone In JZones
            orderedList.Add(New JZoneCoolingSummaryData(jz))
        Next
        SortAlphaNum.SortByAlphaNum(orderedList, "Zone")
        Dim outputList As New ObjectModel.Collection(Of JZoneCoolingSummaryData)
        For Each z As JZoneCoolingSummaryData In orderedList
            outputList.Add(z)
        Next
        Return outputList
    End Function

    Public Shared Function GetJHeatingRoomsSummaryList(JRooms As JRoomCollection)
        Dim orderedList As New List(Of JRoomHeatingSummaryData)
        For Each jz As JRoom In JRooms
            orderedList.Add(New JRoomHeatingSummaryData(jz))
        Next
        ' Two keys are used, LevelGroup first and then Room, so rooms are grouped by level and
        ' ordered by name within each level.
        SortAlphaNum.SortByAlphaNum(orderedList, "LevelGroup", "Room")
        Dim outputList As New ObjectModel.Collection(Of JRoomHeatingSummaryData)
        For Each z As JRoomHeatingSummaryData In orderedList
            outputList.Add(z)
        Next
        Return outputList
    End Function

    ''' <summary>
    ''' Same as the heating room list, with cooling rows and the same two sort keys.
    ''' </summary>
    Public Shared Function GetJCoolingRoomsSummaryList(JRooms As JRoomCollection)
        Dim orderedList As New List(Of JRoomCoolingSummaryData)
        For Each jz As JRoom In JRooms
            orderedList.Add(New JRoomCoolingSummaryData(jz))
        Next
        SortAlphaNum.SortByAlphaNum(orderedList, "LevelGroup", "Room")
        Dim outputList As New ObjectModel.Collection(Of JRoomCoolingSummaryData)
        For Each z As JRoomCoolingSummaryData In orderedList
            outputList.Add(z)
        Next
        Return outputList
    End Function

    ''' <summary>
    ''' Builds one row per load component in a fixed display order, with columns for winter heating,
    ''' peak cooling sensible and peak cooling latent. Nothing fills any cell that has no value for
    ''' that component, such as the cooling columns of Below Grade Walls or the winter column of
    ''' Internal.
    ''' </summary>
    Public Shared Function GetJZoneLoadSummaryList(jzoneLoad As JZoneLoad) As Collection(Of MJZoneLoadSummary)
        Dim outputList As New Collection(Of MJZoneLoadSummary)
        outputList.Add(New MJZoneLoadSummary("Windows*", jzoneLoad.Winter.Windows, jzoneLoad.PeakCoolingSeasonLoad.Windows, Nothing))
        outputList.Add(New MJZoneLoadSummary("Skylights*", jzoneLoad.Winter.Skylights, jzoneLoad.PeakCoolingSeasonLoad.Skylights, Nothing))
        outputList.Add(New MJZoneLoadSummary("Doors", jzoneLoad.Winter.Doors, jzoneLoad.PeakCoolingSeasonLoad.Doors, Nothing))
        outputList.Add(New MJZoneLoadSummary("Walls", jzoneLoad.Winter.AboveGradeWalls, jzoneLoad.PeakCoolingSeasonLoad.AboveGradeWalls, Nothing))
        outputList.Add(New MJZoneLoadSummary("Below Grade Walls", jzoneLoad.Winter.BelowGradeWalls, Nothing, Nothing))
        outputList.Add(New MJZoneLoadSummary("Ceilings", jzoneLoad.Winter.Ceilings, jzoneLoad.PeakCoolingSeasonLoad.Ceilings, Nothing))
        outputList.Add(New MJZoneLoadSummary("Floors", jzoneLoad.Winter.Floors, jzoneLoad.PeakCoolingSeasonLoad.Floors, Nothing))
        ' Infiltration, duct loads and ventilation are the only components here that fill all
        ' three columns, because they have both sensible and latent cooling parts.
        outputList.Add(New MJZoneLoadSummary("Infiltration", jzoneLoad.Winter.Infiltration_Sensible, jzoneLoad.PeakCoolingSeasonLoad.Infiltration_Sensible, jzoneLoad.PeakCoolingSeasonLoad.Infiltration_Latent))
        outputList.Add(New MJZoneLoadSummary("Internal", Nothing, jzoneLoad.PeakCoolingSeasonLoad.Internal_Sensible, jzoneLoad.PeakCoolingSeasonLoad.Internal_Latent))
        outputList.Add(New MJZoneLoadSummary("Other", jzoneLoad.Winter.Other_Sensible, Nothing, Nothing))
        outputList.Add(New MJZoneLoadSummary("Duct Loads", jzoneLoad.Winter.DuctLoad_Sensible, jzoneLoad.PeakCoolingSeasonLoad.DuctLoad_Sensible, jzoneLoad.PeakCoolingSeasonLoad.DuctLoad_Latent))
        outputList.Add(New MJZoneLoadSummary("Ventilation", jzoneLoad.Winter.Ventilation_Sensible, jzoneLoad.PeakCoolingSeasonLoad.Ventilation_Sensible, jzoneLoad.PeakCoolingSeasonLoad.Ventilation_Latent))
        outputList.Add(New MJZoneLoadSummary("Humidification", jzoneLoad.Winter.Humidity, Nothing, Nothing))
        outputList.Add(New MJZoneLoadSummary("Piping Load", jzoneLoad.Winter.PipingLoad, Nothing, Nothing))
        outputList.Add(New MJZoneLoadSummary("Radiant Back Loss", jzoneLoad.Winter.RadiantPanelLossExternal, Nothing, Nothing))
        outputList.Add(New MJZoneLoadSummary("Blower Heat", Nothing, jzoneLoad.PeakCoolingSeasonLoad.Blower, Nothing))
        outputList.Add(New MJZoneLoadSummary("AED*", Nothing, jzoneLoad.PeakCoolingSeasonLoad.AEDLoad, Nothing))
        outputList.Add(New MJZoneLoadSummary("Total", jzoneLoad.Winter.TotalSensibleLoad, jzoneLoad.PeakCoolingSeasonLoad.TotalSensibleLoad, jzoneLoad.PeakCoolingSeasonLoad.TotalLatentLoad))
        ' Total Area uses a two-value overload and holds floor areas, not loads: the area of
        ' heated rooms and the area of cooled rooms, which can differ.
        outputList.Add(New MJZoneLoadSummary("Total Area", jzoneLoad.Rooms.HeatedRooms.TotalArea, jzoneLoad.Rooms.CooledRooms.TotalArea))
        Return outputList
    End Function

    ''' <summary>
    ''' Returns one group per construction category, in the order Walls, Below Grade Walls, Doors,
    ''' Floors, Ceilings. A category is added only when its test passes, so a room set with no
    ''' surfaces yields an empty collection. Each row carries the code, name, R-value, U-value, a
    ''' size measure, winter heat loss and peak cooling heat gain.
    ''' </summary>
    Public Shared Function GetConstructionSummaryList(JRoom As JRoomCollection) As Collection(Of MJConstructionSummaryCollection)
        Dim constructionSummaryList As New Collection(Of MJConstructionSummaryCollection)
        If JRoom.AllWalls.UniqueConstructions.Count > 0 Then
            Dim summaryList As New Collection(Of MJConstructionSummary)
            For Each jw In JRoom.AllWalls.UniqueConstructions
                summaryList.Add(New MJConstructionSummary(jw.WallConstruction.MJCode, jw.WallConstruction.Name, jw.WallConstruction.Rv, jw.WallConstruction.U_Value, jw.NetArea, jw.Load.Winter.Heatloss, jw.Load.PeakCoolingLoad.HeatGain))
            Next
            constructionSummaryList.Add(New MJConstructionSummaryCollection("Walls", summaryList))
        End If
        If JRoom.BelowGradeWalls.UniqueConstructions.Count > 0 Then
            Dim summaryList As New Collection(Of MJConstructionSummary)
            For Each jw In JRoom.BelowGradeWalls.UniqueConstructions
                ' Below-grade rows use the adjusted MJ code and gross area. Above-grade walls and
                ' ceilings use net area instead.
                summaryList.Add(New MJConstructionSummary(jw.AdjustedMJCode, jw.BasementWallConstruction.Name, jw.BasementWallConstruction.Rv, jw.BasementWallConstruction.U_Value, jw.GrossArea, jw.Load.Winter.Heatloss, jw.Load.PeakCoolingLoad.HeatGain))
            Next
            constructionSummaryList.Add(New MJConstructionSummaryCollection("Below Grade Walls", summaryList))
        End If
        ' This group is added whenever any door exists. The rows still come from
        ' UniqueConstructions.
        If JRoom.AllDoors.Count > 0 Then
            Dim summaryList As New Collection(Of MJConstructionSummary)
            For Each jd In JRoom.AllDoors.UniqueConstructions
                summaryList.Add(New MJConstructionSummary(jd.Construction.MJCode, jd.Construction.Name, jd.Construction.Rv, jd.Construction.U_Value, jd.Area, jd.Load.Winter.Heatloss, jd.Load.PeakCoolingLoad.HeatGain))
            Next
            constructionSummaryList.Add(New MJConstructionSummaryCollection("Doors", summaryList))
        End If
        If JRoom.AllFloors.Exterior.UniqueConstructions.Count > 0 Then
            Dim summaryList As New Collection(Of MJConstructionSummary)
            For Each jf In JRoom.AllFloors.Exterior.UniqueConstructions
                ' Slab-on-grade floors are sized by perimeter instead of area, and their
                ' description comes from the slab insulation configuration rather than the
                ' construction name.
                If jf.SpaceBelow = JSpaceBelow.SlabOnGrade Then
                    summaryList.Add(New MJConstructionSummary(jf.AdjustedConstructionCode, MJSlabConfigCollection.SafeGetDescription(jf.SlabInsulationConfig), jf.Construction.Rv, jf.Construction.U_Value, jf.Perimeter, jf.Load.Winter.Heatloss, jf.Load.PeakCoolingLoad.HeatGain))
                Else
                    summaryList.Add(New MJConstructionSummary(jf.AdjustedConstructionCode, jf.Construction.Name, jf.Construction.Rv, jf.Construction.U_Value, jf.Area, jf.Load.Winter.Heatloss, jf.Load.PeakCoolingLoad.HeatGain))
                End If
            Next
            constructionSummaryList.Add(New MJConstructionSummaryCollection("Floors", summaryList))
        End If
        If JRoom.AllCeilings.UniqueConstructions.Count > 0 Then
            Dim summaryList As New Collection(Of MJConstructionSummary)
            For Each jc In JRoom.AllCeilings.UniqueConstructions
                summaryList.Add(New MJConstructionSummary(jc.Construction.MJCode, jc.Construction.Name, jc.Construction.Rv, jc.Construction.U_Value, jc.NetArea, jc.Load.Winter.Heatloss, jc.Load.PeakCoolingLoad.HeatGain))
            Next
            constructionSummaryList.Add(New MJConstructionSummaryCollection("Ceilings", summaryList))
        End If
        Return constructionSummaryList
    End Function


    ''' <summary>
    ''' Winter heat loss is always reported. The season only picks whether heat gain comes from the
    ''' Fall or the Summer load. For any other season value neither Case matches, so the Windows
    ''' group is still added but holds no rows.
    ''' </summary>
    Public Shared Function GetGlazingSummaryList(JRoom As JRoomCollection, season As Fenestration.CoolingSeason) As Collection(Of MJGlazingSummaryCollection)
        Dim glazingSummaryList As New Collection(Of MJGlazingSummaryCollection)
        If JRoom.AllWindows.UniqueConstructions.Count > 0 Then
            Dim summaryList As New Collection(Of MJGlazingSummary)
            For Each jw In JRoom.AllWindows.UniqueConstructions
                Select Case season
                    Case Fenestration.CoolingSeason.Fall
                        ' Windows get a composite description from GetWindowDescription. Skylights
                        ' below use only the construction name.
                        summaryList.Add(New MJGlazingSummary(jw.Construction.MJCode, GetWindowDescription(jw), jw.Construction.Rv, jw.Construction.U_Value, jw.Construction.SHGC, jw.Area, jw.Load.Winter.Heatloss, jw.Load.Fall.HeatGain, jw.Exposure))
                    Case Fenestration.CoolingSeason.Summer
                        summaryList.Add(New MJGlazingSummary(jw.Construction.MJCode, GetWindowDescription(jw), jw.Construction.Rv, jw.Construction.U_Value, jw.Construction.SHGC, jw.Area, jw.Load.Winter.Heatloss, jw.Load.Summer.HeatGain, jw.Exposure))
                End Select
            Next
            glazingSummaryList.Add(New MJGlazingSummaryCollection("Windows", summaryList))
        End If
        ' The skylight group is added whenever any skylight exists, and its rows come from
        ' UniqueConstructions.
        If JRoom.AllSkylights.Count > 0 Then
            Dim summaryList As New Collection(Of MJGlazingSummary)
            For Each jw In JRoom.AllSkylights.UniqueConstructions
                Select Case season
                    Case Fenestration.CoolingSeason.Fall
                        summaryList.Add(New MJGlazingSummary(jw.Construction.MJCode, jw.Construction.Name, jw.Construction.Rv, jw.Construction.U_Value, jw.Construction.SHGC, jw.Area, jw.Load.Winter.Heatloss, jw.Load.Fall.HeatGain, jw.Exposure))
                    Case Fenestration.CoolingSeason.Summer
                        summaryList.Add(New MJGlazingSummary(jw.Construction.MJCode, jw.Construction.Name, jw.Construction.Rv, jw.Construction.U_Value, jw.Construction.SHGC, jw.Area, jw.Load.Winter.Heatloss, jw.Load.Summer.HeatGain, jw.Exposure))
                End Select
            Next
            glazingSummaryList.Add(New MJGlazingSummaryCollection("Skylights", summaryList))
        End If
        Return glazingSummaryList
    End Function
    ''' <summary>
    ''' Builds a comma-separated description from the construction name, adding one segment for each
    ''' active adjustment in a fixed order: internal shading, insect screen, external sun screen,
    ''' overhang, foreground.
    ''' </summary>
    Private Shared Function GetWindowDescription(jwindow As JWindow) As String
        Dim description As String = String.Empty
        description = jwindow.Construction.Name
        If jwindow.Adjustments.InternalShading <> Fenestration.WindowShadingInternalType.None Then
            ' In the format "#0%)" the % sign multiplies the value by 100 and the ")" is a literal
            ' that closes the bracket opened before it. A coverage of 0.5 gives ", <shading>
            ' (50%)".
            description += ", " & jwindow.Adjustments.InternalShading.ToString & " (" & jwindow.Adjustments.InternalShadingCoverage.ToString("#0%)")
        End If
        If jwindow.Adjustments.InsectScreen <> Fenestration.InsectScreen.None Then
            description += ", " & jwindow.Adjustments.InsectScreen.ToString & " (" & jwindow.Adjustments.InsectScreenCoverage.ToString("#0%)")
        End If
        ' The sun-screen segment needs both nonzero coverage and a factor below 1. A factor of
        ' 0.65 with coverage 0.4 appends ", 0.65 (40%)". The non-short-circuit And evaluates both
        ' sides, which has no effect here because both are plain reads.
        If jwindow.Adjustments.ExternalScreenCoverage > 0 And jwindow.Adjustments.ExternalSunScreenFactor < 1 Then
            description += ", " & jwindow.Adjustments.ExternalSunScreenFactor.ToString("#0.00") & " (" & jwindow.Adjustments.ExternalScreenCoverage.ToString("#0%)")
        End If
        ' The overhang segment shows its depth and its height above the window, both in the
        ' long-length display template, and ends with " above.".
        If jwindow.Adjustments.Overhang > Units.UnitLength.Zero Then
            description += ", " & jwindow.Adjustments.Overhang.ToString(AW.MeasureDisplayTemplates.LongLengthTemplate) & ", " & jwindow.Adjustments.OverhangHeightAbove.ToString(AW.MeasureDisplayTemplates.LongLengthTemplate) & " above."
        End If
        If jwindow.Adjustments.Foreground <> Fenestration.ForegroundType.None Then
            ' The foreground is written as its enum member name, so renaming a member changes the
            ' report text.
            description += ", " & jwindow.Adjustments.Foreground.ToString
        End If
        Return description
    End Function

End Class
