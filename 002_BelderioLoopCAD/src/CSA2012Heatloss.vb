' Plugs the CSA F280-12 heat-loss method into the CAD application through IHeatlossMethod.
' CalculateHeatloss clears the document's cached CSA building, runs the manual method, converts
' the document to the CSA model and then computes loads. GetCSAResults reads that cache.
' CalculateRoomBackLoss reads the cached CSA room and building, so it does nothing until
' conversion has filled them, and it writes radiant floor backloss back onto the room's panel. The
' remaining members supply data, settings tabs, reports and default constructions.
Imports Belderio.Units
Imports Belderio.CAD.Application


Public Class CSA2012Heatloss
    Implements IHeatlossMethod


    ''' <summary>
    ''' One instance is created per method object, and the ConstructionSelectionControls property
    ''' hands out this same instance on every read.
    ''' </summary>
    Private _constructionSelectionControls As New Heatloss.UI.CSAF28012HeatlossConstructionSelectionControls

    ''' <summary>
    ''' Returns Nothing when the current document uses another heat-loss method. When the cache is
    ''' empty it runs the full radiant calculation once, then returns whatever the cache holds
    ''' afterwards, which can still be Nothing.
    ''' </summary>
    Public Shared Function GetCSAResults() As HeatLoss.CSA2012.CSABuilding
        If (App.AW.CurrentDocument.DesignSettings.HeatlossMethodID <> MethodID) Then
            Return Nothing
        End If
        If (App.AW.CurrentDocument.Cached_CSABuilding Is Nothing) Then
            LoopCADAddOnBase.RadiantCalculations.FullCalculation()
        End If
        Return App.AW.CurrentDocument.Cached_CSABuilding
    End Function

    Public Sub CalculateHeatloss(ByVal project As CAD.Document.CADDocument) Implements IHeatlossMethod.CalculateHeatloss
        ' Clears the cache before recalculating so a building from an earlier run is not kept if
        ' the steps below don't replace it.
        project.Cached_CSABuilding = Nothing
        ' run the generic manual method
        Dim generic As New ManualHeatlossMethod
        generic.CalculateHeatloss(project)

        ' Runs after the manual method and before CalculateLoad, so the load step works on the
        ' freshly converted CSA model.
        CSAConverter.ConvertToCSA(project)

        CSAConverter.CalculateLoad(project)


    End Sub


    ''' <summary>
    ''' Acts only on radiant rooms whose CSA room and building are both cached, and otherwise leaves
    ''' the room unchanged. Percentage mode spreads a fixed share of the panel output over the
    ''' heated surfaces. The other mode sets temperatures and lets the CSA calculation derive the
    ''' loss.
    ''' </summary>
    Public Sub CalculateRoomBackLoss(room As CAD.Document.DrawingEntities.Room) Implements IHeatlossMethod.CalculateRoomBackLoss
        If room.IsRadiantHeating Then
            If room.Cached_CSARoom IsNot Nothing And room.Document.Cached_CSABuilding IsNot Nothing Then
                Dim project = room.Document.Cached_CSABuilding

                Dim csaRoom = room.Cached_CSARoom
                Dim roomArea = csaRoom.Area

                If room.BacklossMode = CAD.Document.BackLossMode.Percentage Then
                    ' The area check skips surfaces of zero area. The basement share is divided by
                    ' the room's InteriorArea, while the slab and the other floors are divided by
                    ' the CSA room area.
                    If csaRoom.BasementFloor.IsRadiantHeated And csaRoom.BasementFloor.Area > UnitArea.Zero Then
                        csaRoom.BasementFloor.HeatedFloorBackloss = room.FloorRadiantPanel.Heating_RequiredPanelOutput * room.BacklossPercent / 100 * room.FloorRadiantPanel.HeatedArea / room.InteriorArea
                    End If
                    If csaRoom.SlabFloor.IsRadiantHeated And csaRoom.SlabFloor.Area > UnitArea.Zero Then
                        csaRoom.SlabFloor.HeatedPanelBackLoss = room.FloorRadiantPanel.Heating_RequiredPanelOutput * room.BacklossPercent / 100 * room.FloorRadiantPanel.HeatedArea / roomArea
                    End If

                    For Each floor In csaRoom.Floors
                        If floor.IsRadiantHeated Then
                            ' Example: a required output of 1000, a 10 percent backloss and a 20
                            ' area floor in a 40 area room give 1000 × 10 / 100 × 20 / 40 = 50.
                            floor.HeatLoss = room.FloorRadiantPanel.Heating_RequiredPanelOutput * room.BacklossPercent / 100 * floor.Area / roomArea
                        End If

                    Next
                Else
                    ' Estimates the tubing-layer temperature as the surface temperature plus the
                    ' unit output times the resistance of the covering and the panel above the
                    ' tubing. For example, a combined Rv of 0.1 and a unit output of 50 add 5 to a
                    ' surface temperature of 27, giving 32.
                    Dim temperature As Measure(Of UnitTemperature) = (room.FloorCovering.Rv + room.FloorRadiantPanel.RadiantPanel.PanelStructure.RvAboveTubingLayer) * room.FloorRadiantPanel.Heating_RequiredUnitPanelOutput + room.FloorRadiantPanel.Heating_RequiredSurfaceTemp
                    csaRoom.BasementFloor.SlabTemperature = temperature
                    csaRoom.BasementFloor.SurfaceTemperature = room.FloorRadiantPanel.Heating_RequiredSurfaceTemp
                    csaRoom.SlabFloor.SlabTemperature = temperature
                    csaRoom.SlabFloor.SurfaceTemperature = room.FloorRadiantPanel.Heating_RequiredSurfaceTemp

                    For Each floor In csaRoom.Floors
                        If floor.IsRadiantHeated Then
                            floor.RadiantTemperature = temperature
                            floor.SurfaceTemperature = room.FloorRadiantPanel.Heating_RequiredSurfaceTemp
                        End If
                    Next

                    ' Only this mode calls the CSA backloss update, which uses the temperatures
                    ' set just above.
                    HeatLoss.CSA2012.Calculations.UpdateRoomBackloss(csaRoom, project)
                End If


                ' Both modes copy the external and internal floor losses from the CSA room's load
                ' result back onto the room's radiant panel.
                room.FloorRadiantPanel.Heating_BacklossExterior = csaRoom.LoadResult.Heatloss.FloorRadiantPanelLossExternal
                room.FloorRadiantPanel.Heating_BacklossInteriors = csaRoom.LoadResult.Heatloss.FloorRadiantPanelLossInternal


            Else
                If App.AW.CurrentDocument.DesignSettings.DisableAutoCalcs Then
                End If
            End If
        End If
    End Sub


    Public ReadOnly Property Description As String Implements IHeatlossMethod.Description
        Get
            Return "CSA F280-12"
        End Get
    End Property

    Public ReadOnly Property DesignLocations As Heatloss.DesignLocationCollection Implements IHeatlossMethod.DesignLocations
        Get
            Return HeatLoss.CSA2012.CSA2012Data.Locations
        End Get
    End Property

    Public ReadOnly Property Disclaimer As String Implements IHeatlossMethod.Disclaimer
        Get
            Return HeatLoss.CSA2012.CSA2012Data.Disclaimer
        End Get
    End Property

    ''' <summary>
    ''' Shared so that GetCSAResults can compare it with the document's setting without an instance.
    ''' ID returns the same value.
    ''' </summary>
    Public Shared ReadOnly Property MethodID As String
        Get
            Return HeatLoss.CSAF28012.CSAF28012.MethodID
        End Get
    End Property

    Public ReadOnly Property ID As String Implements IHeatlossMethod.ID
        Get
            Return MethodID
        End Get
    End Property

    Public ReadOnly Property IsManual As Boolean Implements IHeatlossMethod.IsManual
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Logo As Image Implements IHeatlossMethod.Logo
        Get
            Return HeatLoss.CSA2012.CSA2012Data.Logo
        End Get
    End Property

    Public ReadOnly Property Logo_Small As Image Implements IHeatlossMethod.Logo_Small
        Get
            Return HeatLoss.CSA2012.CSA2012Data.Logo_Small
        End Get
    End Property

    Public ReadOnly Property Name As String Implements IHeatlossMethod.Name
        Get
            ' The name shown to users is the same text as Description.
            Return Description
        End Get
    End Property


    Public Function ValidateProject(project As CAD.Document.CADDocument) As CAD.Document.DesignValidation.DesignErrorCollection Implements IHeatlossMethod.ValidateProject
    End Function

    Public Sub ValidateSettings(project As CAD.Document.CADDocument) Implements IHeatlossMethod.ValidateSettings
        ' Settings validation checks only the CSA constructions of the project.
        CSAConverter.ValidateCSAConstructions(project)
    End Sub

    Public ReadOnly Property InfiltrationUI As CAD.Application.ISettingsTab Implements IHeatlossMethod.InfiltrationUI
        Get
            ' Builds a new tab object on every read, and ConstructionUI does the same.
            Return New InfiltrationSettingsCSA2012()
        End Get
    End Property

    Public ReadOnly Property ConstructionUI As CAD.Application.ISettingsTab Implements IHeatlossMethod.ConstructionUI
        Get
            Return New ConstructionSettingsCSA2012()
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection with the three CSA reports on every read.
    ''' </summary>
    Public ReadOnly Property Reports As CAD.Application.ReportCollection Implements IHeatlossMethod.Reports
        Get
            Dim collection As New CAD.Application.ReportCollection

            collection.Add(New CSARoomDetailsReportItem)
            collection.Add(New CSASinglePageLoadSummaryReportItem)
            collection.Add(New CSALoadSummaryReportItem)
            Return collection
        End Get
    End Property

    Public ReadOnly Property IsCoolingAvailable As Boolean Implements IHeatlossMethod.IsCoolingAvailable
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property IsLegacy As Boolean Implements IHeatlossMethod.IsLegacy
        Get
            Return False
        End Get
    End Property

    Private ReadOnly Property ConstructionSelectionControls As Heatloss.UI.HeatlossConstructionSelectionControls Implements IHeatlossMethod.ConstructionSelectionControls
        Get
            Return _constructionSelectionControls
        End Get
    End Property

    Public Sub ResetConstructionDefaults(project As CAD.Document.CADDocument) Implements IHeatlossMethod.ResetConstructionDefaults
        ' Each reset gives the project its own clone, so later edits to the project's defaults
        ' leave the shared cache untouched.
        project.ConstructionDefaults = DefaultConstructions
    End Sub

    ''' <summary>
    ''' Built lazily on the first read of DefaultConstructions and shared by all instances
    ''' afterwards.
    ''' </summary>
    Private Shared _defaultConstructions As CAD.Document.Building.ConstructionDefaults
    Public Shared ReadOnly Property DefaultConstructions As CAD.Document.Building.ConstructionDefaults
        Get
            If _defaultConstructions Is Nothing Then
                _defaultConstructions = New CAD.Document.Building.ConstructionDefaults
                ' Copies seven construction slots from the CSAF28012 defaults. Any other slot
                ' keeps the value a new ConstructionDefaults starts with.
                Dim d = HeatLoss.CSAF28012.CSAF28012.DefaultConstructions
                With _defaultConstructions
                    .Window = d.Window
                    .Door = d.Door
                    .Wall = d.Wall
                    .BasementWall = d.BasementWall
                    .Roof = d.Roof
                    .Skylight = d.Skylight
                    .UnheatedFloor = d.UnheatedFloor
                End With
            End If

            ' Returns a clone rather than the cached object, so callers cannot change the shared
            ' defaults through the returned value.
            Return _defaultConstructions.Clone
        End Get
    End Property
End Class
