' Provides the CSA F280 heat-loss method by reusing the ASHRAE calculation and replacing the parts
' that differ: the infiltration step, design locations, disclaimer, logo, settings UI, and how the
' temperature of the space below a room is chosen. Heat-loss runs go through the inherited
' CalculateHeatloss. DoInfiltrationCalc overrides the base infiltration step: it computes one
' building-wide infiltration load from the CSA infiltration settings plus the HRV mechanical loss,
' then spreads that load over rooms in proportion to their conductive loss. Cooling is reported as
' unavailable and the method is marked legacy.
Imports Belderio.Heatloss.UI

Public Class CSAHeatloss
    Inherits ASHRAEHeatloss

    ''' <summary>
    ''' Created once per instance, so ConstructionSelectionControls hands back the same control
    ''' object on every read, whereas InfiltrationUI builds a new control each time it is read.
    ''' </summary>
    Private _constructionSelectionControls As CSAHeatlossConstructionSelectionControls = New CSAHeatlossConstructionSelectionControls()
    ''' <summary>
    ''' Shared so the identifier can be read without an instance; ID returns this same value, so the
    ''' two always agree.
    ''' </summary>
    Public Shared ReadOnly Property MethodID As String
        Get
            Return Belderio.HeatLoss.CSA.CSAF280.MethodID
        End Get
    End Property
    Public Overrides ReadOnly Property Name As String
        Get
            Return "CSA F280-90"
        End Get
    End Property
    Public Overrides ReadOnly Property ID As String
        Get
            Return MethodID
        End Get
    End Property
    Public Overrides ReadOnly Property Description As String
        Get
            Return "CSA F280 description"
        End Get
    End Property
    Public Overrides ReadOnly Property InfiltrationUI As CAD.Application.ISettingsTab
        Get
            Return New InfiltrationSettingsCSAControl
        End Get
    End Property

    Public Overrides ReadOnly Property Disclaimer As String
        Get
            Return Belderio.HeatLoss.CSA.CSAData.Disclaimer
        End Get
    End Property
    Public Overrides Sub CalculateHeatloss(project As CAD.Document.CADDocument)
        MyBase.CalculateHeatloss(project)
    End Sub

    Public Overrides ReadOnly Property Logo As Image
        Get
            Return Belderio.HeatLoss.CSA.CSAData.Logo
        End Get
    End Property

    ''' <summary>
    ''' The building total is the CSA natural infiltration loss plus the HRV mechanical loss. That
    ''' total is split across rooms by each room's share of the project's conductive loss, and the
    ''' project total is rebuilt as the sum of the room shares actually assigned.
    ''' </summary>
    Protected Overrides Sub DoInfiltrationCalc(project As CAD.Document.CADDocument)
        Dim totalserr As Units.Measure(Of Units.UnitPower) = InfiltrationHeatloss(project)
        ' Indoor above-grade design temperature minus outdoor heating design temperature; for
        ' example, 21 minus -20 gives a difference of 41. InfiltrationHeatloss computes the same
        ' difference for the natural part.
        Dim dt As Belderio.Units.Measure(Of Belderio.Units.UnitTemperatureDiff) = project.DesignSettings.RoomTempAboveGrade - project.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp
        Dim qv As Belderio.Units.Measure(Of Belderio.Units.UnitVolumetricFlowRate) = project.InfiltrationSettings.HeatingVentilation.HRVCapacity
        ' Mechanical loss from the HRV capacity at this temperature difference, with the HRV
        ' sensible efficiency passed to the CSA routine; the result is added to the natural
        ' infiltration loss.
        Dim qerr As Belderio.Units.Measure(Of Belderio.Units.UnitPower) = Belderio.HeatLoss.CSA.CSAInfiltration.MechanicalHeatLoss(qv, dt, project.InfiltrationSettings.HeatingVentilation.HRVSensibleEfficiency)
        totalserr += qerr

        ' The project-level record is replaced with zeroed values and then rebuilt by summing room
        ' shares in the loop, so rooms with manual heat loss contribute nothing to it. Latent loss
        ' stays zero throughout this method.
        project.InfiltrationHeatLoss = New Belderio.HeatLoss.InfiltrationHeatLoss()
        project.InfiltrationHeatLoss.SensibleHeatloss = Belderio.Units.UnitPower.Zero
        project.InfiltrationHeatLoss.LatentHeatloss = Belderio.Units.UnitPower.Zero


        ' Read from the current heat-loss summaries, so the fractions reflect whatever conductive
        ' values those summaries hold at the moment this runs.
        Dim totalConductiveHeatloss As Belderio.Units.Measure(Of Belderio.Units.UnitPower) = project.GetHeatlossSummary.TotalConductiveHeatloss

        For Each floorplan In project.Floorplans
            For Each rm In floorplan.Rooms
                Dim roomquotehs As Belderio.Units.Measure(Of Belderio.Units.UnitPower) = rm.GetHeatlossSummary.TotalHeatloss
                Dim roomFraction As Double
                ' Guards against dividing by a zero or negative total; in that case every room
                ' gets fraction 0 and no infiltration. Example: a room with 500 W of conductive
                ' loss in a 5000 W project gets 0.1, so a 3000 W total gives it 300 W.
                If totalConductiveHeatloss > Belderio.Units.UnitPower.Zero Then
                    roomFraction = (rm.GetHeatlossSummary.TotalConductiveHeatloss / totalConductiveHeatloss).DimensionlessValue
                Else
                    roomFraction = 0
                End If


                ' Rooms without an infiltration record get an empty one here, so the assignment
                ' below has an object to write into; manual rooms get one too but are otherwise
                ' left alone.
                If rm.InfiltrationHeatloss Is Nothing Then
                    rm.InfiltrationHeatloss = New Belderio.HeatLoss.InfiltrationHeatLoss

                End If
                ' Rooms with manual heat loss keep whatever infiltration values they already hold
                ' and are left out of the project sum.
                If rm.IsManualHeatloss = False Then

                    With rm.InfiltrationHeatloss
                        .LatentHeatloss = Belderio.Units.UnitPower.Zero
                        .SensibleHeatloss = totalserr * roomFraction

                        project.InfiltrationHeatLoss.SensibleHeatloss += .SensibleHeatloss
                    End With
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Natural infiltration loss for the whole building. It is computed from the conditioned floor
    ''' area, the four CSA category choices in the document's infiltration settings, and the
    ''' indoor-outdoor design temperature difference. The result is a single power value, before any
    ''' HRV loss is added.
    ''' </summary>
    Private Function InfiltrationHeatloss(ByVal document As CAD.Document.CADDocument) As Units.Measure(Of Units.UnitPower)

        Dim infiltrationSettings = document.InfiltrationSettings.CSA
        Dim area As Units.Measure(Of Units.UnitArea)
        area = document.CalculateConditionedSpace

        Dim dt As Belderio.Units.Measure(Of Belderio.Units.UnitTemperatureDiff) = document.DesignSettings.RoomTempAboveGrade - document.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp


        Dim lightLoss As Belderio.Units.Measure(Of Belderio.Units.UnitPower) = Belderio.HeatLoss.CSA.CSAInfiltration.InfiltrationLoss(area,
                                                                       infiltrationSettings.BuildingCategory,
                                                                       infiltrationSettings.ExposureCategory,
                                                                       infiltrationSettings.StoreyCategory,
                                                                       infiltrationSettings.BuildingType,
                                                                       dt)


        Return lightLoss

    End Function

    Public Overrides ReadOnly Property DesignLocations As Belderio.HeatLoss.DesignLocationCollection
        Get
            Return Belderio.HeatLoss.CSA.CSAData.Locations
        End Get
    End Property


    ''' <summary>
    ''' Temperature assumed for the space under the room. It is the room's own heating design
    ''' temperature when the space below is a conditioned basement or heated space. For open or
    ''' sealed crawl spaces, unconditioned basements and any other type, it is the location's
    ''' outdoor heating design temperature.
    ''' </summary>
    Public Overrides Function SpaceBelowTemp(room As CAD.Document.DrawingEntities.Room) As Units.Measure(Of Units.UnitTemperature)
        Dim typeid As String = room.ExposedSpaceBelow.ID
        If typeid = Belderio.HeatLoss.SpaceBelowType.ConditionedBasement.ID Then
            Return room.HeatingDesignTemperature

        ElseIf typeid = Belderio.HeatLoss.SpaceBelowType.HeatedSpace.ID Then
            Return room.HeatingDesignTemperature
        ElseIf typeid = Belderio.HeatLoss.SpaceBelowType.OpenCrawlSpace.ID Then
            Return (room.Floorplan.Document.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp)
        ElseIf typeid = Belderio.HeatLoss.SpaceBelowType.SealedCrawlSpace.ID OrElse typeid = Belderio.HeatLoss.SpaceBelowType.UnConditionedBasement.ID Then
            Return room.Floorplan.Document.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp
        Else
            Return room.Floorplan.Document.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp
        End If
    End Function

    ''' <summary>
    ''' Mirrors SpaceBelowTemp: zero for a conditioned basement or heated space, otherwise the room
    ''' design temperature minus the outdoor design temperature. For example, a 21 degree room over
    ''' a crawl space with -20 outdoors gives 41.
    ''' </summary>
    Public Overrides Function SpaceBelowDeltaT(room As CAD.Document.DrawingEntities.Room) As Units.Measure(Of Units.UnitTemperatureDiff)
        Dim typeid As String = room.ExposedSpaceBelow.ID
        If typeid = Belderio.HeatLoss.SpaceBelowType.ConditionedBasement.ID Then
            Return Units.UnitTemperatureDiff.Zero
        ElseIf typeid = Belderio.HeatLoss.SpaceBelowType.HeatedSpace.ID Then
            Return Units.UnitTemperatureDiff.Zero
        ElseIf typeid = Belderio.HeatLoss.SpaceBelowType.OpenCrawlSpace.ID Then
            Return room.HeatingDesignTemperature - SpaceBelowTemp(room)
        ElseIf typeid = Belderio.HeatLoss.SpaceBelowType.SealedCrawlSpace.ID OrElse typeid = Belderio.HeatLoss.SpaceBelowType.UnConditionedBasement.ID Then
            Return room.HeatingDesignTemperature - SpaceBelowTemp(room)
        Else
            Return room.HeatingDesignTemperature - SpaceBelowTemp(room)
        End If
    End Function

    Public Overrides ReadOnly Property IsCoolingAvailable As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property IsLegacy As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property ConstructionSelectionControls As HeatlossConstructionSelectionControls
        Get
            Return _constructionSelectionControls
        End Get
    End Property
End Class
