' Presents one Room as a row of text values for the building data view by implementing
' IBuildingDataObjectView. Read-only columns format values from the room, its heat-loss summary,
' its radiant panel and a RoomPropertyView through the application's display templates. They
' return an empty string when a value does not apply to the room. Editable loss columns validate
' and parse the typed text, then open a transaction, write the room, update the document design
' and commit, so the next read sees the recalculated summary. Every member dereferences Room
' without a null check.
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss
Imports Belderio.Units
Imports Belderio.LoopCAD.PropertyViews
Public Class BuildingDataRoomView
    #Region " Public Members "
    Implements IBuildingDataObjectView
    ''' <summary>
    ''' Returned by columns that don't apply to this room, for example the radiant-only columns on a
    ''' room that is not radiant conditioned.
    ''' </summary>
    Private Const EMPTY_STRING As String = ""
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' If Room, not NOTHING
    ''' </summary>
    Public ReadOnly Property Room As Room
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' General Constructor
    ''' </summary>
    ''' <param name="myRoom">Room to display in properties</param>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal myRoom As Room)
        ' Room is a ReadOnly auto-property, so its _Room backing field can only be set here, and
        ' the view never switches to another room after construction.
        _Room = myRoom
    End Sub
    Public ReadOnly Property HeatlossSummary As HeatlossSummary
        Get
            ' Nothing is cached: each read calls Room.GetHeatlossSummary again, so values follow
            ' the latest design update rather than the state at construction.
            Return Room.GetHeatlossSummary
        End Get
    End Property

    Public ReadOnly Property RoomPropertyView As RoomPropertyView
        Get
            ' A fresh RoomPropertyView is built on every read; HeatedArea, AvgSpacing and
            ' CircLengthInRoom take their already formatted text from it.
            Return New RoomPropertyView(Room)
        End Get
    End Property


    #End Region

    
    Public Property Name As String Implements IBuildingDataObjectView.Name
        Get
            Return Room.Name
        End Get
        Set(ByVal Value As String)
            Room.Name = Value
            ' The design is brought up to date as after the other edits here, so that the Manual
            ' J building the reports list rooms from takes the new name.
            App.AW.UpdateDocumentDesign()
        End Set
    End Property
    Public ReadOnly Property Heating As String Implements IBuildingDataObjectView.Heating
        Get
            Return HeatlossSummary.HeatingType
        End Get
    End Property
   
    Public ReadOnly Property Zone As String Implements IBuildingDataObjectView.Zone
        Get
            Return Room.Zone.Name
        End Get
    End Property
    Public ReadOnly Property Area As String Implements IBuildingDataObjectView.Area
        Get
            ' Area is shown for every room, heated or not.
            Return App.AW.MeasureDisplayTemplates.AreaTemplate.ValueText(HeatlossSummary.Area)
        End Get
    End Property
    Public ReadOnly Property HeatedArea As String Implements IBuildingDataObjectView.HeatedArea
        Get
            ' Radiant-only columns such as this one stay blank unless the room is radiant
            ' conditioned.
            If (Room.IsRadiantConditioned) Then
                Return RoomPropertyView.HeatedArea
            End If
            Return EMPTY_STRING
        End Get
    End Property
    Public ReadOnly Property Construction As String Implements IBuildingDataObjectView.Construction
        Get
            If (Room.IsRadiantConditioned) Then
                ' For radiant rooms the construction is the name of the floor panel's structure;
                ' otherwise the room's own structure text is shown.
                Return Room.FloorRadiantPanel.RadiantPanel.PanelStructure.Name
            Else
                Return Room.StructureTypeText
            End If
        End Get
    End Property
    Public ReadOnly Property Fastener As String Implements IBuildingDataObjectView.Fastener
        Get
            If (Room.IsRadiantConditioned) Then
                ' The fastener list is requested for the panel structure and indexed by that
                ' structure's FastenerTypeID, and the matching entry's Text is shown.
                Return _
                    LoopCADAddOnBase.RadiantProvider.GetFastenerList(Room.FloorRadiantPanel.RadiantPanel.PanelStructure)(
                        Room.FloorRadiantPanel.RadiantPanel.PanelStructure.FastenerTypeID).Text
            Else
                Return EMPTY_STRING
            End If
        End Get
    End Property
    Public ReadOnly Property TubeType As String Implements IBuildingDataObjectView.TubeType
        Get
            If (Room.IsRadiantConditioned) Then
                ' Looks up the panel's actual tube type ID through SafeGetTubeType.
                Return LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(Room.FloorRadiantPanel.ActualTubeTypeID).Text
            End If
            Return EMPTY_STRING
        End Get
    End Property
    Public ReadOnly Property AvgSpacing As String Implements IBuildingDataObjectView.AvgSpacing
        Get
            If (Room.IsRadiantConditioned) Then
                Return RoomPropertyView.AverageSpacing
            End If
            Return EMPTY_STRING
        End Get
    End Property
    Public ReadOnly Property CircLengthInRoom As String Implements IBuildingDataObjectView.CircLengthInRoom
        Get
            If (Room.IsRadiantConditioned) Then
                Return RoomPropertyView.TubingLength
            End If
            Return EMPTY_STRING
        End Get
    End Property
    Public Property AdditionalLoss As String Implements IBuildingDataObjectView.AdditionalLoss
        Get
            ' The setter compares input against this same text, so re-entering the displayed value
            ' does nothing.
            Return App.AW.MeasureInputTemplates.HeatLossTemplate.ValueText(Room.AdditionalLoss)
        End Get
        Set(ByVal Value As String)
            ' Empty input and input equal to the current text are ignored, so a no-op edit opens
            ' no transaction. Input must pass Validate and then TryParse. Failing either throws
            ' ArgumentOutOfRangeException built from the template's ValidationText, and the room
            ' is left unchanged.
            If Value <> String.Empty AndAlso Value <> AdditionalLoss Then
                Dim newAdditionalLoss As Measure(Of UnitPower) = Nothing
                If LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Validate(Value) = True Then
                    If LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.TryParse(Value, newAdditionalLoss) = True Then
                        ' Order matters here: the transaction opens, the room is opened for write,
                        ' the value is set, and the design is recalculated before the commit, so
                        ' the recalculated results are committed together with the edit.
                        App.AW.BeginTransaction("Edit Additional Loss")
                        Room.OpenForWrite()
                        Room.AdditionalLoss = newAdditionalLoss
                        App.AW.UpdateDocumentDesign()
                        App.AW.CurrentDocument.CommitTransactionNoEvents()
                    Else
                        Throw New ArgumentOutOfRangeException(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValidationText)
                    End If
                Else
                    Throw New ArgumentOutOfRangeException(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValidationText)
                End If
            End If
        End Set
    End Property
    Public Property HeatLoss As String Implements IBuildingDataObjectView.HeatLoss
        Get
            Return App.AW.MeasureInputTemplates.HeatLossTemplate.ValueText(HeatlossSummary.TotalHeatloss)
        End Get
        Set(ByVal Value As String)
            ' Same guard, validation and transaction order as AdditionalLoss.
            If Value <> String.Empty AndAlso Value <> HeatLoss Then
                Dim newHeatloss As Measure(Of UnitPower) = Nothing
                If LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Validate(Value) = True Then
                    If LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.TryParse(Value, newHeatloss) = True Then
                        App.AW.BeginTransaction("Edit Total Heat Loss")
                        Room.OpenForWrite()
                        ' The typed total is stored as a per-area load: a total of 2000 over an
                        ' interior area of 20 becomes a manual unit loss of 100. This writes the
                        ' same ManualUnitHeatLoss as the UnitLoss setter, so the later of the two
                        ' edits wins. The getter then shows whatever total the recalculated
                        ' summary reports.
                        Room.ManualUnitHeatLoss = newHeatloss / Room.GetHeatlossSummary.InteriorArea
                        App.AW.UpdateDocumentDesign()
                        App.AW.CurrentDocument.CommitTransactionNoEvents()
                    Else
                        Throw New ArgumentOutOfRangeException(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValidationText)
                    End If
                Else
                    Throw New ArgumentOutOfRangeException(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValidationText)
                End If
            End If
        End Set
    End Property
   
    Public Property UnitLoss As String Implements IBuildingDataObjectView.UnitLoss
        Get
            ' Shows HeatingUnitLoad while the setter writes ManualUnitHeatLoss, so after an edit
            ' the displayed value is whatever HeatingUnitLoad reads once the design is updated.
            Return App.AW.MeasureInputTemplates.UnitLoadTemplate.ValueText(Room.HeatingUnitLoad)
        End Get
        Set(ByVal Value As String)
            If Value <> String.Empty AndAlso Value <> UnitLoss Then
                Dim newUnitLoss As Measure(Of UnitPowerFlux) = Nothing
                If LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.Validate(Value) Then
                    If LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.TryParse(Value, newUnitLoss) Then
                        App.AW.BeginTransaction("Edit Unit Heat Loss")
                        Room.OpenForWrite()
                        Room.ManualUnitHeatLoss = newUnitLoss
                        App.AW.UpdateDocumentDesign()
                        App.AW.CurrentDocument.CommitTransactionNoEvents()
                    Else
                        Throw New ArgumentOutOfRangeException(LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.ValidationText)
                    End If
                Else
                    Throw New ArgumentOutOfRangeException(LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.ValidationText)
                End If
            End If
        End Set
    End Property
   
    Public ReadOnly Property PeakOutput As String Implements IBuildingDataObjectView.PeakOutput
        Get
            If Room.IsRadiantConditioned Then

                ' In radiant quick design mode no peak output is shown, even for radiant rooms.
                If Not Room.Document.RadiantQuickDesign Then
                    Dim coolingOutput As String = String.Empty
                    ' When any water temperature supply has cooling enabled, the cooling figure is
                    ' appended after a slash, giving text of the form heating / cooling.
                    If Room.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                        coolingOutput = " / " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(Room.FloorRadiantPanel.Cooling_ActualOutput)
                    End If
                    Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(Room.FloorRadiantPanel.Heating_ActualOutput) & coolingOutput
                Else
                    Return EMPTY_STRING
                End If
            End If
            Return EMPTY_STRING
        End Get
    End Property
    Public ReadOnly Property SupplementalHeat As String Implements IBuildingDataObjectView.SupplementalHeat
        Get
            ' Supplemental heat and the loss breakdown below test IsHeated, not
            ' IsRadiantConditioned, so they depend on whether the room is heated rather than on
            ' its radiant panel.
            If Room.IsHeated Then
                Dim coolingOutput As String = String.Empty
                If Room.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                    coolingOutput = " / " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(Room.Cooling_Supplemental)
                End If
                Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(Room.SupplementalHeat) & coolingOutput
            Else
                Return EMPTY_STRING
            End If
        End Get
    End Property
    Public ReadOnly Property Infiltration As String Implements IBuildingDataObjectView.Infiltration
        Get
            If (Room.IsHeated) Then
                Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(HeatlossSummary.InfiltrationLoss)
            Else
                Return EMPTY_STRING
            End If
        End Get
    End Property
    Public ReadOnly Property FloorLoss As String Implements IBuildingDataObjectView.FloorLoss
        Get
            If (Room.IsHeated) Then
                Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(HeatlossSummary.FloorLoss)
            Else
                Return EMPTY_STRING
            End If
        End Get
    End Property
    Public ReadOnly Property CeilingLoss As String Implements IBuildingDataObjectView.CeilingLoss
        Get
            If (Room.IsHeated) Then
                Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(HeatlossSummary.CeilingLoss)
            Else
                Return EMPTY_STRING
            End If
        End Get
    End Property
    Public ReadOnly Property WallLoss As String Implements IBuildingDataObjectView.WallLoss
        Get
            If (Room.IsHeated) Then
                Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(HeatlossSummary.WallLoss)
            Else
                Return EMPTY_STRING
            End If
        End Get
    End Property
    Public ReadOnly Property WindowLoss As String Implements IBuildingDataObjectView.WindowLoss
        Get
            If (Room.IsHeated) Then
                Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(HeatlossSummary.WindowLoss)
            Else
                Return EMPTY_STRING
            End If
        End Get
    End Property
    Public ReadOnly Property DoorLoss As String Implements IBuildingDataObjectView.DoorLoss
        Get
            If (Room.IsHeated) Then
                Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(HeatlossSummary.DoorLoss)
            Else
                Return EMPTY_STRING
            End If
        End Get
    End Property
    Public ReadOnly Property SkylightLoss As String Implements IBuildingDataObjectView.SkylightLoss
        Get
            If (Room.IsHeated) Then
                Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(HeatlossSummary.SkylightLoss)
            Else
                Return EMPTY_STRING
            End If
        End Get
    End Property
    Public ReadOnly Property SurfaceTemp As String Implements IBuildingDataObjectView.SurfaceTemp
        Get
            If (Room.IsRadiantConditioned) Then
                Dim coolingOutput As String = String.Empty
                If Room.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                    ' The cooling part uses the panel's average surface temperature, and the
                    ' heating part uses its actual surface temperature.
                    coolingOutput = " / " & App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueText(Room.FloorRadiantPanel.Cooling_AverageSurfaceTemp)
                End If

                Return App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueText(Room.FloorRadiantPanel.Heating_ActualSurfaceTemp) & coolingOutput

            End If
            Return EMPTY_STRING
        End Get
    End Property
    Public ReadOnly Property TempRequired As String Implements IBuildingDataObjectView.TempRequired
        Get
            If Room.IsRadiantConditioned Then

                Dim coolingOutput As String = String.Empty
                If Room.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                    coolingOutput = " / " & App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueText(Room.FloorRadiantPanel.Cooling_RequiredWaterTemperature)
                End If

                ' A radiant-conditioned room that is not radiant heated shows "-" in place of a
                ' heating temperature. With cooling enabled the text reads "- / " followed by the
                ' cooling temperature; without cooling it is just "-".
                If Room.IsRadiantHeating Then
                    Return App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueText(Room.FloorRadiantPanel.Heating_RequiredSupplyWaterTemp) & coolingOutput
                Else
                    Return "-" & coolingOutput
                End If
            End If
            Return EMPTY_STRING
        End Get
    End Property
    Public Property ManualCoolingLoss As String Implements IBuildingDataObjectView.ManualCoolingLoss
        Get
            ' Displays the total manual cooling loss, while the setter stores it per interior
            ' area.
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(Room.ManualCoolingLossTotal)
        End Get
        Set(ByVal Value As String)
            ' Unlike the other setters, this one does not skip empty input: an empty string goes
            ' to Validate, which decides whether the edit throws.
            If Value <> ManualCoolingLoss Then
                Dim newCoolingLoss As Measure(Of UnitPower) = Nothing
                If LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Validate(Value) = True Then
                    If LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.TryParse(Value, newCoolingLoss) = True Then
                        App.AW.BeginTransaction("Edit Manual Cooling Loss")
                        Room.OpenForWrite()
                        ' As in HeatLoss, the total is divided by the interior area from a freshly
                        ' requested summary. The result is stored as ManualUnitCoolingLoss, the
                        ' same value the ManualUnitCoolingLoss setter writes.
                        Room.ManualUnitCoolingLoss = newCoolingLoss / Room.GetHeatlossSummary.InteriorArea
                        App.AW.UpdateDocumentDesign()
                        App.AW.CurrentDocument.CommitTransactionNoEvents()
                    Else
                        Throw New ArgumentOutOfRangeException(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValidationText)
                    End If
                Else
                    Throw New ArgumentOutOfRangeException(LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValidationText)
                End If
            End If
        End Set
    End Property
  
    ''' <summary>
    ''' Although Private, this member implements the interface member, so it is still reachable
    ''' through an IBuildingDataObjectView reference.
    ''' </summary>
    Private Property ManualUnitCoolingLoss As String Implements IBuildingDataObjectView.ManualUnitCoolingLoss
        Get
            Return App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText(Room.ManualUnitCoolingLoss)
        End Get
        Set(ByVal Value As String)
            ' Same guard, validation and transaction order as UnitLoss, but it writes the cooling
            ' value.
            If Value <> String.Empty AndAlso Value <> ManualUnitCoolingLoss Then
                Dim newUnitCoolingLoss As Measure(Of UnitPowerFlux) = Nothing
                If LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.Validate(Value) Then
                    If LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.TryParse(Value, newUnitCoolingLoss) Then
                        App.AW.BeginTransaction("Edit Manual Unit Cooling Loss")
                        Room.OpenForWrite()
                        Room.ManualUnitCoolingLoss = newUnitCoolingLoss
                        App.AW.UpdateDocumentDesign()
                        App.AW.CurrentDocument.CommitTransactionNoEvents()
                    Else
                        Throw New ArgumentOutOfRangeException(LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.ValidationText)
                    End If
                Else
                    Throw New ArgumentOutOfRangeException(LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.ValidationText)
                End If
            End If
        End Set
    End Property


End Class
