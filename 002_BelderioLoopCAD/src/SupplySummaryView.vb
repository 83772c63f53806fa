Imports Belderio.CAD

''' <summary>
''' Wraps a single water temperature supply and formats its name, temperature, flow, head loss,
''' circuit and zone counts, and total load as text. The values are read from the wrapped supply
''' each time a property is asked for, so the text follows any later change to that supply.
''' </summary>
Public Class SupplySummaryView
    Private ReadOnly wt As Document.WaterTemperatureSupply

    Public Sub New(wt As Document.WaterTemperatureSupply)
        Me.wt = wt
    End Sub
    Public ReadOnly Property Name As String
        Get
            Return wt.Name
        End Get
    End Property
    Public ReadOnly Property Temperature As String
        Get
            ' Uses the small water-temperature template and the supply's heating temperature.
            Return LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplateSmall.ValueText(wt.Heating_Temperature)
        End Get
    End Property
    Public ReadOnly Property TotalFlow As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(wt.TotalFlow)
        End Get
    End Property
    Public ReadOnly Property MaxHeadLoss As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueText(wt.MaxHeadloss)
        End Get
    End Property
    Public ReadOnly Property NumCircuits As String
        Get
            ' Counts circuits across all manifolds fed by this supply.
            Return CStr(wt.Manifolds.TotalNumberOfCircuits)
        End Get
    End Property
    Public ReadOnly Property TotalLoad As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(wt.Heating_TotalPower)
        End Get
    End Property
    Public ReadOnly Property NumZones As String
        Get
            Return wt.Manifolds.TotalNumberOfZones
        End Get
    End Property


End Class
