' Wraps the heat-loss summary passed to the constructor and exposes its fields as strings for
' display. Name and HeatingType pass straight through. Area, temperature, loss and load values
' each go through a matching template's ValueText: losses and totals share the heat-loss template,
' unit values use the unit heat-loss template, and temperature becomes a fixed word when several
' room temperatures apply. The class keeps no other state and needs no call order beyond
' construction.
Imports Belderio.CAD.Application

''' <summary>
''' Read-only text view of one heat-loss summary for display. Every value is formatted with the
''' application's measure display templates each time it is read.
''' </summary>
Public Class HeatlossSummaryView
    ''' <summary>
    ''' Assigned only in the constructor and never reassigned here, so every property reads from the
    ''' same stored summary.
    ''' </summary>
    Private _summary As HeatLoss.HeatlossSummary
    Sub New(summary As HeatLoss.HeatlossSummary)
        _summary = summary
    End Sub

    Public ReadOnly Property Name As String
        Get
            ' Returned as stored, with no template applied, unlike the measured values.
            Return _summary.Name
        End Get
    End Property
    Public ReadOnly Property Area As String
        Get

            ' Area is the only value that goes through the area template.
            Return App.AW.MeasureDisplayTemplates.AreaTemplate.ValueText(_summary.Area)
        End Get
    End Property
    Public ReadOnly Property HeatingType As String
        Get
            ' Passed through as stored, like Name, so it bypasses the measure templates.
            Return _summary.HeatingType
        End Get
    End Property
    Public ReadOnly Property RoomTemperature As String
        Get
            ' When the summary covers rooms at different temperatures, this text replaces a
            ' single value.
            If _summary.IsMultipleRoomTemp = True Then
                ' This check runs before the template lookup, so in the multiple case the
                ' temperature template is never used, whatever RoomTemperature holds.
                Return "Multiple"
            End If
            Return App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueText(_summary.RoomTemperature)
        End Get
    End Property
    Public ReadOnly Property RecoveredPanelLoss As String
        Get
            ' This value and every loss below through AdditionalLoss go through the same heat-loss
            ' template, so they all display in one format.
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(_summary.RecoveredPanelLoss)
        End Get
    End Property


    Public ReadOnly Property WallLoss As String
        Get
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(_summary.WallLoss)
        End Get
    End Property

    Public ReadOnly Property WindowLoss As String
        Get
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(_summary.WindowLoss)
        End Get
    End Property

    Public ReadOnly Property DoorLoss As String
        Get
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(_summary.DoorLoss)
        End Get
    End Property


    Public ReadOnly Property SkylightLoss As String
        Get
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(_summary.SkylightLoss)
        End Get
    End Property


    Public ReadOnly Property FloorLoss As String
        Get
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(_summary.FloorLoss)
        End Get
    End Property


    ''' <summary>
    ''' Formatted with the heat-loss template, like the loss values around it.
    ''' </summary>
    Public ReadOnly Property TotalFloorLoad As String
        Get
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(_summary.TotalFloorLoad)
        End Get
    End Property


    Public ReadOnly Property CeilingLoss As String
        Get
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(_summary.CeilingLoss)
        End Get
    End Property


    Public ReadOnly Property InfiltrationLoss As String
        Get
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(_summary.InfiltrationLoss)
        End Get
    End Property


    Public ReadOnly Property AdditionalLoss As String
        Get
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(_summary.AdditionalLoss)
        End Get
    End Property


    Public ReadOnly Property TotalHeatloss As String
        Get
            ' Shares the heat-loss template with the individual losses, so the total and its parts
            ' read alike.
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(_summary.TotalHeatloss)
        End Get
    End Property

    Public ReadOnly Property TotalLoad As String
        Get
            ' Also uses the heat-loss template, the same one as TotalHeatloss.
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(_summary.TotalLoad)
        End Get
    End Property

    ''' <summary>
    ''' Uses the unit heat-loss template rather than the heat-loss one.
    ''' </summary>
    Public ReadOnly Property UnitLoss As String
        Get
            Return App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText(_summary.UnitLoss)
        End Get
    End Property

    Public ReadOnly Property TotalUnitLoad As String
        Get
            ' Uses the same unit heat-loss template as UnitLoss, not the heat-loss template used
            ' by TotalLoad.
            Return App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText(_summary.TotalUnitLoad)
        End Get
    End Property
End Class
