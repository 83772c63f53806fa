' Shows one manual unit load for commercial design, in heating or cooling mode, and breaks it into
' a radiant load, a back loss or gain, and a total. Initialize stores the design defaults and
' templates, binds the input box to the defaults property for the current mode, and fills the
' summary once. Setting UnitLoadType only changes the labels, so the mode must be set before
' Initialize for the binding to follow it. Later edits in the input box recompute the summary
' through the same routine, with the same 0.2 fraction.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.Library
Imports Belderio.Units
Imports Belderio.Units.Templates
Imports Belderio.Units.Utils
Public Class CommercialManualLoadInputControl

    ''' <summary>
    ''' Heating until a caller sets UnitLoadType.
    ''' </summary>
    Private mUnitLoadType As UnitLoadMode = UnitLoadMode.Heating

    Private mDesignDefaults As DesignDefaults
    Private mInputTemplates As InputTemplates

    ''' <summary>
    ''' Both arguments must be set before the binding and summary below, which read them.
    ''' </summary>
    Public Sub Initialize(designSettings As DesignDefaults, inputTemplates As InputTemplates)
        mDesignDefaults = designSettings
        mInputTemplates = inputTemplates

        BindUnitLoad()
        If UnitLoadType = UnitLoadMode.Heating Then
            UpdateLoadSummary(mDesignDefaults.UnitLoadAboveGrade, CheckBoxUnitLoadInclude.Checked, 0.2)
        Else
            UpdateLoadSummary(mDesignDefaults.UnitLoadCooling, CheckBoxUnitLoadInclude.Checked, 0.2)
        End If

    End Sub

    Private Sub BindUnitLoad()

        ' The binding ties the box to the named property on the defaults object, so the mode
        ' chooses which stored value is edited.
        If UnitLoadType = UnitLoadMode.Heating Then
            Me.MeasureInputTextBoxHeatingUnitLoad.BindValue(mDesignDefaults, NameOf(mDesignDefaults.UnitLoadAboveGrade), mInputTemplates.UnitLoadTemplate)
        Else
            Me.MeasureInputTextBoxHeatingUnitLoad.BindValue(mDesignDefaults, NameOf(mDesignDefaults.UnitLoadCooling), mInputTemplates.UnitLoadTemplate)
        End If

    End Sub

    Private Sub SetUnitTemplates(unitTemplates As UnitTemplates)
        Me.MeasureInputTextBoxHeatingUnitLoad.Template = unitTemplates.UnitHeatLossTemplate
    End Sub

    ''' <summary>
    ''' backLoss is a fraction of load. Example: load 100, backLoss 0.2 gives a back part of 20;
    ''' checked gives radiant 80 and total 100, unchecked gives radiant 100 and total 120.
    ''' </summary>
    Private Sub UpdateLoadSummary(load As Measure(Of UnitPowerFlux), checked As Boolean, backLoss As Double)
        If load Is Nothing Then Return
        Dim temp1 As Measure(Of UnitPowerFlux) = load * backLoss
        Dim temp2 As Measure(Of UnitPowerFlux)
        ' Checked means the entered load already contains the back part, so it is taken out of the
        ' radiant share.
        If checked Then temp2 = load - temp1 Else temp2 = load
        Dim loadTotal As Measure(Of UnitPowerFlux) = temp2 + temp1

        Me.MeasureLabelRadiantLoad.SetValue(temp2, mInputTemplates.UnitLoadTemplate)
        Me.MeasureLabelBackLoss.SetValue(temp1, mInputTemplates.UnitLoadTemplate)
        Me.MeasureLabelTotal.SetValue(loadTotal, mInputTemplates.UnitLoadTemplate)
    End Sub

    Public Enum UnitLoadMode
        Heating = 0
        Cooling = 1
    End Enum


    Public Property UnitLoadType As UnitLoadMode
        Get
            Return mUnitLoadType
        End Get

        Set(value As UnitLoadMode)
            ' Only the labels change here; the binding and summary stay as they were.
            mUnitLoadType = value
            UpdateLabels(value)
        End Set
    End Property

    Private Sub UpdateLabels(mode As UnitLoadMode)
        If mode = UnitLoadMode.Heating Then
            Me.LabelUnitLoadHeader.Text = "Heating"
            Me.LabelUnitLoad.Text = "Heating Unit Load:"
            Me.LabelUnitLoadIncludes.Text = "Unit Loads Include Back Loss:"
            Me.LabelBackLossPercent.Text = "Back Loss:"
            Me.LabelLoadSummary.Text = "Heating Load Summary:"
            Me.LabelBackLoss.Text = "Back Loss:"
        ElseIf mode = UnitLoadMode.Cooling Then
            Me.LabelUnitLoadHeader.Text = "Cooling"
            Me.LabelUnitLoad.Text = "Cooling Unit Load:"
            Me.LabelUnitLoadIncludes.Text = "Unit Loads Include Back Gain:"
            Me.LabelBackLossPercent.Text = "Back Gain:"
            Me.LabelLoadSummary.Text = "Cooling Load Summary:"
            Me.LabelBackLoss.Text = "Back Gain:"
        End If
    End Sub

    Private Sub MeasureInputTextBoxHeatingUnitLoad_ValueChanged(sender As Object, e As EventArgs) Handles MeasureInputTextBoxHeatingUnitLoad.ValueChanged
        UpdateLoadSummary(MeasureInputTextBoxHeatingUnitLoad.Value, CheckBoxUnitLoadInclude.Checked, 0.2)
    End Sub

End Class
