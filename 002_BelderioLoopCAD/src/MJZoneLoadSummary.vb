' Turns Manual J zone and room load results into display strings, one object per table row,
' formatting each power, area and temperature through the shared templates of
' LoopCADAddOnBase.MeasureInputTemplates. MJZoneLoadSummary holds the values handed to it and
' works in one of two modes chosen by its constructor. In load mode it formats heating, sensible
' and latent power. In area mode it reuses the Heating and Sensible columns for heating and
' cooling area and leaves Latent blank. The other four classes wrap a JZone or JRoom and read
' through it on every property get, and each of their constructors sets the Summer load method on
' the wrapped object's ZoneLoad, which changes that object for all other code using it.
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Units

Public Class MJZoneLoadSummary

    Private _name As String
    Private _heating As Measure(Of UnitPower)
    Private _sensible As Measure(Of UnitPower)
    Private _latent As Measure(Of UnitPower)
    Private _heatingArea As Measure(Of UnitArea)
    Private _coolingArea As Measure(Of UnitArea)
    ''' <summary>
    ''' Set by whichever constructor ran and never changed afterwards, so it fixes which group of
    ''' fields the getters read; the other group stays Nothing.
    ''' </summary>
    Private _isSummaryCreatedForArea As Boolean = False

    ''' <summary>
    ''' Both templates are read from LoopCADAddOnBase.MeasureInputTemplates when the instance is
    ''' created; loads go through ValueText and areas through ValueUnitsText.
    ''' </summary>
    Private _heatLossTemplate As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
    Private _areaTemplate As MeasureInputTemplate(Of UnitArea) = LoopCADAddOnBase.MeasureInputTemplates.AreaInputTemplateAllowZero

    ''' <summary>
    ''' Load mode: the area fields stay Nothing, and any of the three loads may be Nothing, which
    ''' its property then shows as an empty string.
    ''' </summary>
    Public Sub New(ByVal name As String, heating As Measure(Of UnitPower), sensible As Measure(Of UnitPower), latent As Measure(Of UnitPower))
        _name = name
        _heating = heating
        _sensible = sensible
        _latent = latent
        _isSummaryCreatedForArea = False
    End Sub

    ''' <summary>
    ''' Area mode: the load fields stay Nothing but are never read, because every getter returns
    ''' before reaching them while the flag is True.
    ''' </summary>
    Public Sub New(name As String, heatingArea As Measure(Of UnitArea), coolingArea As Measure(Of UnitArea))
        _name = name
        _heatingArea = heatingArea
        _coolingArea = coolingArea
        _isSummaryCreatedForArea = True
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property Heating As String
        Get
            ' In area mode this column shows the heating area, or an empty string when it is
            ' Nothing, and never falls through to the load fields.
            If _isSummaryCreatedForArea Then
                If _heatingArea IsNot Nothing Then
                    Return _areaTemplate.ValueUnitsText(_heatingArea)
                Else
                    Return String.Empty
                End If
            End If

            If _heating IsNot Nothing Then
                Return _heatLossTemplate.ValueText(_heating)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property Sensible As String
        Get
            ' In area mode the Sensible column carries the cooling area instead of a sensible
            ' load.
            If _isSummaryCreatedForArea Then
                If _coolingArea IsNot Nothing Then
                    Return _areaTemplate.ValueUnitsText(_coolingArea)
                Else
                    Return String.Empty
                End If
            End If

            If _sensible IsNot Nothing Then
                Return _heatLossTemplate.ValueText(_sensible)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property Latent As String
        Get
            ' Area mode has no third value, so this column is always blank there, whatever _latent
            ' holds.
            If _isSummaryCreatedForArea Then
                Return String.Empty
            End If

            If _latent IsNot Nothing Then
                Return _heatLossTemplate.ValueText(_latent)
            Else
                Return String.Empty
            End If
        End Get
    End Property

End Class

Public Class ZoneHeatingSummary

    ''' <summary>
    ''' Holds the JZone itself, not copies of its values, so each get reflects the zone's current
    ''' data.
    ''' </summary>
    Private _zone As JZone
    Private _heatLossTemplate As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
    Private _areaTemplate As MeasureInputTemplate(Of UnitArea) = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
    Private _temperatureTemplate As MeasureInputTemplate(Of UnitTemperature) = LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate
    Public Sub New(Zone As JZone)
        _zone = Zone
        ' Writes to the zone's own ZoneLoad object, so the Summer load method stays set after this
        ' summary is gone and every other reader of the zone sees it.
        _zone.ZoneLoad.LoadMethod = JLoadMethod.Summer
    End Sub

    Public ReadOnly Property Zone As String
        Get
            Return _zone.Name
        End Get
    End Property

    Public ReadOnly Property Area As String
        Get
            Return _areaTemplate.ValueText(_zone.Rooms.TotalArea)
        End Get
    End Property

    Public ReadOnly Property RoomTemperature As String
        Get
            ' A zone shows a range built from its rooms' indoor heating temperatures, where
            ' RoomHeatingSummary shows one room's single value.
            Return _zone.Rooms.IndoorHeatingTempRange.RangeText(LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate)
        End Get
    End Property

    Public ReadOnly Property TotalLoad As String
        Get
            ' The heating total is the winter sensible load; heating rows have no latent column.
            Return _heatLossTemplate.ValueText(_zone.ZoneLoad.Winter.TotalSensibleLoad)
        End Get
    End Property

