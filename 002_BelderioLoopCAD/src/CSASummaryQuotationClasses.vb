' These classes turn CSA heat-loss and heat-gain results into display rows whose public properties
' return text. The results covered are foundations, glazing, rooms, zones, load totals and
' internal room loads. Each row either stores raw measures or keeps a reference to a Room or
' CSAZone. It formats values through the add-on's shared measure templates each time a getter
' runs, so the text reflects the underlying values at read time. CSAFoundationSummaryCollection is
' the one place that combines data: entries whose foundation settings compare equal are merged by
' summing their area and heat loss. CSALoadSummary picks between power and area formatting
' according to which constructor built it.
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.HeatLoss.CSA2012.Basements
Imports Belderio.Reports.ActiveReports
Imports Belderio.Units

#Region "Modelling"

Public Class CSAFoundationSummary
    ''' <summary>
    ''' The templates are taken from the add-on's shared template set when the instance is created:
    ''' the power template formats Heatloss and the area template formats Area.
    ''' </summary>
    Private MeasureInputTemplates As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
    Private MeasureInputTemplates2 As MeasureInputTemplate(Of UnitArea) = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
    Private MeasureInputTemplatesHeatLossAndResist As MeasureInputTemplate(Of UnitRValue) = LoopCADAddOnBase.MeasureInputTemplates.SuspendedInsulationInputTemplate


    ''' <summary>
    ''' The zero and empty assignments are overwritten straight away, so the stored values end up
    ''' being the arguments exactly as passed, including Nothing.
    ''' </summary>
    Sub New(ByVal code As String, ByVal foundationsettings As CSAFoundationSettings, ByVal area As Measure(Of UnitArea), ByVal heatloss As Measure(Of UnitPower))
        Me.Area = UnitArea.Zero
        Me.Heatloss = UnitPower.Zero
        CodeItem = String.Empty
        CodeItem = code
        FoundatingSettings = foundationsettings
        Me.Area = area
        Me.Heatloss = heatloss
    End Sub

    ''' <summary>
    ''' These settings are the merge key in CSAFoundationSummaryCollection.AddNew, and CSACode,
    ''' Description and Picture read through CurrentFoundation. They must therefore be set before
    ''' those getters run.
    ''' </summary>
    Property FoundatingSettings As CSAFoundationSettings
    ''' <summary>
    ''' Area and Heatloss are writable because AddNew adds later contributions onto an existing
    ''' summary instead of creating a new row.
    ''' </summary>
    Property Area As Measure(Of UnitArea)
    Property Heatloss As Measure(Of UnitPower)
    ''' <summary>
    ''' CodeItem keeps the code given at construction. CSACode is separate and is read from the
    ''' settings' current foundation, so the two can differ.
    ''' </summary>
    Property CodeItem As String

    ''' <summary>
    ''' Basement is checked first, so settings flagged as both basement and slab report "Basement
    ''' Floors". Settings with neither flag give an empty string.
    ''' </summary>
    ReadOnly Property ConstructionType As String
        Get
            If FoundatingSettings.IsBasement Then
                Return "Basement Floors"
            ElseIf FoundatingSettings.IsSlabOnGrade Then
                Return "Slab Floors"
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ReadOnly Property AreaString As String
        Get
            ' Formatting happens on every read, so an Area increased by AddNew after construction
            ' shows the summed value.
            Return MeasureInputTemplates2.ValueText(Area)

        End Get
    End Property

    ReadOnly Property HeatlossString As String
        Get
            Return MeasureInputTemplates.ValueText(Heatloss)
        End Get
    End Property

    ReadOnly Property CSACode As String
        Get
            Return FoundatingSettings.CurrentFoundation.CSAID
        End Get
    End Property

    ReadOnly Property Description As String
        Get
            Return FoundatingSettings.CurrentFoundation.DetailedDescriptionFormatted
        End Get
    End Property

    ''' <summary>
    ''' Builds one "Key: Value" line per pair, each ending in a newline. For example, pairs (A, "1")
    ''' and (B, "2") give "A: 1", newline, "B: 2", newline. An empty list gives an empty string. The
    ''' templates come from App.AW rather than from this class's fields.
    ''' </summary>
    ReadOnly Property Options As String
        Get
            Dim text As String = String.Empty

            For Each keyvalue In FoundatingSettings.SettingsTextList(App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero,
                                                                     App.AW.MeasureInputTemplates.ExposedLengthInputTemplate)
                text += keyvalue.Key + ": " + keyvalue.Value + System.Environment.NewLine
            Next

            Return text
        End Get
    End Property

    ReadOnly Property Picture As Image
        Get
            Return FoundatingSettings.CurrentFoundation.GetFoundationImage()
        End Get
    End Property


