' Wraps one quick design area and exposes its zone, heating, area, tubing, spacing, temperature
' and load values as text for a report row. Each property reads the wrapped area when it is called
' and formats the value through an application or add-on measure template, so the text follows the
' area's current values and the templates' current units. Nothing is cached, and properties can be
' read in any order.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Units

Public Class QuickDesignAreaReportView
    Public Sub New(qda As QuickDesignArea)
        m_qda = qda
    End Sub

    ''' <summary>
    ''' Set once by the constructor and read by every property. The constructor only stores it, so a
    ''' Nothing area fails on the first property read rather than at construction.
    ''' </summary>
    Private ReadOnly m_qda As QuickDesignArea

    Public ReadOnly Property Zone() As String
        Get
            Return m_qda.ZoneName
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return m_qda.Name
        End Get
    End Property

    Public ReadOnly Property HeatingType() As String
        Get
            ' The secondary type is shown only when supplemental heat is strictly above zero. For
            ' example, primary short name "A" and secondary "B" give "A,B" with any positive
            ' supplemental heat, but just "A" when it is zero.
            If m_qda.SupplementalHeat > UnitPower.Zero Then
                Return $"{m_qda.HeatingType.ShortName},{m_qda.SecondaryHeatingType.ShortName}"
            Else
                Return m_qda.HeatingType.ShortName
            End If
        End Get
    End Property

    Public ReadOnly Property Area() As String
        Get
            Return App.AW.MeasureDisplayTemplates.AreaTemplate.ValueText(m_qda.Area)
        End Get
    End Property

    Public ReadOnly Property HeatedArea() As String
        Get
            Return App.AW.MeasureDisplayTemplates.AreaTemplate.ValueText(m_qda.FloorHeatingPanel.ActivePanelHeatingArea)
        End Get
    End Property

    Public ReadOnly Property Manifold() As String
        Get
            Return m_qda.FloorHeatingPanel.ManifoldID
        End Get
    End Property

    Public ReadOnly Property TubeSize() As String
        Get
            ' The tube type is looked up by the panel's tube type ID through the radiant provider,
            ' and only its nominal size text is returned.
            Return LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(m_qda.FloorHeatingPanel.TubeTypeID).NominalSize.Text
        End Get
    End Property

    Public ReadOnly Property NumCircuits() As String
        Get
            Return m_qda.FloorHeatingPanel.NumCircuits
        End Get
    End Property

    Public ReadOnly Property Spacing() As String
        Get
            ' A multi-spacing value, when set, takes precedence and formats itself with the
            ' circuit spacing template. Otherwise the panel's single Spacing value goes through
            ' the same template, so both cases use the same units.
            If m_qda.FloorHeatingPanel.MultiSpacing IsNot Nothing Then
                Return m_qda.FloorHeatingPanel.MultiSpacing.ToString(LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate)
            Else
                Return LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(m_qda.FloorHeatingPanel.Spacing)
            End If
        End Get
    End Property

    Public ReadOnly Property TotalTubingLength() As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(m_qda.FloorHeatingPanel.CircuitLength)
        End Get
    End Property

    Public ReadOnly Property CoveringRv() As String
        Get
            Return App.AW.MeasureDisplayTemplates.RValueTemplate.ValueText(m_qda.FloorCovering.Rv)
        End Get
    End Property

    Public ReadOnly Property RequiredTemp() As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(m_qda.FloorHeatingPanel.RequiredSupplyWaterTemp)
        End Get
    End Property

    Public ReadOnly Property UnitLoad()
        Get
            Return App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText(m_qda.FloorHeatingPanel.TotalUnitLoad)
        End Get
    End Property

    Public ReadOnly Property TotalRadiantHeatingLoad() As String
        Get
            Return App.AW.MeasureInputTemplates.HeatLossTemplate.ValueText(m_qda.FloorHeatingPanel.TotalRadiantLoad)
        End Get
    End Property

    ''' <summary>
    ''' Supplemental and TotalLoad use the same heat-loss display template, so the two columns
    ''' appear in matching units.
    ''' </summary>
    Public ReadOnly Property Supplemental() As String
        Get
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(m_qda.SupplementalHeat)
        End Get
    End Property

    Public ReadOnly Property TotalLoad() As String
        Get
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(m_qda.TotalHeatingLoad)
        End Get
    End Property
End Class