End Class
Public Class RoomHeatingSummary
    Private _room As JRoom
    Private _heatLossTemplate As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
    Private _areaTemplate As MeasureInputTemplate(Of UnitArea) = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
    Private _temperatureTemplate As MeasureInputTemplate(Of UnitTemperature) = LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate

    Public Sub New(Room As JRoom)
        _room = Room
        ' Same side effect as the zone wrappers: the room's ZoneLoad is switched to the Summer
        ' load method on construction.
        _room.ZoneLoad.LoadMethod = JLoadMethod.Summer
    End Sub

    Public ReadOnly Property Room As String
        Get
            Return _room.Name
        End Get
    End Property

    Public ReadOnly Property LevelGroup As String
        Get
            Return _room.LevelGroup
        End Get
    End Property

    Public ReadOnly Property Area As String
        Get
            Return _areaTemplate.ValueText(_room.Area)
        End Get
    End Property

    Public ReadOnly Property RoomTemperature As String
        Get
            ' A single room's heating temperature, formatted with the heating temperature
            ' template.
            Return _temperatureTemplate.ValueText(_room.TempHeating)
        End Get
    End Property

    Public ReadOnly Property TotalLoad As String
        Get
            Return _heatLossTemplate.ValueText(_room.ZoneLoad.Winter.TotalSensibleLoad)
        End Get
    End Property

End Class


Public Class ZoneCoolingSummary

    Private _zone As JZone
    Private _heatLossTemplate As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
    Private _areaTemplate As MeasureInputTemplate(Of UnitArea) = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
    Private _temperatureTemplate As MeasureInputTemplate(Of UnitTemperature) = LoopCADAddOnBase.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate
    Public Sub New(Zone As JZone)
        _zone = Zone
        ' Sets the Summer load method on the zone's ZoneLoad, changing shared state as the heating
        ' wrapper does.
        _zone.ZoneLoad.LoadMethod = JLoadMethod.Summer
    End Sub

    Public ReadOnly Property Zone As String
        Get
            Return _zone.Name
        End Get
    End Property

    Public ReadOnly Property Area As String
        Get
            Return _areaTemplate.ValueText(_zone.Rooms.TotalArea)
        End Get
    End Property

    Public ReadOnly Property RoomTemperature As String
        Get
            ' Same range display as the heating row, but built from the cooling temperatures and
            ' formatted with the cooling template.
            Return _zone.Rooms.IndoorCoolingTempRange.RangeText(LoopCADAddOnBase.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate)
        End Get
    End Property

    Public ReadOnly Property AED As String
        Get
            ' Renders the peak cooling season AED flag as the fixed text YES or NO for the table.
            If _zone.ZoneLoad.PeakCoolingSeasonLoad.IsAED Then
                Return "YES"
            Else
                Return "NO"
            End If
        End Get
    End Property

    Public ReadOnly Property Sensible As String
        Get
            ' Sensible and latent both come from the peak cooling season load, not from the Winter
            ' load used by the heating rows.
            Return _heatLossTemplate.ValueText(_zone.ZoneLoad.PeakCoolingSeasonLoad.TotalSensibleLoad)
        End Get
    End Property

    Public ReadOnly Property Latent As String
        Get
            Return _heatLossTemplate.ValueText(_zone.ZoneLoad.PeakCoolingSeasonLoad.TotalLatentLoad)
        End Get
    End Property

End Class
Public Class RoomCoolingSummary
    Private _room As JRoom
    Private _heatLossTemplate As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
    Private _areaTemplate As MeasureInputTemplate(Of UnitArea) = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
    Private _temperatureTemplate As MeasureInputTemplate(Of UnitTemperature) = LoopCADAddOnBase.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate

    Public Sub New(Room As JRoom)
        _room = Room
        ' Switches the room's ZoneLoad to the Summer load method, a lasting change on the room.
        _room.ZoneLoad.LoadMethod = JLoadMethod.Summer
    End Sub

    Public ReadOnly Property Room As String
        Get
            Return _room.Name
        End Get
    End Property

    Public ReadOnly Property LevelGroup As String
        Get
            Return _room.LevelGroup
        End Get
    End Property

    Public ReadOnly Property Area As String
        Get
            Return _areaTemplate.ValueText(_room.Area)
        End Get
    End Property

    Public ReadOnly Property RoomTemperature As String
        Get
            ' Uses the room's cooling temperature, where RoomHeatingSummary uses TempHeating.
            Return _temperatureTemplate.ValueText(_room.TempCooling)
        End Get
    End Property

    Public ReadOnly Property AED As String
        Get
            ' YES or NO from the room's peak cooling season AED flag.
            If _room.ZoneLoad.PeakCoolingSeasonLoad.IsAED Then
                Return "YES"
            Else
                Return "NO"
            End If
        End Get
    End Property

    Public ReadOnly Property Sensible As String
        Get
            Return _heatLossTemplate.ValueText(_room.ZoneLoad.PeakCoolingSeasonLoad.TotalSensibleLoad)
        End Get
    End Property

    Public ReadOnly Property Latent As String
        Get
            Return _heatLossTemplate.ValueText(_room.ZoneLoad.PeakCoolingSeasonLoad.TotalLatentLoad)
        End Get
    End Property

End Class
