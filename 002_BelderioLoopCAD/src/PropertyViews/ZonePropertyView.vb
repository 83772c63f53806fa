' Shows a zone's combined radiant design data in a property grid as read-only text properties.
' Each getter walks the zone's rooms, circuits or quick-design panels, gathers values into a
' MeasureCollection, and formats them through a LoopCADAddOnBase input template. Some getters
' instead take ready-made text from a ZoneSummaryView built from the same zone. The two fields are
' set only by the constructor that takes a zone, so every property needs that constructor. Most
' getters first test the document's RadiantQuickDesign flag or the radiant design validity check,
' and return an empty string when neither applies.
Imports System.ComponentModel

Namespace PropertyViews


    Public Class ZonePropertyView
        Inherits Belderio.CAD.Application.PropertyViewEntityBase

        ''' <summary>
        ''' The category names are constants because attribute arguments must be compile-time
        ''' values. The grid groups the properties under these strings.
        ''' </summary>
        Public Const RADIANTAPPLICATIONCATEGORY As String = "Radiant"
        Public Const RADIANTHEATINGCATEGORY As String = "Radiant Heating"
        Public Const RADIANTCOOLINGCATEGORY As String = "Radiant Cooling"
        Public Const ZONECATEGORY As String = "Zone"


        ''' <summary>
        ''' The zone every getter reads from. It is assigned only in the constructor that takes a
        ''' zone.
        ''' </summary>
        Private MyZone As CAD.Document.Zone
        ''' <summary>
        ''' Supplies the precomputed text for TotalLoad, HeatingType, TubingLength, TotalFlow,
        ''' Headloss and RHLoad, so those values come from the same zone as the others.
        ''' </summary>
        Private MyZoneSummaryView As ZoneSummaryView

        ''' <summary>
        ''' Builds the summary view from the same zone instance so that both sources describe one
        ''' zone.
        ''' </summary>
        Public Sub New(zone As CAD.Document.Zone)
            MyZone = zone
            MyZoneSummaryView = New ZoneSummaryView(zone)
        End Sub

        ''' <summary>
        ''' Leaves MyZone and MyZoneSummaryView as Nothing. Any property that reads them needs the
        ''' zone constructor instead.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Ignores the entity passed in, so the displayed zone stays the one given to the
        ''' constructor.
        ''' </summary>
        Public Overrides Sub OnInit(entity As CAD.Document.DrawingEntities.CADEntity)
        End Sub



        Public Overrides Function UndoText() As String
            Return "Edit Room"
        End Function

        Public ReadOnly Property Name As String
            Get
                Return MyZone.Name
            End Get
        End Property

        ''' <summary>
        ''' Interior area from the heat-loss summary of all the zone's rooms, not only the heated
        ''' ones, formatted with the room-area template.
        ''' </summary>
        Public ReadOnly Property Area As String
            Get
                Return CAD.Application.App.AW.MeasureInputTemplates.RoomAreaInputTemplate.ValueText(MyZone.Rooms.GetHeatlossSummary.InteriorArea)
            End Get
        End Property


        Public ReadOnly Property Room As String
            Get
                Return RoomNames(MyZone)
            End Get
        End Property

        ''' <summary>
        ''' Joins the names of heated or radiant-cooled rooms with ", " and adds a line break after
        ''' every fourth name. Rooms A to E give "A, B, C, D, " then a line break then "E", because
        ''' the break is added when count reaches 4.
        ''' </summary>
        Private Function RoomNames(zone As CAD.Document.Zone) As String
            ' Remembers the rooms already written so that a room listed twice in zone.Rooms
            ' appears only once.
            Dim roomlist As New List(Of CAD.Document.DrawingEntities.Room)
            Dim roomstring As String = ""
            Dim count As Integer = 0
            For Each room As CAD.Document.DrawingEntities.Room In zone.Rooms
                ' Or evaluates both flags; a room qualifies if either one is true.
                If room.IsHeated Or room.IsRadiantCooling Then
                    If Not roomlist.Contains(room) Then
                        If roomstring <> String.Empty Then
                            roomstring = roomstring & ", "
                            ' Only runs when a name is already present, so the first name never
                            ' starts with a separator or a break.
                            If count Mod 4 = 0 Then
                                roomstring = roomstring & vbCrLf
                            End If
                        End If
                        roomstring = roomstring & room.Name
                        roomlist.Add(room)
                    End If
                    ' Count also rises for duplicate rooms that were skipped, so duplicates move
                    ' where the line breaks fall.
                    count = count + 1
                End If
            Next

            Return roomstring
        End Function

        ''' <summary>
        ''' Distinct panel structure names of the floor panels in radiant heating or cooling rooms,
        ''' joined with a bare "," and no space.
        ''' </summary>
        <DisplayName("Panel Type"), Category(RADIANTAPPLICATIONCATEGORY)>
        Public ReadOnly Property PanelType As String
            Get
                Dim myList As New Specialized.StringCollection
                For Each room As CAD.Document.DrawingEntities.Room In MyZone.Rooms
                    If room.IsRadiantHeating Or room.IsRadiantCooling Then
                        ' A name is added only when it does not yet match exactly, so each
                        ' structure name is listed once.
                        If Not myList.Contains(room.FloorRadiantPanel.RadiantPanel.PanelStructure.Name) Then
                            myList.Add(room.FloorRadiantPanel.RadiantPanel.PanelStructure.Name)
                        End If
                    End If
                Next
                Dim myType As String = String.Empty
                For Each val As String In myList
                    If myType = String.Empty Then
                        myType &= val
                    Else
                        myType &= "," & val
                    End If
                Next
                Return myType
            End Get
        End Property

        ''' <summary>
        ''' Actual heating surface temperature of the radiant-heating rooms among the heated rooms,
        ''' formatted as text by RangeText with the surface temperature template.
        ''' </summary>
        <DisplayName("Act. Surface Temp"), Category(RADIANTHEATINGCATEGORY)>
        Public ReadOnly Property SurfaceTemp As String
            Get
                ' Returns empty text when the radiant design is not valid or when the validity
                ' check throws.
                If ValidForRadiantHeating() Then
                    Dim mycollection As New Units.MeasureCollection(Of Units.UnitTemperature)
                    For Each room As CAD.Document.DrawingEntities.Room In MyZone.Rooms.HeatedRooms
                        If room.IsRadiantHeating Then
                            mycollection.Add(room.FloorRadiantPanel.Heating_ActualSurfaceTemp)
                        End If
                    Next
                    Return mycollection.RangeText(LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplate)
                Else
                    Return String.Empty
                End If
            End Get
        End Property


        ''' <summary>
        ''' Uses the same heating validity gate as the heating properties. It walks all rooms and
        ''' collects the average cooling surface temperature of the radiant-cooling ones.
        ''' </summary>
        <DisplayName("Act. Surface Temp"), Category(RADIANTCOOLINGCATEGORY)>
        Public ReadOnly Property SurfaceTemp_Cooling As String
            Get
                If ValidForRadiantHeating() Then
                    Dim mycollection As New Units.MeasureCollection(Of Units.UnitTemperature)
                    For Each room As CAD.Document.DrawingEntities.Room In MyZone.Rooms
                        If room.IsRadiantCooling Then
                            mycollection.Add(room.FloorRadiantPanel.Cooling_AverageSurfaceTemp)
                        End If
                    Next
                    Return mycollection.RangeText(LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplate)
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        ''' <summary>
        ''' Required heating surface temperature, limited to the radiant-heating rooms among the
        ''' heated rooms.
        ''' </summary>
        <DisplayName("Req. Surface Temp"), Category(RADIANTHEATINGCATEGORY)>
        Public ReadOnly Property ReqSurfaceTemp As String

            Get
                If ValidForRadiantHeating() Then

                    Dim mycollection As New Units.MeasureCollection(Of Units.UnitTemperature)
                    For Each room As CAD.Document.DrawingEntities.Room In MyZone.Rooms.HeatedRooms
                        If room.IsRadiantHeating Then
                            mycollection.Add(room.FloorRadiantPanel.Heating_RequiredSurfaceTemp)
                        End If
                    Next
                    Return mycollection.RangeText(LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplate)
                Else
                    Return String.Empty
                End If
            End Get
        End Property


        ''' <summary>
        ''' Walks all rooms rather than HeatedRooms. Each radiant-heating room adds its required
        ''' supply water temperature.
        ''' </summary>
        <DisplayName("Req'd Water Temp"), Category(RADIANTHEATINGCATEGORY), Description("Required supply water temperature")>
        Public ReadOnly Property ReqWaterTemp As String

            Get
                If ValidForRadiantHeating() Then
                    Dim myCollection As New Units.MeasureCollection(Of Units.UnitTemperature)
                    For Each room As CAD.Document.DrawingEntities.Room In MyZone.Rooms
                        If room.IsRadiantHeating Then
                            myCollection.Add(room.FloorRadiantPanel.Heating_RequiredSupplyWaterTemp)
                        End If
                    Next
                    Return myCollection.RangeText(LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        ''' <summary>
        ''' Each radiant-cooling room adds its required cooling water temperature. The result is
        ''' formatted with the water temperature template.
        ''' </summary>
        <DisplayName("Req'd Water Temp"), Category(RADIANTCOOLINGCATEGORY), Description("Required supply water temperature")>
        Public ReadOnly Property ReqWaterTemp_Cooling As String

            Get
                If ValidForRadiantHeating() Then
                    Dim myCollection As New Units.MeasureCollection(Of Units.UnitTemperature)
                    For Each room As CAD.Document.DrawingEntities.Room In MyZone.Rooms
                        If room.IsRadiantCooling Then
                            myCollection.Add(room.FloorRadiantPanel.Cooling_RequiredWaterTemperature)
                        End If
                    Next
                    Return myCollection.RangeText(LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        ''' <summary>
        ''' Quick-design mode is tested before the validity gate, so quick-design documents never
        ''' reach the circuit branch. The flag is read from the application's current document, not
        ''' from MyZone.Document.
        ''' </summary>
        <DisplayName("Supply Temp"), Category(RADIANTHEATINGCATEGORY), Description("Heating supply water temperature")>
        Public ReadOnly Property SupplyWaterTemp As String
            Get
                If CAD.Application.App.AW.CurrentDocument.RadiantQuickDesign Then
                    Dim myCollection As New Units.MeasureCollection(Of Units.UnitTemperature)
                    For Each info As CAD.Document.IQuickDrawingDesignPanelInfo In MyZone.QDPanels
                        ' Panels with no actual heating water temperature are skipped rather than
                        ' added as Nothing.
                        If info.Heating_ActualWaterTemp IsNot Nothing Then
                            myCollection.Add(info.Heating_ActualWaterTemp)
                        End If
                    Next

                    Return myCollection.RangeText(LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
                ElseIf ValidForRadiantHeating() Then
                    Dim myCollection As New Units.MeasureCollection(Of Units.UnitTemperature)
                    ' In a full design, each circuit that has a heating supply temperature
                    ' contributes it.
                    For Each circuit In MyZone.Circuits
                        If circuit.Heating_SupplyTemperature IsNot Nothing Then
                            myCollection.Add(circuit.Heating_SupplyTemperature)
                        End If
                    Next
                    Return myCollection.RangeText(LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
                Else
                    Return String.Empty
                End If
            End Get
        End Property


        ''' <summary>
        ''' Same branching as SupplyWaterTemp: quick-design panels first, then circuits behind the
        ''' validity gate, otherwise empty text.
        ''' </summary>
        <DisplayName("Supply Temp"), Category(RADIANTCOOLINGCATEGORY), Description("Cooling supply water temperature")>
        Public ReadOnly Property SupplyWaterTemp_Cooling As String
            Get
                If CAD.Application.App.AW.CurrentDocument.RadiantQuickDesign Then
                    Dim myCollection As New Units.MeasureCollection(Of Units.UnitTemperature)
                    For Each info As CAD.Document.IQuickDrawingDesignPanelInfo In MyZone.QDPanels
                    Next
                    Return myCollection.RangeText(LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
                ElseIf ValidForRadiantHeating() Then
                    ' Circuits with no cooling supply temperature are left out of the collection.
                    Dim myCollection As New Units.MeasureCollection(Of Units.UnitTemperature)
                    For Each circuit In MyZone.Circuits
                        If circuit.Cooling_SupplyTemperature IsNot Nothing Then
                            myCollection.Add(circuit.Cooling_SupplyTemperature)
                        End If
                    Next

                    Return myCollection.RangeText(LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        ''' <summary>
        ''' Quick-design mode takes the panels' ready-made spacing range. Otherwise only circuits
        ''' connected to a manifold contribute.
        ''' </summary>
        <DisplayName("Spacing"), Category(RADIANTAPPLICATIONCATEGORY)>
        Public ReadOnly Property AverageSpacing As String
            Get
                Dim myCollection As New Units.MeasureCollection(Of Units.UnitLength)
                If MyZone.Document.RadiantQuickDesign Then
                    ' Replaces the empty collection created above with the panels' own
                    ' SpacingRange.
                    myCollection = MyZone.QDPanels.SpacingRange
                Else
                    For Each circuit In MyZone.Circuits
                        If circuit.IsManifoldConnected Then
                            ' Circuits that show spacing add up to two design spacings, skipping
                            ' any that are Nothing. The others add one average spacing.
                            If circuit.ShowSpacing Then
                                If circuit.DisplayDesignSpacing1 IsNot Nothing Then
                                    myCollection.Add(circuit.DisplayDesignSpacing1)
                                End If
                                If circuit.DisplayDesignSpacing2 IsNot Nothing Then
                                    myCollection.Add(circuit.DisplayDesignSpacing2)
                                End If
                            Else
                                myCollection.Add(circuit.AverageSpacing)
                            End If
                        End If
                    Next
                End If

                Return myCollection.RangeText(LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate)

            End Get
        End Property

        ''' <summary>
        ''' Supplemental heating from the heat-loss summary of heated rooms only, formatted with the
        ''' heat-loss template.
        ''' </summary>
        <Category(RADIANTHEATINGCATEGORY)>
        Public ReadOnly Property Supplemental As String
            Get
                Dim templ = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
                Return templ.ValueText(MyZone.Rooms.HeatedRooms.GetHeatlossSummary.SupplementalHeating)
            End Get
        End Property

        <DisplayName("Heat Loss"), Category(RADIANTHEATINGCATEGORY)>
        Public ReadOnly Property HeatLoss As String
            Get
                Dim templ = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
                ' Total heat loss is also summed over heated rooms only.
                Return templ.ValueText(MyZone.Rooms.HeatedRooms.GetHeatlossSummary.TotalHeatloss)
            End Get
        End Property

        <Category(RADIANTHEATINGCATEGORY), DisplayName("Total Load")>
        Public ReadOnly Property TotalLoad As String
            Get
                Return MyZoneSummaryView.TotalLoadText
            End Get
        End Property


        <Category(RADIANTCOOLINGCATEGORY), DisplayName("Total Load")>
        Public ReadOnly Property TotalLoad_Cooling As String
            Get
                ' The cooling load has no validity gate and is formatted with the heat-loss
                ' template.
                Return LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(MyZone.Cooling_TotalLoad)
            End Get
        End Property


        <Category(RADIANTAPPLICATIONCATEGORY)>
        Public ReadOnly Property Manifold As String
            Get
                ' Quick design lists the panels' manifold names. A full design lists the circuits'
                ' manifold names only when the radiant design is valid.
                If MyZone.Document.RadiantQuickDesign Then
                    Return MyZone.QDPanels.Manifolds.Names
                Else
                    If MyZone.Document.RadiantHeatingSystem.IsRadiantDesignValid Then
                        Return MyZone.Circuits.Manifolds.Names
                    Else
                        Return String.Empty
                    End If

                End If
            End Get
        End Property

        ''' <summary>
        ''' The gate here is IsCircuitSegmentsValid, not IsRadiantDesignValid. The Integer count is
        ''' converted to String on return.
        ''' </summary>
        <DisplayName("# Circuits"), Category(RADIANTAPPLICATIONCATEGORY)>
        Public ReadOnly Property NumCircuits As String
            Get
                If MyZone.Document.RadiantQuickDesign Then
                    Return MyZone.QDPanels.NumCircuits
                Else
                    If MyZone.Document.RadiantHeatingSystem.IsCircuitSegmentsValid Then
                        Return MyZone.Circuits.Count
                    Else
                        Return String.Empty
                    End If
                End If
            End Get
        End Property


        <DisplayName("Heating Type"), Category(RADIANTHEATINGCATEGORY)>
        Public ReadOnly Property HeatingType As String
            Get
                Return MyZoneSummaryView.HeatingTypesText
            End Get
        End Property


        <Category(RADIANTAPPLICATIONCATEGORY), DisplayName("Tubing Length")>
        Public ReadOnly Property TubingLength As String
            Get
                ' Any exception in either branch becomes empty text, so the grid shows a blank
                ' value instead of failing.
                Try
                    If MyZone.Document.RadiantQuickDesign Then
                        Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(MyZone.QDPanels.TotalTubingLength)

                    ElseIf MyZone.Document.RadiantHeatingSystem.IsCircuitSegmentsValid Then
                        Return MyZoneSummaryView.TubingLengthText
                    Else
                        Return String.Empty
                    End If
                Catch
                    Return String.Empty
                End Try


            End Get
        End Property

        <Category(RADIANTAPPLICATIONCATEGORY), DisplayName("Total Flow")>
        Public ReadOnly Property TotalFlow As String
            Get
                ' Quick design formats the panels' total flow. Otherwise the summary view's flow
                ' text is shown when the design is valid.
                If MyZone.Document.RadiantQuickDesign Then
                    Return LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(MyZone.QDPanels.TotalFlow)
                Else
                    If ValidForRadiantHeating() Then
                        Return MyZoneSummaryView.FlowRateText
                    Else
                        Return String.Empty
                    End If
                End If
            End Get
        End Property


        <Category(RADIANTAPPLICATIONCATEGORY)>
        Public ReadOnly Property Headloss As String
            Get
                If MyZone.Document.RadiantQuickDesign Then
                    ' Quick design reports the largest head loss among the panels, using the
                    ' pressure template.
                    Return LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueText(MyZone.QDPanels.MaxHeadloss)
                Else
                    If ValidForRadiantHeating() Then
                        Return MyZoneSummaryView.HeadlossText
                    Else
                        Return String.Empty
                    End If
                End If


            End Get
        End Property

        <Category(RADIANTHEATINGCATEGORY), DisplayName("RH Load")>
        Public ReadOnly Property RHLoad As String
            Get
                ' This check calls IsRadiantDesignValid directly instead of
                ' ValidForRadiantHeating. An exception here therefore propagates rather than
                ' giving empty text.
                If MyZone.Document.RadiantHeatingSystem.IsRadiantDesignValid Then

                    Return MyZoneSummaryView.RHLoadText
                Else
                    Return String.Empty
                End If
            End Get
        End Property


        <Category(RADIANTHEATINGCATEGORY)>
        Public ReadOnly Property Backloss As String
            Get
                If ValidForRadiantHeating() Then
                    ' Radiant system loss comes from the summary of all the zone's rooms, not just
                    ' the heated ones.
                    Return LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(MyZone.Rooms.GetHeatlossSummary.RadiantSystemLoss)
                Else
                    Return String.Empty
                End If
            End Get
        End Property


        <Category(RADIANTAPPLICATIONCATEGORY), DisplayName("Floor Cover R")>
        Public ReadOnly Property FloorCoverRValue As String
            Get
                ' Collects the floor covering R-value of every heated or radiant-cooled room,
                ' formatted with the insulation template that allows zero.
                Dim mycollection As New Units.MeasureCollection(Of Units.UnitRValue)
                For Each room As CAD.Document.DrawingEntities.Room In MyZone.Rooms
                    If room.IsHeated Or room.IsRadiantCooling Then
                        mycollection.Add(room.FloorCovering.Rv)
                    End If
                Next
                Return mycollection.RangeText(LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplateAllowZero, 0.05 * Units.UnitRValue.R)
            End Get
        End Property


        <Category(RADIANTHEATINGCATEGORY), DisplayName("Room Temp")>
        Public ReadOnly Property RoomTemp As String
            Get
                Dim mycollection As New Units.MeasureCollection(Of Units.UnitTemperature)
                For Each room As CAD.Document.DrawingEntities.Room In MyZone.Rooms
                    ' Only heated rooms contribute their heating design temperature. Both operands
                    ' test the same flag.
                    If room.IsHeated AndAlso room.IsHeated Then
                        mycollection.Add(room.HeatingDesignTemperature)
                    End If
                Next
                Return mycollection.RangeText(LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate, 0.5 * Units.UnitTemperatureDiff.Fahernheit)
            End Get
        End Property


        <Category(RADIANTCOOLINGCATEGORY), DisplayName("Room Temp")>
        Public ReadOnly Property RoomTemp_Cooling As String
            Get
                Dim myCollection As New Units.MeasureCollection(Of Units.UnitTemperature)
                ' Only radiant-cooling rooms contribute their cooling design temperature,
                ' formatted with the cooling temperature template.
                For Each room As CAD.Document.DrawingEntities.Room In MyZone.Rooms
                    If room.IsRadiantCooling Then
                        myCollection.Add(room.CoolingDesignTemperature)
                    End If
                Next
                Return myCollection.RangeText(LoopCADAddOnBase.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate, 0.5 * Units.UnitTemperatureDiff.Fahernheit)
            End Get
        End Property

        ''' <summary>
        ''' Wraps the document's IsRadiantDesignValid check and turns any exception into False.
        ''' Getters that use it therefore show empty text instead of throwing.
        ''' </summary>
        Private Function ValidForRadiantHeating() As Boolean
            Try
                If MyZone.Document.RadiantHeatingSystem.IsRadiantDesignValid Then
                    Return True
                Else
                    Return False
                End If
            Catch
                Return False
            End Try
        End Function

    End Class
End Namespace
