''' <summary>
''' Formats one supply water temperature as a row of summary text for a materials list project. The
''' view holds the water temperature and the project. The project is consulted only for whether
''' radiant cooling is enabled, which decides whether cooling halves appear in the combined columns.
''' Every property reads the water temperature afresh, so the row follows its current values.
''' </summary>
Public Class MLWaterTempSupplySummaryView

    Private WaterTemp As Belderio.Radiant.GenericMaterials.MLFramework.MLWaterTemperature
    Private mlProject As Belderio.Radiant.GenericMaterials.MLFramework.MaterialsListProject

    Public Sub New(wt As Belderio.Radiant.GenericMaterials.MLFramework.MLWaterTemperature, mlProject As Belderio.Radiant.GenericMaterials.MLFramework.MaterialsListProject)
        Me.WaterTemp = wt
        Me.mlProject = mlProject
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return WaterTemp.Name
        End Get
    End Property

    Public ReadOnly Property TemperatureText As String
        Get
            Dim ret As String = String.Empty
            Dim ext As String = String.Empty
            ' The heating half is the temperature or "-". The cooling half is added when this
            ' temperature cools, and as " / - " when only the project has cooling, so rows line
            ' up. For example, a heating-only supply in a cooling project shows its heating
            ' temperature followed by " / - ".
            If WaterTemp.IsHeatingEnabled Then
                ret = LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(WaterTemp.Heating_Temperature)
            Else
                ret = "-"
            End If
            If WaterTemp.IsCoolingEnabled Then
                ext = " / " & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(WaterTemp.Cooling_Temperature)
            ElseIf mlProject.Settings.IsRadiantCoolingEnabled Then
                ext = " / - "
            End If
            Return ret & ext
        End Get
    End Property

    Public ReadOnly Property TotalFlowText As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(WaterTemp.TotalFlow)
        End Get
    End Property

    Public ReadOnly Property MaxHeadLossText As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueText(WaterTemp.MaxHeadloss)
        End Get
    End Property

    Public ReadOnly Property NumCircuitsText As String
        Get
            Return CStr(WaterTemp.Circuits.Count)
        End Get
    End Property

    Public ReadOnly Property TotalLoadText As String
        Get
            Dim ret As String = String.Empty
            Dim ext As String = String.Empty
            ' Loads use the application's display heat-loss template rather than the input
            ' templates. The cooling load is added whenever the project enables cooling, even if
            ' this temperature does not cool.
            ret = Belderio.CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(WaterTemp.Heating_TotalLoad)
            If mlProject.Settings.IsRadiantCoolingEnabled Then
                ext = " / " & Belderio.CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(WaterTemp.Cooling_TotalLoad)
            End If
            Return ret & ext
        End Get
    End Property

    Public ReadOnly Property NumZonesText As String
        Get
            ' Counts the zones served, not the circuits.
            Return CStr(WaterTemp.Circuits.ZonesServed.Count)
        End Get
    End Property

    Public ReadOnly Property FluidTypeText As String
        Get
            Return WaterTemp.Fluid.Name
        End Get
    End Property

    Public ReadOnly Property TotalGlycolVolText As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitVolumeTemplate.ValueText(WaterTemp.TotalGlycolVolume)
        End Get
    End Property

    Public ReadOnly Property TotalFluidVolText As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitVolumeTemplate.ValueText(WaterTemp.TotalFluidVolume)
        End Get
    End Property

    Public ReadOnly Property NumManifoldsText As String
        Get
            Return CStr(WaterTemp.Manifolds.Count)
        End Get
    End Property
End Class