End Class

Public Class CSAFoundationSummaryCollection
    Inherits ObjectModel.Collection(Of CSAFoundationSummary)

    ''' <summary>
    ''' Scans every existing item rather than stopping at the first match, so each item with equal
    ''' settings receives the added area and heat loss. A new summary is created only when nothing
    ''' matched, which means the code of the first entry for a given set of settings is the one
    ''' kept.
    ''' </summary>
    Overloads Sub AddNew(code As String, foundationsettings As CSAFoundationSettings, area As Measure(Of UnitArea), heatloss As Measure(Of UnitPower))
        Dim containssettings As Boolean = False


        For Each item As CSAFoundationSummary In Me
            ' Matching uses CSAFoundationSettings.AreSettingsEqual, not reference identity, so
            ' separate settings objects with equal content merge into one row.
            If CSAFoundationSettings.AreSettingsEqual(item.FoundatingSettings, foundationsettings) Then
                containssettings = True
                ' Summing relies on the Measure addition operator. For example, settings S added
                ' with 10 m² and 500 W and then again with 5 m² and 200 W leave one entry holding
                ' 15 m² and 700 W.
                item.Area += area
                item.Heatloss += heatloss
            End If
        Next

        If Not containssettings Then

            Dim foundationSummary As New CSAFoundationSummary(code, foundationsettings, area, heatloss)
            Add(foundationSummary)
        End If


    End Sub

End Class

''' <summary>
''' Holds one glazing row's raw values. Type, Description and Exposure are returned as given, while
''' the measures and SHGC are converted to text in their getters.
''' </summary>
Public Class CSAGlazingSummary
    Private _Type As String
    Private _Description As String
    Private _RValue As Measure(Of UnitRValue)
    Private _Area As Measure(Of UnitArea)
    Private _Heating As Measure(Of UnitPower)
    Private _Cooling As Measure(Of UnitPower)
    Private _Exposure As String
    Private _SHGC As Double
    Private MeasureInputTemplates As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
    Private MeasureInputTemplates2 As MeasureInputTemplate(Of UnitArea) = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
    Private MeasureInputTemplatesHeatLossAndResist As MeasureInputTemplate(Of UnitRValue) = LoopCADAddOnBase.MeasureInputTemplates.SuspendedInsulationInputTemplate

    ''' <summary>
    ''' The type is optional and defaults to an empty string when the caller groups rows some other
    ''' way.
    ''' </summary>
    Sub New(ByVal description As String,
            ByVal rValue As Measure(Of UnitRValue),
            ByVal area As Measure(Of UnitArea),
            ByVal heating As Measure(Of UnitPower),
            ByVal cooling As Measure(Of UnitPower),
            ByVal exposure As String,
            ByVal SHGC As Double,
            Optional ByVal type As String = "")
        Me._Type = type
        Me._Description = description
        Me._RValue = rValue
        Me._Area = area
        Me._Heating = heating
        Me._Cooling = cooling
        Me._Exposure = exposure
        Me._SHGC = SHGC
    End Sub

    Public ReadOnly Property Type As String
        Get
            Return _Type
        End Get
    End Property

    Public ReadOnly Property Description As String
        Get
            Return _Description
        End Get
    End Property

    ''' <summary>
    ''' The R-value is formatted with the suspended-insulation template, the only R-value template
    ''' this class holds.
    ''' </summary>
    Public ReadOnly Property RValue As String
        Get
            Return MeasureInputTemplatesHeatLossAndResist.ValueText(_RValue)
        End Get
    End Property

    Public ReadOnly Property Area As String
        Get
            Return MeasureInputTemplates2.ValueText(_Area)
        End Get
    End Property

    Public ReadOnly Property Heating As String
        Get
            Return MeasureInputTemplates.ValueText(_Heating)
        End Get
    End Property

    Public ReadOnly Property Cooling As String
        Get
            Return MeasureInputTemplates.ValueText(_Cooling)
        End Get
    End Property

    Public ReadOnly Property Exposure As String
        Get
            Return _Exposure
        End Get
    End Property

    ''' <summary>
    ''' SHGC is always shown with two decimals, so 0.456 becomes "0.46". The decimal separator
    ''' follows the current culture.
    ''' </summary>
    Public ReadOnly Property SHGC As String
        Get
            Return _SHGC.ToString("0.00")
        End Get
    End Property


