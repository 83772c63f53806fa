' Presents one Manifold as a row object for a data grid. Getters read through to the manifold and
' to its supply/return info, water temperatures and loads. Setters write straight back into the
' same manifold, so an edit in the grid changes the model itself. The delta-T text properties
' check typed input against measure templates and throw ArgumentOutOfRangeException when it does
' not pass. The fluid setter changes the fluid through a command object. A nested keyed collection
' indexes the rows by manifold ID.
Imports Belderio.CAD.Document.DrawingEntities

Public Class ManifoldGridViewRow
    Implements ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Every property below reads or writes through this field; the row keeps no values of its own.
    ''' </summary>
    Private Manifold As Manifold

    Public Sub New(ByVal man As Manifold)
        ' Precondition: man must not be Nothing, because every property dereferences it on first
        ' access.
        Manifold = man
    End Sub

    ''' <summary>
    ''' Only the ManifoldSettings setter raises this event; the other setters change the manifold
    ''' without notifying bound views.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public ReadOnly Property ID As String
        Get
            ' This string is also the key used by ManifoldGridViewRowCollection, so two rows with
            ' the same ID cannot sit in one collection; KeyedCollection throws ArgumentException
            ' on a duplicate key.
            Return Manifold.ID.ToString
        End Get
    End Property

    Public ReadOnly Property IsSnowMelt As Boolean
        Get
            Return Manifold.IsSnowMelt
        End Get
    End Property

    Public Property ManifoldSettings As Radiant.ManifoldSettings
        Get
            Return Manifold.ManifoldSettings
        End Get
        Set(ByVal value As Radiant.ManifoldSettings)
            Manifold.ManifoldSettings = value
            ' The event names ManifoldTypeName rather than ManifoldSettings, because that text is
            ' read from the settings object; raising it makes a bound view re-read the type-name
            ' column after the settings change.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("ManifoldTypeName"))
        End Set
    End Property

    Public Property ManifoldSRSettings As Radiant.SupplyReturn.SupplyReturnInformation
        Get
            Return Manifold.SupplyReturnInfo
        End Get
        Set(ByVal value As Radiant.SupplyReturn.SupplyReturnInformation)
            Manifold.SupplyReturnInfo = value
        End Set
    End Property

    Public ReadOnly Property PrimaryDesignMode As CAD.Document.RadiantDesignMode
        Get
            Return Manifold.PrimaryDesignMode
        End Get
    End Property
    Public ReadOnly Property ManifoldTypeName As String
        Get
            Return Manifold.ManifoldSettings.TypeName
        End Get
    End Property

    Public Property Name As String
        Get
            Return Manifold.Name
        End Get
        Set(ByVal value As String)
            Manifold.Name = value
        End Set
    End Property

