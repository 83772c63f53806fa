Imports Belderio.Units

Namespace Belderio.HeatLoss
    ''' <summary>
    ''' A room's, zone's or building's heat loss by part and the load each heating system meets.
    ''' </summary>
    Public Class HeatlossSummary

#Region "Fields"
        Private m_Name As String = ""
        Private m_Area As Measure(Of UnitArea) = UnitArea.Zero
        Private m_InteriorArea As Measure(Of UnitArea) = UnitArea.Zero
        Private m_RoomTemperature As Measure(Of UnitTemperature)
        Private m_HeatingTypeList As HeatingTypeCollection = New HeatingTypeCollection
        Private m_WallLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_DoorLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_WindowLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_SkylightLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_FloorLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_CeilingLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_BelowGradeWallLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_InfiltrationLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_AdditionalLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_SupplementalHeating As Measure(Of UnitPower) = UnitPower.Zero
        Private m_RadiantHeatingLoad As Measure(Of UnitPower) = UnitPower.Zero
        Private m_RadiantHeatingLoadIntoRoom As Measure(Of UnitPower) = UnitPower.Zero
        Private m_RadiantSystemLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_RecoveredPanelLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_ForcedAirLoad As Measure(Of UnitPower) = UnitPower.Zero
        Private m_BaseBoardLoad As Measure(Of UnitPower) = UnitPower.Zero
        Private m_OtherLoad As Measure(Of UnitPower) = UnitPower.Zero
        Private m_FloorPanelLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_IsMultipleRoomTemp As Boolean
        Private m_Count As Integer
#End Region

#Region "Properties"
        ''' <summary>Name of the room, zone or level summed.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>Floor area.</summary>
        Public Property Area As Measure(Of UnitArea)
            Get
                Return m_Area
            End Get
            Set(value As Measure(Of UnitArea))
                m_Area = value
            End Set
        End Property

        ''' <summary>Interior (net) floor area.</summary>
        Public Property InteriorArea As Measure(Of UnitArea)
            Get
                Return m_InteriorArea
            End Get
            Set(value As Measure(Of UnitArea))
                m_InteriorArea = value
            End Set
        End Property

        ''' <summary>Indoor design temperature; Nothing where the summed rooms differ.</summary>
        Public Property RoomTemperature As Measure(Of UnitTemperature)
            Get
                Return m_RoomTemperature
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_RoomTemperature = value
            End Set
        End Property

        ''' <summary>Heating types of the summed rooms.</summary>
        Public ReadOnly Property HeatingTypeList As HeatingTypeCollection
            Get
                Return m_HeatingTypeList
            End Get
        End Property

        ''' <summary>Walls above grade.</summary>
        Public Property WallLoss As Measure(Of UnitPower)
            Get
                Return m_WallLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_WallLoss = value
            End Set
        End Property

        ''' <summary>Doors.</summary>
        Public Property DoorLoss As Measure(Of UnitPower)
            Get
                Return m_DoorLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_DoorLoss = value
            End Set
        End Property

        ''' <summary>Windows.</summary>
        Public Property WindowLoss As Measure(Of UnitPower)
            Get
                Return m_WindowLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_WindowLoss = value
            End Set
        End Property

        ''' <summary>Skylights.</summary>
        Public Property SkylightLoss As Measure(Of UnitPower)
            Get
                Return m_SkylightLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_SkylightLoss = value
            End Set
        End Property

        ''' <summary>Floors.</summary>
        Public Property FloorLoss As Measure(Of UnitPower)
            Get
                Return m_FloorLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_FloorLoss = value
            End Set
        End Property

        ''' <summary>Ceilings.</summary>
        Public Property CeilingLoss As Measure(Of UnitPower)
            Get
                Return m_CeilingLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_CeilingLoss = value
            End Set
        End Property

        ''' <summary>Walls below grade.</summary>
        Public Property BelowGradeWallLoss As Measure(Of UnitPower)
            Get
                Return m_BelowGradeWallLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_BelowGradeWallLoss = value
            End Set
        End Property

        ''' <summary>Outdoor air.</summary>
        Public Property InfiltrationLoss As Measure(Of UnitPower)
            Get
                Return m_InfiltrationLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_InfiltrationLoss = value
            End Set
        End Property

        ''' <summary>Load added by the user.</summary>
        Public Property AdditionalLoss As Measure(Of UnitPower)
            Get
                Return m_AdditionalLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_AdditionalLoss = value
            End Set
        End Property

        ''' <summary>Load met by supplemental heating.</summary>
        Public Property SupplementalHeating As Measure(Of UnitPower)
            Get
                Return m_SupplementalHeating
            End Get
            Set(value As Measure(Of UnitPower))
                m_SupplementalHeating = value
            End Set
        End Property

        ''' <summary>Load met by radiant heating: the radiant load into the rooms plus the panels' back loss.</summary>
        Public Property RadiantHeatingLoad As Measure(Of UnitPower)
            Get
                Return m_RadiantHeatingLoad
            End Get
            Set(value As Measure(Of UnitPower))
                m_RadiantHeatingLoad = value
            End Set
        End Property

        ''' <summary>Radiant output reaching the room.</summary>
        Public Property RadiantHeatingLoadIntoRoom As Measure(Of UnitPower)
            Get
                Return m_RadiantHeatingLoadIntoRoom
            End Get
            Set(value As Measure(Of UnitPower))
                m_RadiantHeatingLoadIntoRoom = value
            End Set
        End Property

        ''' <summary>Back loss of the radiant panels.</summary>
        Public Property RadiantSystemLoss As Measure(Of UnitPower)
            Get
                Return m_RadiantSystemLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_RadiantSystemLoss = value
            End Set
        End Property

        ''' <summary>Back loss recovered by rooms below.</summary>
        Public Property RecoveredPanelLoss As Measure(Of UnitPower)
            Get
                Return m_RecoveredPanelLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_RecoveredPanelLoss = value
            End Set
        End Property

        ''' <summary>Load met by forced air.</summary>
        Public Property ForcedAirLoad As Measure(Of UnitPower)
            Get
                Return m_ForcedAirLoad
            End Get
            Set(value As Measure(Of UnitPower))
                m_ForcedAirLoad = value
            End Set
        End Property

        ''' <summary>Load met by baseboards.</summary>
        Public Property BaseBoardLoad As Measure(Of UnitPower)
            Get
                Return m_BaseBoardLoad
            End Get
            Set(value As Measure(Of UnitPower))
                m_BaseBoardLoad = value
            End Set
        End Property

        ''' <summary>Load met by other heating.</summary>
        Public Property OtherLoad As Measure(Of UnitPower)
            Get
                Return m_OtherLoad
            End Get
            Set(value As Measure(Of UnitPower))
                m_OtherLoad = value
            End Set
        End Property



        ''' <summary>Loss of the radiant panel through the floor.</summary>
        Public Property FloorPanelLoss As Measure(Of UnitPower)
            Get
                Return m_FloorPanelLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_FloorPanelLoss = value
            End Set
        End Property

#End Region

        ''' <summary>Names of the heating types in the summary, joined with commas.</summary>
        Public ReadOnly Property HeatingType As String
            Get
                Return String.Join(", ", m_HeatingTypeList.Select(Function(t) t.Name))
            End Get
        End Property

        ''' <summary>True where the summed rooms are kept at different temperatures.</summary>
        Public ReadOnly Property IsMultipleRoomTemp As Boolean
            Get
                Return m_IsMultipleRoomTemp
            End Get
        End Property

        ''' <summary>Conduction through the envelope: walls, openings, floor, ceiling and below grade walls.</summary>
        Public ReadOnly Property TotalConductiveHeatloss As Measure(Of UnitPower)
            Get
                Return Sum(m_WallLoss, m_DoorLoss, m_WindowLoss, m_SkylightLoss, m_FloorLoss, m_CeilingLoss, m_BelowGradeWallLoss)
            End Get
        End Property

        ''' <summary>Conduction plus outdoor air plus the load added by the user.</summary>
        Public ReadOnly Property TotalHeatloss As Measure(Of UnitPower)
            Get
                Return Sum(TotalConductiveHeatloss, m_InfiltrationLoss, m_AdditionalLoss)
            End Get
        End Property

        ''' <summary>Total heat loss per unit of area (see UnitLoadArea); zero with no area.</summary>
        Public ReadOnly Property UnitLoss As Measure(Of UnitPowerFlux)
            Get
                Return PerArea(TotalHeatloss)
            End Get
        End Property

        ''' <summary>Same as <see cref="UnitLoss"/>.</summary>
        Public ReadOnly Property TotalHeatlossUnit As Measure(Of UnitPowerFlux)
            Get
                Return UnitLoss
            End Get
        End Property

        ''' <summary>Radiant heating load per unit of area; zero with no area.</summary>
        Public ReadOnly Property RadiantHeatingLoadUnit As Measure(Of UnitPowerFlux)
            Get
                Return PerArea(m_RadiantHeatingLoad)
            End Get
        End Property

        ''' <summary>What the heating systems deliver: radiant (with the panels' back loss), forced air, baseboard and other.</summary>
        Public ReadOnly Property TotalLoad As Measure(Of UnitPower)
            Get
                Return Sum(m_RadiantHeatingLoad, m_ForcedAirLoad, m_BaseBoardLoad, m_OtherLoad)
            End Get
        End Property

        ''' <summary>Area the per-area figures are worked out on: the interior area, else the area.</summary>
        Public ReadOnly Property UnitLoadArea As Measure(Of UnitArea)
            Get
                Return If(SI.M2(m_InteriorArea) > 0, m_InteriorArea, m_Area)
            End Get
        End Property

        ''' <summary>Summaries added into this one.</summary>
        Public ReadOnly Property Count As Integer
            Get
                Return m_Count
            End Get
        End Property

        ''' <summary>Floor loss plus the radiant panel's loss through the floor.</summary>
        Public ReadOnly Property TotalFloorLoad As Measure(Of UnitPower)
            Get
                Return Sum(m_FloorLoss, m_FloorPanelLoss)
            End Get
        End Property

        ''' <summary>All component losses: conduction and the radiant panel's loss through the floor (outdoor air and the added load stand beside them).</summary>
        Public ReadOnly Property TotalComponentLoad As Measure(Of UnitPower)
            Get
                Return Sum(TotalConductiveHeatloss, m_FloorPanelLoss)
            End Get
        End Property

        ''' <summary>Walls per unit area.</summary>
        Public ReadOnly Property WallLossUnit As Measure(Of UnitPowerFlux)
            Get
                Return PerArea(m_WallLoss)
            End Get
        End Property

        ''' <summary>Windows per unit area.</summary>
        Public ReadOnly Property WindowLossUnit As Measure(Of UnitPowerFlux)
            Get
                Return PerArea(m_WindowLoss)
            End Get
        End Property

        ''' <summary>Doors per unit area.</summary>
        Public ReadOnly Property DoorLossUnit As Measure(Of UnitPowerFlux)
            Get
                Return PerArea(m_DoorLoss)
            End Get
        End Property

        ''' <summary>Skylights per unit area.</summary>
        Public ReadOnly Property SkylightLossUnit As Measure(Of UnitPowerFlux)
            Get
                Return PerArea(m_SkylightLoss)
            End Get
        End Property

        ''' <summary>Ceilings per unit area.</summary>
        Public ReadOnly Property CeilingLossUnit As Measure(Of UnitPowerFlux)
            Get
                Return PerArea(m_CeilingLoss)
            End Get
        End Property

        ''' <summary>Outdoor air per unit area.</summary>
        Public ReadOnly Property InfiltrationLossUnit As Measure(Of UnitPowerFlux)
            Get
                Return PerArea(m_InfiltrationLoss)
            End Get
        End Property

        ''' <summary>Added load per unit area.</summary>
        Public ReadOnly Property AdditionalLossUnit As Measure(Of UnitPowerFlux)
            Get
                Return PerArea(m_AdditionalLoss)
            End Get
        End Property

        ''' <summary>Recovered panel loss per unit area.</summary>
        Public ReadOnly Property RecoveredPanelLossUnit As Measure(Of UnitPowerFlux)
            Get
                Return PerArea(m_RecoveredPanelLoss)
            End Get
        End Property

        ''' <summary>Floor load per unit area.</summary>
        Public ReadOnly Property TotalFloorLoadUnit As Measure(Of UnitPowerFlux)
            Get
                Return PerArea(TotalFloorLoad)
            End Get
        End Property

        ''' <summary>Component load per unit area.</summary>
        Public ReadOnly Property TotalComponentLoadUnit As Measure(Of UnitPowerFlux)
            Get
                Return PerArea(TotalComponentLoad)
            End Get
        End Property

        ''' <summary>Load met by the heating systems per unit area.</summary>
        Public ReadOnly Property TotalUnitLoad As Measure(Of UnitPowerFlux)
            Get
                Return PerArea(TotalLoad)
            End Get
        End Property

        ''' <summary>Sets every load and area back to zero and empties the heating types.</summary>
        Public Sub Clear()
            For Each f In GetType(HeatlossSummary).GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                If f.FieldType Is GetType(Measure(Of UnitPower)) Then f.SetValue(Me, UnitPower.Zero)
            Next
            m_Area = UnitArea.Zero
            m_InteriorArea = UnitArea.Zero
            m_Volume = UnitVolume.Zero
            m_RoomTemperature = Nothing
            m_IsMultipleRoomTemp = False
            m_HeatingTypeList.Clear()
            m_Count = 0
        End Sub

        ''' <summary>
        ''' Adds another summary (a room's to a zone's, say): every load and area is summed, the
        ''' heating types are merged, and the room temperature is kept only while all agree.
        ''' </summary>
        Public Sub Add(other As HeatlossSummary)
            If other Is Nothing Then Return
            Dim empty = m_Count = 0
            m_WallLoss = Sum(m_WallLoss, other.m_WallLoss)
            m_DoorLoss = Sum(m_DoorLoss, other.m_DoorLoss)
            m_WindowLoss = Sum(m_WindowLoss, other.m_WindowLoss)
            m_SkylightLoss = Sum(m_SkylightLoss, other.m_SkylightLoss)
            m_FloorLoss = Sum(m_FloorLoss, other.m_FloorLoss)
            m_CeilingLoss = Sum(m_CeilingLoss, other.m_CeilingLoss)
            m_BelowGradeWallLoss = Sum(m_BelowGradeWallLoss, other.m_BelowGradeWallLoss)
            m_InfiltrationLoss = Sum(m_InfiltrationLoss, other.m_InfiltrationLoss)
            m_AdditionalLoss = Sum(m_AdditionalLoss, other.m_AdditionalLoss)
            m_SupplementalHeating = Sum(m_SupplementalHeating, other.m_SupplementalHeating)
            m_RadiantHeatingLoad = Sum(m_RadiantHeatingLoad, other.m_RadiantHeatingLoad)
            m_RadiantHeatingLoadIntoRoom = Sum(m_RadiantHeatingLoadIntoRoom, other.m_RadiantHeatingLoadIntoRoom)
            m_RadiantSystemLoss = Sum(m_RadiantSystemLoss, other.m_RadiantSystemLoss)
            m_RecoveredPanelLoss = Sum(m_RecoveredPanelLoss, other.m_RecoveredPanelLoss)
            m_ForcedAirLoad = Sum(m_ForcedAirLoad, other.m_ForcedAirLoad)
            m_BaseBoardLoad = Sum(m_BaseBoardLoad, other.m_BaseBoardLoad)
            m_OtherLoad = Sum(m_OtherLoad, other.m_OtherLoad)
            m_FloorPanelLoss = Sum(m_FloorPanelLoss, other.m_FloorPanelLoss)
            m_Area = (SI.M2(m_Area) + SI.M2(other.m_Area)) * UnitArea.Meters2
            m_InteriorArea = (SI.M2(m_InteriorArea) + SI.M2(other.m_InteriorArea)) * UnitArea.Meters2
            m_Volume = m_Volume + other.m_Volume
            For Each t In other.m_HeatingTypeList
                If Not m_HeatingTypeList.Contains(t) Then m_HeatingTypeList.Add(t)
            Next
            If empty Then
                m_RoomTemperature = other.m_RoomTemperature
                m_IsMultipleRoomTemp = other.m_IsMultipleRoomTemp
            ElseIf other.m_IsMultipleRoomTemp OrElse Not SameTemperature(m_RoomTemperature, other.m_RoomTemperature) Then
                m_IsMultipleRoomTemp = True
                m_RoomTemperature = Nothing
            End If
            m_Count += Math.Max(1, other.m_Count)
        End Sub

        Private Shared Function SameTemperature(a As Measure(Of UnitTemperature), b As Measure(Of UnitTemperature)) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return Math.Abs(SI.C(a) - SI.C(b)) < 0.000001
        End Function

        Private Function PerArea(p As Measure(Of UnitPower)) As Measure(Of UnitPowerFlux)
            Dim a = SI.M2(UnitLoadArea)
            If a <= 0 Then Return UnitPowerFlux.Zero
            Return (SI.W(p) / a) * UnitPowerFlux.Watts_Per_m2
        End Function

        Private Shared Function Sum(ParamArray parts As Measure(Of UnitPower)()) As Measure(Of UnitPower)
            Dim w As Double = 0
            For Each p In parts
                w += SI.W(p)
            Next
            Return SI.Power(w)
        End Function
    End Class

    ''' <summary>
    ''' A list of summaries.
    ''' </summary>
    Public Class HeatlossSummaryCollection
        Inherits System.Collections.ObjectModel.Collection(Of HeatlossSummary)

        ''' <summary>One summary adding up all of the list.</summary>
        Public Function Total() As HeatlossSummary
            Dim t As New HeatlossSummary
            For Each s In Me
                t.Add(s)
            Next
            Return t
        End Function
    End Class
End Namespace