End Class

''' <summary>
''' Pairs a type label with the glazing rows listed under it. Both are plain settable properties
''' assigned from the constructor arguments.
''' </summary>
Public Class CSAGlazingSummaryCollection
    Public Property Type As String
    Public Property Glazings As ObjectModel.Collection(Of CSAGlazingSummary)

    Sub New(ByVal Type As String, ByVal Glazings As ObjectModel.Collection(Of CSAGlazingSummary))
        Me.Type = Type
        Me.Glazings = Glazings
    End Sub
End Class

''' <summary>
''' Keeps a reference to the Room and reads it on every getter, so the row shows the room's current
''' values. A Nothing room fails on the first property read, not in the constructor.
''' </summary>
Public Class CSAHeatingRoomSummary
    Private MeasureInputTemplates As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
    Private MeasureInputTemplates2 As MeasureInputTemplate(Of UnitArea) = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
    Private MeasureInputTemplates4 As MeasureInputTemplate(Of UnitTemperature) = LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate
    Private MeasureInputTemplates3 As MeasureInputTemplate(Of UnitVolumetricFlowRate) = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate

    Sub New(ByVal Room As Room)
        Me._Room = Room
    End Sub

    ReadOnly Property Room As String
        Get
            Return _Room.Name
        End Get
    End Property

    ReadOnly Property LevelGroup As String
        Get
            Return _Room.LevelGroup
        End Get
    End Property

    ReadOnly Property Area As String
        Get
            Return MeasureInputTemplates2.ValueText(_Room.Area)

        End Get
    End Property

    ReadOnly Property RoomTemperature As String
        Get
            ' Uses the heating design temperature with the heating temperature template. The
            ' cooling room summary mirrors this with its cooling counterparts.
            Return MeasureInputTemplates4.ValueText(_Room.HeatingDesignTemperature)

        End Get
    End Property

    ReadOnly Property TotalLoad As String
        Get
            ' The heating load is the TotalLoad of the room's HeatLoss, formatted with the power
            ' template.
            Return MeasureInputTemplates.ValueText(_Room.HeatLoss.TotalLoad)

        End Get
    End Property

    ReadOnly Property HeatingAirFlow As String
        Get
            ' Air flow is formatted with the blower CFM template.
            Return MeasureInputTemplates3.ValueText(_Room.HeatingAirFlow)

        End Get
    End Property

    ''' <summary>
    ''' This reference is set only in the constructor and never replaced.
    ''' </summary>
    Dim _Room As Room
End Class

''' <summary>
''' Mirrors the heating room summary but reads HeatGain, CoolingDesignTemperature and
''' CoolingAirFlow, and uses the cooling temperature template.
''' </summary>
Public Class CSACoolingRoomSummary
    Private MeasureInputTemplates As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
    Private MeasureInputTemplates2 As MeasureInputTemplate(Of UnitArea) = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
    Private MeasureInputTemplates4 As MeasureInputTemplate(Of UnitTemperature) = LoopCADAddOnBase.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate
    Private MeasureInputTemplates3 As MeasureInputTemplate(Of UnitVolumetricFlowRate) = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate

    Sub New(ByVal Room As Room)
        Me._Room = Room
    End Sub

    ReadOnly Property Room As String
        Get
            Return _Room.Name
        End Get
    End Property

    ReadOnly Property LevelGroup As String
        Get
            Return _Room.LevelGroup
        End Get
    End Property

    ReadOnly Property Area As String
        Get
            Return MeasureInputTemplates2.ValueText(_Room.Area)

        End Get
    End Property

    ReadOnly Property RoomTemperature As String
        Get
            Return MeasureInputTemplates4.ValueText(_Room.CoolingDesignTemperature)

        End Get
    End Property

    ReadOnly Property TotalLoad As String
        Get
            ' Heat gain is formatted with the same power template used for heat loss, so both
            ' loads appear in the same units.
            Return MeasureInputTemplates.ValueText(_Room.HeatGain.TotalLoad)

        End Get
    End Property

    ReadOnly Property CoolingAirFlow As String
        Get
            Return MeasureInputTemplates3.ValueText(_Room.CoolingAirFlow)

        End Get
    End Property

    Dim _Room As Room
End Class


''' <summary>
''' Zone-level counterpart of the heating room summary, reading a CSAZone on each getter.
''' </summary>
Public Class CSAHeatingZoneSummary
    Private MeasureInputTemplates As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
    Private MeasureInputTemplates2 As MeasureInputTemplate(Of UnitArea) = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
    Private MeasureInputTemplates3 As MeasureInputTemplate(Of UnitTemperature) = LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate
    Private MeasureInputTemplates4 As MeasureInputTemplate(Of UnitVolumetricFlowRate) = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate

    Sub New(ByVal Zone As CSAZone)
        Me._Zone = Zone
    End Sub

    ReadOnly Property Zone As String
        Get
            Return _Zone.Name
        End Get
    End Property

    ReadOnly Property Area As String
        Get
            Return MeasureInputTemplates2.ValueText(_Zone.Area)

        End Get
    End Property

    ReadOnly Property RoomTemperature As String
        Get
            ' The temperature is shown as range text built from the zone's indoor heating range.
            ' It uses the shared heating template directly rather than the instance field.
            Return _Zone.IndoorHeatingTempRange().RangeText(LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate)
        End Get

    End Property

    ReadOnly Property TotalLoad As String
        Get
            Return MeasureInputTemplates.ValueText(_Zone.HeatLoss.TotalLoad)

        End Get
    End Property

    ReadOnly Property HeatingAirFlow As String
        Get
            Return MeasureInputTemplates4.ValueText(_Zone.HeatingAirflow)

        End Get
    End Property

    Dim _Zone As CSAZone