#Region "Circuits, FirstCalcLayers"
    Public ReadOnly Property NumberOfCircuits As Integer
        Get
            Return Manifold.NumberOfCircuits
        End Get
    End Property

    Public ReadOnly Property NumberOfActuators As Integer
        Get
            Return Manifold.TotalNumberOfActuators
        End Get
    End Property


    Public ReadOnly Property AvgCircuitLength As Units.Measure(Of Units.UnitLength)
        Get
            ' In quick-design documents the figure comes from the QD panels instead of the drawn
            ' circuits; CircuitLengths below makes the same choice.
            If Manifold.Document.RadiantQuickDesign Then
                Return Manifold.QDPanels.AverageCircuitLength
            End If
            Return Manifold.Circuits.AverageLength
        End Get
    End Property
    Public ReadOnly Property CircuitLengths As String
        Get
            If Manifold.Document.RadiantQuickDesign Then
                ' The list of lengths is turned into range text using the circuit-length input
                ' template.
                Return Manifold.QDPanels.CircuitLengths.RangeText(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
            End If
            Return Manifold.Circuits.CircuitLengths.RangeText(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
        End Get
    End Property

    Public Property HeightAboveFloor As Units.Measure(Of Units.UnitLength)
        Get
            Return Manifold.HeightAboveFloor
        End Get
        Set(ByVal value As Units.Measure(Of Units.UnitLength))
            Manifold.HeightAboveFloor = value
        End Set
    End Property

#End Region

    Public ReadOnly Property TotalFlow
        Get
            Return Manifold.FlowRate
        End Get
    End Property

    Public ReadOnly Property SR_Headloss As Units.Measure(Of Units.UnitPressure)
        Get
            Return Manifold.SupplyReturnInfo.TotalHeadloss
        End Get
    End Property

    Public Property SR_Length As Units.Measure(Of Units.UnitLength)
        Get
            Return Manifold.SupplyReturnInfo.Length
        End Get
        Set(ByVal value As Units.Measure(Of Units.UnitLength))
            ' This writes into the existing SupplyReturnInfo object in place instead of replacing
            ' it.
            Manifold.SupplyReturnInfo.Length = value
        End Set
    End Property

    Public ReadOnly Property SR_TubeTypeName As String
        Get
            ' A tube type ID that is not in the provider's list gives "n/a" instead of an error
            ' from the Item lookup.
            If LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypesAll.Contains(Manifold.SupplyReturnInfo.TubeTypeID) Then
                Return LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypesAll.Item(Manifold.SupplyReturnInfo.TubeTypeID).Text
            End If
            Return "n/a"
        End Get
    End Property

    Public Property SR_TubeTypeID As String
        Get
            Return Manifold.SupplyReturnInfo.TubeTypeID
        End Get
        Set(ByVal value As String)
            Manifold.SupplyReturnInfo.TubeTypeID = value
        End Set
    End Property

    Public Property SR_IsAutoSized As Boolean
        Get
            Return Manifold.SupplyReturnInfo.IsAutoSized
        End Get
        Set(ByVal value As Boolean)
            Manifold.SupplyReturnInfo.IsAutoSized = value
        End Set
    End Property
    Public ReadOnly Property SR_IsPipeNetworkSR() As Boolean
        Get
            Return Manifold.SupplyReturnInfo.IsPipeNetworkSR
        End Get
    End Property

    Public ReadOnly Property SupplyTemperature_Heating As Units.Measure(Of Units.UnitTemperature)
        Get
            Return Manifold.WaterTemperatureSupply.Heating_Temperature
        End Get
    End Property

    Public ReadOnly Property SupplyTemperature_Cooling As Units.Measure(Of Units.UnitTemperature)
        Get
            Return Manifold.WaterTemperatureSupply.Cooling_Temperature
        End Get
    End Property

    Public ReadOnly Property ManifoldBodyHeadLoss As Units.Measure(Of Units.UnitPressure)
        Get
            Return Manifold.BodyHeadloss
        End Get
    End Property


    Public ReadOnly Property MaxCircuitHeadloss As Units.Measure(Of Units.UnitPressure)
        Get
            Return Manifold.MaxCircuitHeadloss
        End Get
    End Property

    Public ReadOnly Property MaxHeadLoss As Units.Measure(Of Units.UnitPressure)
        Get
            Return Manifold.MaxHeadloss
        End Get
    End Property

    Public Property DeltaT_HeatingText As String
        Get
            ' A cooling-mode manifold shows "-" here, while DeltaT_CoolingText shows "-" in every
            ' other mode, so each manifold displays exactly one of the two values.
            If Manifold.PrimaryDesignMode = CAD.Document.RadiantDesignMode.Cooling Then
                Return "-"
            End If
            Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(Manifold.Heating_DesignDeltaT)
        End Get
        Set(ByVal value As String)
            ' Empty input resets the design delta T through the manifold and skips validation.
            If value = String.Empty Then
                Manifold.ResetDesignDeltaT()
                Return
            End If
            Dim m As Units.Measure(Of Units.UnitTemperatureDiff) = Nothing
            ' If the text equals what the getter already shows, nothing is written, so
            ' re-committing an unchanged cell does no work.
            If value = DeltaT_HeatingText Then Exit Property
            ' Text that fails the template check throws, and the exception carries the template's
            ' ValidationText.
            If Not LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.Validate(value) Then
                Throw New ArgumentOutOfRangeException(LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValidationText)
            End If
            ' TryParse can still fail after Validate passes; that case throws the same exception,
            ' so m is assigned only when parsing succeeds.
            If LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.TryParse(value, m) Then
                Manifold.Heating_DesignDeltaT = m
            Else
                Throw New ArgumentOutOfRangeException(LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValidationText)
            End If


        End Set
    End Property

    Public Property DeltaT_CoolingText As String
        Get
            If Not Manifold.PrimaryDesignMode = CAD.Document.RadiantDesignMode.Cooling Then
                Return "-"
            End If
            Return LoopCADAddOnBase.MeasureInputTemplates.CoolingDesignDeltaTUnitTemplate.ValueText(Manifold.Cooling_DesignDeltaT)
        End Get
        Set(ByVal value As String)
            ' This mirrors the heating setter, but uses the cooling template and the
            ' Cooling_DesignDeltaT value.
            If value = String.Empty Then
                Manifold.ResetDesignDeltaT()
                Return
            End If
            Dim m As Units.Measure(Of Units.UnitTemperatureDiff) = Nothing
            If value = DeltaT_CoolingText Then Exit Property
            If Not LoopCADAddOnBase.MeasureInputTemplates.CoolingDesignDeltaTUnitTemplate.Validate(value) Then
                Throw New ArgumentOutOfRangeException(LoopCADAddOnBase.MeasureInputTemplates.CoolingDesignDeltaTUnitTemplate.ValidationText)
            End If
            If LoopCADAddOnBase.MeasureInputTemplates.CoolingDesignDeltaTUnitTemplate.TryParse(value, m) Then
                Manifold.Cooling_DesignDeltaT = m
            Else
                Throw New ArgumentOutOfRangeException(LoopCADAddOnBase.MeasureInputTemplates.CoolingDesignDeltaTUnitTemplate.ValidationText)
            End If


        End Set
    End Property


    Public Property FluidText As String
        Get
            If Manifold.Fluid IsNot Nothing Then
                Return Manifold.Fluid.Name
            End If
            Return "N/A"
        End Get
        Set(ByVal fluidName As String)
            ' The manifold is placed in a one-item entity collection because
            ' ChangeManifoldFluidCommand takes a collection of entities.
            Dim eCol As New CAD.Document.EntityCollection
            eCol.Add(Manifold)
            ' Empty text leaves the fluid unchanged.
            If fluidName = String.Empty Then Exit Property
            ' The first fluid whose name matches exactly is applied; an unknown name changes
            ' nothing and raises no error.
            For Each item In LoopCADAddOnBase.Instance.FluidTypeList
                If item.Name = fluidName Then
                    Dim cmd As New ChangeManifoldFluidCommand(eCol, item)
                    cmd.Execute()
                    Exit For
                End If
            Next
        End Set
    End Property

    Public ReadOnly Property TotalLoad_Cooling As Units.Measure(Of Units.UnitPower)
        Get
            Return Manifold.Cooling_TotalLoad
        End Get
    End Property

    Public ReadOnly Property TotalLoad_Heating As Units.Measure(Of Units.UnitPower)
        Get
            Return Manifold.Heating_TotalLoad
        End Get
    End Property

    Public Class ManifoldGridViewRowCollection
        Inherits ObjectModel.KeyedCollection(Of String, ManifoldGridViewRow)

        Protected Overrides Function GetKeyForItem(ByVal item As ManifoldGridViewRow) As String
            ' ID is already a string, so this returns the same text that the row displays.
            Return item.ID.ToString
        End Function

    End Class

End Class
