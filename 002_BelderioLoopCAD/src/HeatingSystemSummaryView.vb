' Builds read-only display strings for one room's heating summary, layered over the room data that
' RoomSummary exposes. The constructor passes the room to the base class, then caches one shared
' measure-input template per kind of quantity. Each Text property then reads a base-class value
' and formats it through the matching template, so the formatting applied is whatever those
' templates carry. A shared comparison orders views by zone and then by room name, so a list of
' them can be sorted.
Imports Belderio.CAD

Public Class HeatingSystemSummaryView
    Inherits RoomSummary

    Private flowTemplate As Units.MeasureInputTemplate(Of Units.UnitVolumetricFlowRate)
    Private areaTemplate As Units.MeasureInputTemplate(Of Units.UnitArea)
    Private waterTemperatureTemplate As Units.MeasureInputTemplate(Of Units.UnitTemperature)
    Private circuitLengthTemplate As Units.MeasureInputTemplate(Of Units.UnitLength)
    Private spacingTemplate As Units.MeasureInputTemplate(Of Units.UnitLength)
    Private unitLoadTemplate As Units.MeasureInputTemplate(Of Units.UnitPowerFlux)
    Private heatLossTemplate As Units.MeasureInputTemplate(Of Units.UnitPower)
    Private insulationTemplate As Units.MeasureInputTemplate(Of Units.UnitRValue)
    ''' <summary>
    ''' The templates are read once here, after the base constructor has run; every Text property
    ''' below formats through these cached fields rather than fetching the shared templates again.
    ''' </summary>
    Public Sub New(room As Document.DrawingEntities.Room)
        MyBase.New(room)
        flowTemplate = LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate
        areaTemplate = LoopCADAddOnBase.MeasureInputTemplates.AreaInputTemplateAllowZero
        waterTemperatureTemplate = LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate
        circuitLengthTemplate = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate
        spacingTemplate = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate
        unitLoadTemplate = LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate
        heatLossTemplate = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
        insulationTemplate = LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate
    End Sub
    ''' <summary>
    ''' Orders by zone first and by room name second. The zone difference is scaled by 100 before
    ''' the name comparison is added. For example, zones 3 and 1 give (3 - 1) * 100 = 200 plus the
    ''' name result. Equal zones give 0, so the alphanumeric name order alone decides. The zone sets
    ''' the sign only while the name result stays smaller than 100 in magnitude.
    ''' </summary>
    Friend Shared Function CompareByZoneAndRoom(first As HeatingSystemSummaryView, second As HeatingSystemSummaryView) As Integer
        Dim result As Integer
        Try
            ' CInt rounds to the nearest integer, with halves going to the even value, so zone
            ' numbers closer than 0.005 (for example 1.004 against 1) give 0 here and fall through
            ' to the name comparison.
            result = CInt((CDbl(first.ZoneNumber) - CDbl(second.ZoneNumber)) * 100)
            result += Library.AlphanumComparator.CompareStrings(first.RoomName, second.RoomName)
        Catch ex As Exception
            result = 0
        End Try
        Return result
    End Function
    Public ReadOnly Property ZoneNumberText As String
        Get
            Return Me.ZoneNumber.ToString
        End Get
    End Property
    Public ReadOnly Property ManifoldListText As String
        Get
            ' A room with no circuits collection shows "n/a" rather than a manifold list.
            If Circuits IsNot Nothing Then
                Return Me.Circuits.Manifolds.ListText
            Else
                Return "n/a"
            End If
        End Get
    End Property

    Public ReadOnly Property RoomNameText As String
        Get
            Return Me.RoomName
        End Get
    End Property
    Public ReadOnly Property HeatingTypeText As String
        Get
            Return Me.HeatingTypeAbr
        End Get
    End Property
    Public ReadOnly Property AreaText As String
        Get
            Return areaTemplate.ValueText(Me.TotalArea)
        End Get
    End Property
    Public ReadOnly Property HeatedAreaText As String
        Get
            Return areaTemplate.ValueText(Me.NetHeatedArea)
        End Get
    End Property
    Public ReadOnly Property TubeSizeText As String
        Get
            Return Me.TubeSize
        End Get
    End Property

    Public ReadOnly Property RHCircuitsText As String


        Get
            ' A plain count with no unit template; CStr gives the invariant digits of
            ' NumberOfCircuits.
            Return CStr(Me.NumberOfCircuits)
        End Get
    End Property
    Public ReadOnly Property AvgSpacingText As String
        Get
            Return spacingTemplate.ValueText(Me.AvgSpacing)
        End Get
    End Property
    Public ReadOnly Property TotalTubingText As String
        Get
            Return circuitLengthTemplate.ValueText(Me.TotalTubeLength)
        End Get
    End Property
    Public ReadOnly Property FloorCoverRvText As String
        Get
            Return insulationTemplate.ValueText(Me.FloorCoverRv)
        End Get
    End Property
    Public ReadOnly Property MinRHTempText As String
        Get
            ' Formats the base RequiredSupplyTemp value with the water temperature template.
            Return waterTemperatureTemplate.ValueText(Me.RequiredSupplyTemp)
        End Get
    End Property
    Public ReadOnly Property UnitRHLoadText As String
        Get
            Return unitLoadTemplate.ValueText(Me.UnitLoad)
        End Get
    End Property
    ''' <summary>
    ''' The radiant, forced-air, baseboard, other, total and supplemental load texts all share
    ''' heatLossTemplate, so they appear in one unit and can be compared side by side.
    ''' </summary>
    Public ReadOnly Property RHLoadText As String
        Get
            Return heatLossTemplate.ValueText(Me.TotalRadiantLoad)
        End Get
    End Property
    Public ReadOnly Property ForcedAirLoadText As String
        Get
            Return heatLossTemplate.ValueText(Me.ForcedAirLoad)
        End Get
    End Property
    Public ReadOnly Property BaseBoardLoadText As String
        Get
            Return heatLossTemplate.ValueText(Me.BaseBoardLoad)
        End Get
    End Property
    Public ReadOnly Property OtherLoadText As String
        Get
            Return heatLossTemplate.ValueText(Me.OtherLoads)
        End Get
    End Property
    Public ReadOnly Property TotalLoadText As String
        Get
            Return heatLossTemplate.ValueText(Me.TotalRoomLoad)
        End Get
    End Property
    Public ReadOnly Property SupplementalLoadText As String
        Get
            Return heatLossTemplate.ValueText(Me.SupplementalHeatingLoad)
        End Get
    End Property


End Class