End Class

Public Class CSACoolingZoneSummary
    Private MeasureInputTemplates As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
    Private MeasureInputTemplates2 As MeasureInputTemplate(Of UnitArea) = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
    Private MeasureInputTemplates3 As MeasureInputTemplate(Of UnitTemperature) = LoopCADAddOnBase.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate
    Private MeasureInputTemplates4 As MeasureInputTemplate(Of UnitVolumetricFlowRate) = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate

    Sub New(ByVal Zone As CSAZone)
        Me._Zone = Zone
    End Sub

    ReadOnly Property Zone As String
        Get
            Return _Zone.Name
        End Get
    End Property

    ReadOnly Property Area As String
        Get
            Return MeasureInputTemplates2.ValueText(_Zone.Area)

        End Get
    End Property

    ReadOnly Property RoomTemperature As String
        Get
            ' The cooling range is formatted through the shared cooling template, matching the
            ' heating zone summary's approach.
            Return _Zone.IndoorCoolingTempRange().RangeText(LoopCADAddOnBase.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate)
        End Get

    End Property

    ReadOnly Property TotalLoad As String
        Get
            Return MeasureInputTemplates.ValueText(_Zone.HeatGain.TotalLoad)

        End Get
    End Property

    ''' <summary>
    ''' The property is declared without an As clause, so its type is Object. The value it returns
    ''' is the formatted cooling air flow text.
    ''' </summary>
    ReadOnly Property CoolingAirFlow
        Get
            Return MeasureInputTemplates4.ValueText(_Zone.CoolingAirFlow)

        End Get
    End Property

    Dim _Zone As CSAZone
