' Computes heat loss from a loss per unit area that the user enters for each room. Each heated
' room gets that value times its interior area as conductive loss. Every other loss component the
' room carries is reset to zero: infiltration, walls, openings, floor, ceiling and skylights.
' CalculateHeatloss first has the ASHRAE code work out exposed floor and ceiling areas for each
' room. CalculateHeatlossWithoutExposedFloors leaves those areas as they are. Both clear the
' project-level infiltration loss afterwards. Back loss is delegated to ASHRAEHeatloss, and
' settings validation runs ConvertHeatLossMethod when a converter is available for the project.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss
Imports Belderio.Heatloss.UI
Imports Belderio.Heatloss.Manual
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Units

Public Class ManualHeatlossMethod
    Implements IHeatlossMethod

    Public Shared ReadOnly Property MethodID() As String
        Get
            Return Belderio.HeatLoss.Manual.Manual.MethodID
        End Get
    End Property

    Public ReadOnly Property Description() As String Implements IHeatlossMethod.Description
        Get
            Return "Manually enter the heat loss for each room."
        End Get
    End Property
    Public ReadOnly Property ID() As String Implements IHeatlossMethod.ID
        Get
            Return MethodID
        End Get
    End Property
    Public ReadOnly Property Name() As String Implements IHeatlossMethod.Name
        Get
            Return "User Entered (Manual)"
        End Get
    End Property

    ''' <summary>
    ''' Exposed floor and ceiling areas are computed before the manual loss for each room.
    ''' </summary>
    Public Sub CalculateHeatloss(project As Belderio.CAD.Document.CADDocument) Implements IHeatlossMethod.CalculateHeatloss
        For Each floorplan In project.Floorplans

            For Each rm As Belderio.CAD.Document.DrawingEntities.Room In floorplan.Rooms

                ASHRAEHeatloss.CalculateRoomExposedFloorCeilingAreas(rm)

                CalcManualRoomHeatloss(rm)

            Next


        Next

        'We do not use an air exchange rate heat loss.
        project.InfiltrationHeatLoss.Clear()
    End Sub

    ''' <summary>
    ''' Same room pass as CalculateHeatloss, but exposed floor and ceiling areas are not
    ''' recalculated and keep whatever values the rooms already hold.
    ''' </summary>
    Public Sub CalculateHeatlossWithoutExposedFloors(project As Belderio.CAD.Document.CADDocument)
        For Each floorplan In project.Floorplans

            For Each rm As Belderio.CAD.Document.DrawingEntities.Room In floorplan.Rooms
                CalcManualRoomHeatloss(rm)

            Next

        Next

        'We do not use an air exchange rate heat loss.
        project.InfiltrationHeatLoss.Clear()
    End Sub

    ''' <summary>
    ''' Only the manual value carries load. Loss values stored on the room by an earlier calculation
    ''' are cleared, so old wall or opening results cannot remain in the totals.
    ''' </summary>
    Public Shared Sub CalcManualRoomHeatloss(ByVal rm As Belderio.CAD.Document.DrawingEntities.Room)

        If rm.IsHeated Then
            ' For example, 20 Btu/h per ft² over a 150 ft² room gives 3000 Btu/h. An unheated room
            ' gets zero whatever unit loss was entered.
            rm.ConductiveHeatloss = rm.ManualUnitHeatLoss * rm.InteriorArea
        Else
            rm.ConductiveHeatloss = UnitPower.Zero
        End If
        ' A new object is used rather than zeroing the existing one, so nothing from a previous
        ' infiltration result stays attached to the room.
        rm.InfiltrationHeatloss = New InfiltrationHeatLoss
        rm.InfiltrationHeatloss.SensibleHeatloss = 0 * UnitPower.Btu_per_Hour
        rm.InfiltrationHeatloss.LatentHeatloss = 0 * UnitPower.Btu_per_Hour

        'Reset the wall losses
        For Each wall As Belderio.CAD.Document.DrawingEntities.Wall In rm.BoundingWalls
            wall.AboveGradeHeatloss = 0 * UnitPower.Btu_per_Hour
            wall.BelowGradeHeatloss = 0 * UnitPower.Btu_per_Hour
            wall.BasementAboveGradeHeatloss = UnitPower.Zero

            For Each op In wall.WallOpenings
                op.Heatloss = 0 * UnitPower.Btu_per_Hour
            Next
        Next
        'Reset the partition walls
        For Each wall As Belderio.CAD.Document.DrawingEntities.Wall In rm.ColdPartitionWalls
            wall.AboveGradeHeatloss = 0 * UnitPower.Btu_per_Hour
            wall.BelowGradeHeatloss = 0 * UnitPower.Btu_per_Hour
            wall.BasementAboveGradeHeatloss = UnitPower.Zero

            For Each op In wall.WallOpenings
                op.Heatloss = 0 * UnitPower.Btu_per_Hour
            Next
        Next
        rm.FloorLoss = 0 * UnitPower.Btu_per_Hour
        rm.BelowGradeWallLoss = 0 * UnitPower.Btu_per_Hour
        rm.CeilingLoss = 0 * UnitPower.Btu_per_Hour
        For Each skyl In rm.Skylights
            skyl.Heatloss = 0 * UnitPower.Btu_per_Hour
        Next
        ' The additional loss is cleared only when the design settings mark the project as manual
        ' heat loss. Otherwise a user-entered additional loss is kept.
        If rm.Document.DesignSettings.IsManualHeatloss Then
            rm.AdditionalLoss = 0 * UnitPower.Btu_per_Hour

        End If

        ' Dropping the Manual J zone load and the cached CSA room stops results from those methods
        ' being read as if they were current.
        rm.JZoneLoad = Nothing
        rm.Cached_CSARoom = Nothing
    End Sub


    Public ReadOnly Property DesignLocations As Belderio.HeatLoss.DesignLocationCollection Implements IHeatlossMethod.DesignLocations
        Get
            Return ASHRAE.ClimateData.Locations
        End Get
    End Property

    Public ReadOnly Property IsManual As Boolean Implements IHeatlossMethod.IsManual
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property Disclaimer As String Implements IHeatlossMethod.Disclaimer
        Get
            Return ""
        End Get
    End Property

    Public ReadOnly Property Logo As System.Drawing.Image Implements IHeatlossMethod.Logo
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Logo_Small As System.Drawing.Image Implements IHeatlossMethod.Logo_Small
        Get
            Return Nothing
        End Get
    End Property

    Public Sub ValidateSettings(project As Belderio.CAD.Document.CADDocument) Implements IHeatlossMethod.ValidateSettings
        ' Conversion happens only when ConvertHeatLossMethod reports a converter for this project.
        ' Otherwise the project is left unchanged.
        If ConvertHeatLossMethod.ConverterAvailable(project) Then
            Dim oMethod As New ConvertHeatLossMethod
            oMethod.Convert(project)
        End If
    End Sub

    Public Sub CalculateRoomBackLoss(room As CAD.Document.DrawingEntities.Room) Implements IHeatlossMethod.CalculateRoomBackLoss
        Dim calc As New ASHRAEHeatloss
        calc.CalculateRoomBackLoss(room)
    End Sub

    Public Function ValidateProject(project As Belderio.CAD.Document.CADDocument) As Belderio.CAD.Document.DesignValidation.DesignErrorCollection Implements IHeatlossMethod.ValidateProject

        Dim oValidationErrors As Belderio.CAD.Document.DesignValidation.DesignErrorCollection
        Return oValidationErrors
    End Function


    Public ReadOnly Property InfiltrationUI As Belderio.CAD.Application.ISettingsTab Implements IHeatlossMethod.InfiltrationUI
        Get
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ConstructionUI As Belderio.CAD.Application.ISettingsTab Implements IHeatlossMethod.ConstructionUI
        Get
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property Reports As Belderio.CAD.Application.ReportCollection Implements IHeatlossMethod.Reports
        Get
            Return New CAD.Application.ReportCollection
        End Get
    End Property
    Public ReadOnly Property IsCoolingAvailable As Boolean Implements IHeatlossMethod.IsCoolingAvailable
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property IsLegacy As Boolean Implements IHeatlossMethod.IsLegacy
        Get
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A new controls object is created on every read.
    ''' </summary>
    Private ReadOnly Property ConstructionSelectionControls As HeatlossConstructionSelectionControls Implements IHeatlossMethod.ConstructionSelectionControls
        Get
            Return New Belderio.Heatloss.UI.ManualHeatlossConstructionSelectionControls
        End Get
    End Property
    Public Sub ResetConstructionDefaults(project As CAD.Document.CADDocument) Implements IHeatlossMethod.ResetConstructionDefaults

    End Sub
End Class
