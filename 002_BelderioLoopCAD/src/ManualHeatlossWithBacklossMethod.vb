Imports System.ComponentModel
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.Heatloss.UI
Imports Belderio.Units

''' <summary>
''' HL method where users want to enter all heatloss for the room
''' </summary>
Public Class ManualHeatlossWithBacklossMethod
    Implements IHeatlossMethod

    ''' <summary>
    ''' Shared so the method can be identified without an instance; ID returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property MethodID() As String
        Get
            Return "MANUAL_A"
        End Get
    End Property


    Public ReadOnly Property ID() As String Implements IHeatlossMethod.ID
        Get
            Return MethodID()
        End Get
    End Property


    Public ReadOnly Property Name() As String Implements IHeatlossMethod.Name
        Get
            Return "User Entered (Manual)"
        End Get
    End Property


    Public ReadOnly Property Description() As String Implements IHeatlossMethod.Description
        Get
            Return "Manually enter the heat loss for each room."
        End Get
    End Property


    ''' <summary>
    ''' Refreshes exposed floor and ceiling areas, replaces every computed loss with the manual
    ''' figure, then clears project-level infiltration once all rooms are done.
    ''' </summary>
    Sub CalculateHeatloss(project As CADDocument) Implements IHeatlossMethod.CalculateHeatloss

        For Each dwg In project.Floorplans
            For Each rm In dwg.Rooms
                ' Exposed areas are refreshed here, but the manual loss itself uses only
                ' ManualUnitHeatLoss and InteriorArea.
                ASHRAEHeatloss.CalculateRoomExposedFloorCeilingAreas(rm) 'recalc room exposures
                CalcManualRoomHeatloss(rm)
            Next
        Next

        'remove any potential infiltration heatloss
        project.InfiltrationHeatLoss.Clear()


    End Sub


    ''' <summary>
    ''' Same result as CalculateHeatloss, except exposed floor and ceiling areas are left as
    ''' they stand.
    ''' </summary>
    Sub CalculateHeatlossWithoutExposedFloors(project As CADDocument)
        For Each dwg In project.Floorplans
            For Each rm In dwg.Rooms
                CalcManualRoomHeatloss(rm)
            Next
        Next

        'remove any potential infiltration heatloss
        project.InfiltrationHeatLoss.Clear()
    End Sub

    ''' <summary>
    ''' A heated room's loss is ManualUnitHeatLoss times InteriorArea; an unheated room's loss
    ''' is zero. For example, a unit loss of 10 over an area of 150 gives 1500. Every other
    ''' computed component (infiltration, walls, openings, floor, ceiling, skylights) is zeroed,
    ''' so only the manual figure counts.
    ''' </summary>
    Public Shared Sub CalcManualRoomHeatloss(rm As CAD.Document.DrawingEntities.Room)

        If rm.IsHeated Then
            rm.ConductiveHeatloss = rm.ManualUnitHeatLoss * rm.InteriorArea
        Else
            rm.ConductiveHeatloss = UnitPower.Zero
        End If
        ' A new infiltration object replaces any previous one rather than editing it.
        rm.InfiltrationHeatloss = New HeatLoss.InfiltrationHeatLoss
        rm.InfiltrationHeatloss.SensibleHeatloss = 0 * UnitPower.Btu_per_Hour
        rm.InfiltrationHeatloss.LatentHeatloss = 0 * UnitPower.Btu_per_Hour
        For Each w In rm.ExteriorWalls
            w.AboveGradeHeatloss = 0 * UnitPower.Btu_per_Hour
            w.BelowGradeHeatloss = 0 * UnitPower.Btu_per_Hour
            w.BasementAboveGradeHeatloss = UnitPower.Zero

            'clear above grade subwall heatlosses
            For Each sw In w.WallOpenings
                sw.Heatloss = 0 * UnitPower.Btu_per_Hour
            Next
        Next
        ' Cold partition walls are zeroed the same way as exterior walls, including their
        ' openings.
        For Each w In rm.ColdPartitionWalls
            w.AboveGradeHeatloss = 0 * UnitPower.Btu_per_Hour
            w.BelowGradeHeatloss = 0 * UnitPower.Btu_per_Hour
            w.BasementAboveGradeHeatloss = UnitPower.Zero

            'clear above grade subwall heatlosses
            For Each sw In w.WallOpenings
                sw.Heatloss = 0 * UnitPower.Btu_per_Hour
            Next
        Next


        rm.FloorLoss = 0 * UnitPower.Btu_per_Hour
        rm.BelowGradeWallLoss = 0 * UnitPower.Btu_per_Hour
        rm.CeilingLoss = 0 * UnitPower.Btu_per_Hour

        'clear skylight heatloss
        For Each sk In rm.Skylights
            sk.Heatloss = 0 * UnitPower.Btu_per_Hour
        Next

        'undo any potential heatloss from an adjacent room
        'if manual method, difference is manually entered 
        If rm.Document.DesignSettings.IsManualHeatloss Then
            ' AdditionalLoss is cleared only when the document is set to manual heat loss;
            ' otherwise it keeps its value.
            rm.AdditionalLoss = 0 * UnitPower.Btu_per_Hour
        End If

        ' Drops per-room results cached by earlier calculations.
        rm.JZoneLoad = Nothing
        rm.Cached_CSARoom = Nothing
    End Sub

    ''' <summary>
    ''' Design locations come from ASHRAE climate data, even though room losses are entered by
    ''' hand.
    ''' </summary>
    ReadOnly Property DesignLocations() As HeatLoss.DesignLocationCollection Implements IHeatlossMethod.DesignLocations
        Get
            Return ASHRAE.ClimateData.Locations()
        End Get
    End Property


    ReadOnly Property IsManual() As Boolean Implements IHeatlossMethod.IsManual
        Get
            Return True
        End Get
    End Property

    ReadOnly Property Disclaimer() As String Implements IHeatlossMethod.Disclaimer
        Get
            Return ""
        End Get
    End Property

    ReadOnly Property Logo() As System.Drawing.Image Implements IHeatlossMethod.Logo
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Converts the project's settings only when a converter is available; otherwise this does
    ''' nothing.
    ''' </summary>
    Sub ValidateSettings(project As CADDocument) Implements IHeatlossMethod.ValidateSettings

        If Not ConvertHeatLossMethod.ConverterAvailable(project) Then
            Return
        End If
        Dim conv As New ConvertHeatLossMethod()
        conv.Convert(project)

    End Sub


    ''' <summary>
    ''' Back loss is still calculated with the ASHRAE method.
    ''' </summary>
    Sub CalculateRoomBackLoss(room As CAD.Document.DrawingEntities.Room) Implements IHeatlossMethod.CalculateRoomBackLoss
        Dim hl As New ASHRAEHeatloss()
        hl.CalculateRoomBackLoss(room)
    End Sub

    ''' <summary>
    ''' Returns Nothing rather than an empty collection, so callers must handle Nothing.
    ''' </summary>
    Function ValidateProject(project As CADDocument) As CAD.Document.DesignValidation.DesignErrorCollection Implements IHeatlossMethod.ValidateProject

        Return Nothing

    End Function

    ReadOnly Property InfiltrationUI() As ISettingsTab Implements IHeatlossMethod.InfiltrationUI
        Get
            Return Nothing
        End Get
    End Property


    ReadOnly Property ConstructionUI() As CAD.Application.ISettingsTab Implements IHeatlossMethod.ConstructionUI
        Get
            'Removed requirement for backloss checkbox to be checked then this tab is added
            'which in turn forces mandatory UF value to be entered when checkbox is checked
            'as well as old constructions that will fail when their SI is the old non
            'ASHRAE friendly type no longer found in the ASHRAE 2021 SDB
            '
            'Rather than removing this, for now still check if backloss is enabled
            'but have it return nothing if it isn't so that there will be no UF stuff to
            'confuse our customers.
            'This will let us change it quicker if our customer makes a last minute change
            'of heart

            'Added null check to appease God of Null Reference Exception
            If App.AW.CurrentDocument Is Nothing Then
                Return Nothing
            End If
            ' A settings tab is offered only when auto backloss is enabled; Nothing means no
            ' tab.
            If App.AW.CurrentDocument.DesignSettings.IsAutoBacklossEnabled Then

                Return New ConstructionSettingsCSA2012()
            Else
                Return Nothing
            End If
        End Get
    End Property

    ReadOnly Property Reports() As ReportCollection Implements IHeatlossMethod.Reports
        Get
            Return New ReportCollection()
        End Get
    End Property

    ReadOnly Property IsCoolingAvailable() As Boolean Implements IHeatlossMethod.IsCoolingAvailable
        Get
            Return False
        End Get
    End Property

    ReadOnly Property IsLegacy() As Boolean Implements IHeatlossMethod.IsLegacy
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Private, so it can be reached only through IHeatlossMethod.
    ''' </summary>
    Private ReadOnly Property ConstructionSelectionControls() As HeatlossConstructionSelectionControls Implements IHeatlossMethod.ConstructionSelectionControls
        Get
            Return New ManualHeatlossConstructionSelectionControls()
        End Get
    End Property

    ReadOnly Property Logo_Small() As Drawing.Image Implements IHeatlossMethod.Logo_Small
        Get
            Return Nothing
        End Get
    End Property

    Public Sub ResetConstructionDefaults(project As CADDocument) Implements IHeatlossMethod.ResetConstructionDefaults

    End Sub

End Class