End Class

''' <summary>
''' One name with a heat-loss value and a heat-gain value, held either as power or as area depending
''' on the constructor used.
''' </summary>
Public Class CSALoadSummary
    Dim _Name As String
    Dim _Heatloss As Measure(Of UnitPower)
    Dim _Heatgain As Measure(Of UnitPower)
    Dim _HeatlossArea As Measure(Of UnitArea)
    Dim _HeatgainArea As Measure(Of UnitArea)
    ''' <summary>
    ''' This flag is fixed by the constructor and selects which pair of fields, and which template,
    ''' the getters use.
    ''' </summary>
    Dim _AreaMode As Boolean = False
    ''' <summary>
    ''' Area values use the template that allows zero, so zero areas format like any other value.
    ''' </summary>
    Dim MeasureInputTemplates2 As MeasureInputTemplate(Of UnitArea) = LoopCADAddOnBase.MeasureInputTemplates.AreaInputTemplateAllowZero
    Dim MeasureInputTemplates As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate

    ''' <summary>
    ''' Power mode: the two area fields are left as Nothing.
    ''' </summary>
    Sub New(ByVal name As String, ByVal heatloss As Measure(Of UnitPower), ByVal heatgain As Measure(Of UnitPower))
        _Name = name
        _AreaMode = False
        _Heatloss = heatloss
        _Heatgain = heatgain
    End Sub

    ''' <summary>
    ''' Area mode: the two power fields are left as Nothing.
    ''' </summary>
    Sub New(ByVal name As String, ByVal heatlossarea As Measure(Of UnitArea), ByVal heatgainarea As Measure(Of UnitArea))
        _Name = name
        _AreaMode = True
        _HeatgainArea = heatgainarea
        _HeatlossArea = heatlossarea
    End Sub

    ReadOnly Property Name As String
        Get
            Return _Name

        End Get
    End Property

    ReadOnly Property HeatGain As String
        Get

            ' In area mode the text comes from ValueUnitsText, which includes units, while power
            ' mode uses ValueText. A missing value in either mode gives an empty string instead of
            ' failing.
            If _AreaMode Then
                If Not _HeatgainArea Is Nothing Then
                    Return MeasureInputTemplates2.ValueUnitsText(_HeatgainArea)
                Else : Return String.Empty
                End If
            Else
                If Not _Heatgain Is Nothing Then
                    Return MeasureInputTemplates.ValueText(_Heatgain)
                Else : Return String.Empty
                End If
            End If
        End Get


    End Property

    ReadOnly Property HeatLoss As String
        Get

            ' Follows the same branching as HeatGain. For example, a row built with the area
            ' overload and a Nothing heat-loss area returns "".
            If _AreaMode Then
                If Not _HeatlossArea Is Nothing Then
                    Return MeasureInputTemplates2.ValueUnitsText(_HeatlossArea)
                Else : Return String.Empty
                End If
            Else
                If Not _Heatloss Is Nothing Then
                    Return MeasureInputTemplates.ValueText(_Heatloss)
                Else : Return String.Empty
                End If
            End If
        End Get
    End Property

End Class

''' <summary>
''' One room's internal cooling load, stored as a measure and formatted with the power template when
''' read.
''' </summary>
Public Class CSAInternalRoomLoadSummary
    Dim _Name As String
    Dim _HeatGain As Measure(Of UnitPower)
    Dim MeasureInputTemplates As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate

    Sub New(ByVal roomName As String, ByVal coolingLoad As Measure(Of UnitPower))
        _Name = roomName
        _HeatGain = coolingLoad
    End Sub

    ReadOnly Property RoomName As String
        Get
            Return _Name
        End Get
    End Property

    ReadOnly Property InternalCoolingLoad As String
        Get
            Return MeasureInputTemplates.ValueText(_HeatGain)
        End Get
    End Property
End Class
#End Region
