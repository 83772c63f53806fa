' Presents one Room drawing entity in a property grid as grouped properties, nearly all of them
' formatted read-only strings. OnInit binds the room, and each getter then reads the room, its
' floor radiant panel and the document settings at the moment the grid asks. Values are formatted
' through measure templates from App.AW or LoopCADAddOnBase. Results depend on the document's
' heat-loss method, on quick design versus full radiant design, and on validity flags; when a
' value does not apply, the getter returns a placeholder such as "-", "N/A", "0" or an empty
' string. Name, CoolingZone, PanelType and the supply grill count are the only setters that write
' back to the room.
Imports Belderio.Radiant
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports System.Linq
Imports Belderio.CAD.Application
Imports Belderio.Radiant.GenericMaterials
Imports System.ComponentModel
Imports System.Drawing
Imports System
Imports Belderio.Radiant.RadiantPanelStructure
Imports System.Collections.Generic
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.HeatLoss.CSA382_2012
Imports System.Collections.Specialized
Imports Belderio.Units

Namespace PropertyViews

    Public Class RoomPropertyView
        Inherits PropertyViewEntityBase

        ''' <summary>
        ''' Typed reference to the same entity held in m_Entity. OnInit sets it, and almost every
        ''' property getter dereferences it, so the view must be initialized before the grid reads
        ''' any property.
        ''' </summary>
        Private room As Room


#Region "Categories"
        ''' <summary>
        ''' Category names group the properties in the grid. IgnoreCategories can hide
        ''' RADIANTCOOLINGCATEGORY as a whole.
        ''' </summary>
        Public Const GENERALCATEGORY As String = "General"
        Public Const RADIANTHEATINGCATEGORY As String = "Floor Heating"
        Public Const RADIANTCOOLINGCATEGORY As String = "Floor Cooling"
        Public Const RADIANTAPPLICATIONCATEGORY As String = "Radiant"
        Public Const HVACCOOLINGCATEGORY As String = "HVAC Cooling"
        Public Const AIRCATEGORY As String = "Forced Air"
#End Region


        ''' <summary>
        ''' Leaves room unset. OnInit has to run before any getter is called, or the getters
        ''' dereference Nothing.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(room As Room)
            OnInit(room)
        End Sub

        ''' <summary>
        ''' Stores the entity both in the base m_Entity and in the typed room field. The assignment
        ''' to room is an implicit conversion, so the entity must be a Room.
        ''' </summary>
        Public Overrides Sub OnInit(entity As CADEntity)
            MyBase.OnInit(entity)
            room = entity
            m_Entity = entity
        End Sub

        ''' <summary>
        ''' Builds on the base list and adds the Floor Cooling category when the document's radiant
        ''' defaults have cooling disabled, so every cooling property drops out of the grid
        ''' together. The setting is read again on every call.
        ''' </summary>
        Public Overrides Function IgnoreCategories() As StringCollection
            Dim ignore = MyBase.IgnoreCategories()

            If Not room.Document.RadiantDesignDefaults.IsCoolingEnabled Then
                ignore.Add(RADIANTCOOLINGCATEGORY)
            End If

            Return ignore
        End Function

        ''' <summary>
        ''' Every property name, including Zone, is passed on to the base implementation.
        ''' </summary>
        Public Overrides Function GetPropertyValueList(propertyName As String) As IList(Of String)
            Select Case propertyName
                Case Zone
                    Return MyBase.GetPropertyValueList(propertyName)
                Case Else
                    Return MyBase.GetPropertyValueList(propertyName)
            End Select
        End Function

        Public Overrides Function UndoText() As String
            Return "Edit Room"
        End Function

        ''' <summary>
        ''' Browsable(False) keeps ID and SourceRoom out of the grid while leaving them available to
        ''' code that holds the view.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property ID As Guid
            Get
                Return m_Entity.ID
            End Get
        End Property


        <Browsable(False)>
        Public ReadOnly Property SourceRoom As Room
            Get
                Return room
            End Get
        End Property

        ''' <summary>
        ''' Reads and writes the entity's name directly, with no formatting or validation.
        ''' </summary>
        <Category(GENERALCATEGORY)>
        Public Property Name As String
            Get
                Return m_Entity.Name
            End Get
            Set(value As String)
                m_Entity.Name = value
            End Set
        End Property

        <Category(GENERALCATEGORY)>
        Public ReadOnly Property Area As String
            Get
                ' Area and Volume use the display templates and show the value text only.
                Return App.AW.MeasureDisplayTemplates.AreaTemplate.ValueText(room.InteriorArea)

            End Get


        End Property

        <Category(GENERALCATEGORY)>
        Public ReadOnly Property Volume As String
            Get
                Return App.AW.MeasureDisplayTemplates.VolumeTemplate.ValueText(room.Volume)
            End Get
        End Property

        <Category(GENERALCATEGORY)>
        <DisplayName("Perimeter")>
        Public ReadOnly Property PerimeterLength() As String
            Get
                ' The boundary polygon's perimeter is in world coordinates. The floorplan converts
                ' it to drawing units before the circuit-length template formats it.
                Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(room.Floorplan.ConvertFromWorld(room.RoomBoundary.Polygon.Permimeter))
            End Get
        End Property

        <Category(GENERALCATEGORY)>
        <DisplayName("Heating Zone")>
        Public Property Zone() As String
            Get
                ' Shows the short name of the room's heating zone.
                Return room.Zone.ShortName
            End Get
            Set(value As String)
            End Set
        End Property

        <Category(GENERALCATEGORY)>
        <DisplayName("Cooling Zone")>
        Public Property CoolingZone() As String
            Get
                Return room.CoolingZone
            End Get
            Set(value As String)
                room.CoolingZone = value
            End Set
        End Property


        ''' <summary>
        ''' The Editor attribute makes the grid open RadiantPanelEditor to pick a structure. The
        ''' getter and setter both go through the floor radiant panel.
        ''' </summary>
        <Category(RADIANTAPPLICATIONCATEGORY)>
        <Editor(GetType(RadiantPanelEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <DisplayName("Panel Type")>
        Public Property PanelType() As RadiantPanelStructure
            Get
                Return room.FloorRadiantPanel.RadiantPanel.PanelStructure
            End Get
            Set(ByVal Value As RadiantPanelStructure)
                room.OpenForWrite()
                room.FloorRadiantPanel.RadiantPanel.PanelStructure = Value
            End Set
        End Property

        <Category(RADIANTAPPLICATIONCATEGORY)>
        <DisplayName("Tube Depth(Center)")>
        <Footnote("Tube depth measured from the top of the slab to the center of the tubing.")>
        Public ReadOnly Property TubeDepth() As String
            Get
                ' Depth is shown only when a floor panel exists, the room is radiant conditioned
                ' and the tubing is not in joists. Slab and SuspendedCeiling show the tubing
                ' layer's depth, GrooveInSlab shows "(Bottom)", and every other case falls through
                ' to "-". For example, a Slab panel with tubing in joists shows "-".
                Dim allowed As RadiantPanelType() = New RadiantPanelType() {RadiantPanelType.SuspendedCeiling, RadiantPanelType.Slab}

                If room.FloorRadiantPanel IsNot Nothing And room.IsRadiantConditioned Then
                    If Not room.FloorRadiantPanel.RadiantPanel.IsTubingInJoists Then
                        If allowed.Contains(room.FloorRadiantPanel.RadiantPanel.PanelStructure.PanelType) Then
                            Return LoopCADAddOnBase.MeasureInputTemplates.SlabThicknessTemplate.ValueUnitsText(room.FloorRadiantPanel.RadiantPanel.PanelStructure.TubingLayer.TubeDepth)
                        ElseIf room.FloorRadiantPanel.RadiantPanel.PanelStructure.PanelType = RadiantPanelType.GrooveInSlab Then
                            Return "(Bottom)"
                        End If
                    End If
                End If

                Return "-"
            End Get

        End Property


        <Category(RADIANTAPPLICATIONCATEGORY)>
        <DisplayName("Slab Thickness")>
        Public ReadOnly Property SlabThickness() As String
            Get
                ' Unlike TubeDepth, this list includes GrooveInSlab and ignores joist tubing. The
                ' result is the layer thickness with units followed by the layer name in
                ' parentheses, or "-" when the panel type is not in the list.
                Dim allowed As RadiantPanelType() = New RadiantPanelType() {RadiantPanelType.SuspendedCeiling, RadiantPanelType.Slab, RadiantPanelType.GrooveInSlab}

                If room.FloorRadiantPanel IsNot Nothing And room.IsRadiantConditioned Then
                    If allowed.Contains(room.FloorRadiantPanel.RadiantPanel.PanelStructure.PanelType) Then
                        Return LoopCADAddOnBase.MeasureInputTemplates.SlabThicknessTemplate.ValueUnitsText(room.FloorRadiantPanel.RadiantPanel.PanelStructure.TubingLayer.Thickness) & " (" & room.FloorRadiantPanel.RadiantPanel.PanelStructure.TubingLayer.Name & ")"
                    End If
                End If

                Return "-"
            End Get

        End Property

        <Category(RADIANTHEATINGCATEGORY)>
        <DisplayName("Req. Surface Temp")>
        Public ReadOnly Property SurfaceTemp() As String
            Get
                ' Heating surface and water temperatures come from the floor panel only for heated
                ' rooms. Unheated rooms show an empty cell instead of a temperature.
                If room.IsHeated Then
                    Return LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplate.ValueText(room.FloorRadiantPanel.Heating_RequiredSurfaceTemp)
                Else
                    Return String.Empty
                End If
            End Get

        End Property


        <Category(RADIANTHEATINGCATEGORY)>
        <DisplayName("Surface Temp")>
        Public ReadOnly Property ActSurfaceTemp() As String
            Get
                If room.IsHeated Then
                    Return LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplate.ValueText(room.FloorRadiantPanel.Heating_ActualSurfaceTemp)
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        <Category(RADIANTCOOLINGCATEGORY)>
        <DisplayName("Surface Temp")>
        Public ReadOnly Property Cooling_AverageSurfaceTemp() As String
            Get
                ' Cooling surface temperature appears only for radiant-cooled rooms; all other
                ' rooms show "N/A".
                If room.IsRadiantCooling Then
                    Return LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplate.ValueText(room.FloorRadiantPanel.Cooling_AverageSurfaceTemp)
                Else
                    Return "N/A"
                End If

            End Get

        End Property

        <Category(GENERALCATEGORY)>
        <DisplayName("Heating Room Temp")>
        Public ReadOnly Property RoomTemp() As String
            Get
                Return LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueText(room.HeatingDesignTemperature)
            End Get

        End Property

        <Category(GENERALCATEGORY)>
        <DisplayName("Cooling Room Temp")>
        Public ReadOnly Property CoolingRoomTemp() As String
            Get
                Return LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueText(room.CoolingDesignTemperature)
            End Get

        End Property

        <Category(RADIANTHEATINGCATEGORY)>
        <DisplayName("Req'd Water Temp")>
        <Description("Required heating supply water temperature")>
        Public ReadOnly Property ReqWaterTemp() As String
            Get
                If room.IsHeated Then
                    Return LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(room.FloorRadiantPanel.Heating_RequiredSupplyWaterTemp)
                Else
                    Return String.Empty
                End If

            End Get

        End Property

        <Category(RADIANTCOOLINGCATEGORY)>
        <DisplayName("Req'd Water Temp")>
        <Description("Required cooling supply water temperature")>
        Public ReadOnly Property Cooling_RequiredSupplyTemp As String
            Get
                ' This getter tests whether the panel has a required cooling water temperature,
                ' not whether the room is radiant-cooled, so "N/A" means the panel holds no value.
                If room.FloorRadiantPanel.Cooling_RequiredWaterTemperature IsNot Nothing Then
                    Return LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(room.FloorRadiantPanel.Cooling_RequiredWaterTemperature)
                Else
                    Return "N/A"
                End If
            End Get
        End Property

        <Category(RADIANTAPPLICATIONCATEGORY)>
        <DisplayName("Avg Spacing")>
        Public ReadOnly Property AverageSpacing() As String
            Get
                Return LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(room.FloorRadiantPanel.TubeSpacingAverage)
            End Get

        End Property


        <Category(RADIANTHEATINGCATEGORY)>
        <DisplayName("Supplemental")>
        Public ReadOnly Property Supplemental() As String
            Get
                ' Heating supplemental load is formatted with the input heat-loss template.
                Return App.AW.MeasureInputTemplates.HeatLossTemplate.ValueText(room.SupplementalHeat)
            End Get
        End Property

        <Category(RADIANTCOOLINGCATEGORY)>
        <DisplayName("Supplemental")>
        Public ReadOnly Property Cooling_Supplemental As String
            Get
                ' Cooling supplemental is nullable and shows "N/A" when absent.
                If room.Cooling_Supplemental IsNot Nothing Then
                    Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(room.Cooling_Supplemental)
                Else
                    Return "N/A"
                End If
            End Get
        End Property

        <Category(RADIANTCOOLINGCATEGORY)>
        <DisplayName("Sensible Heat Gain")>
        Public ReadOnly Property Cooling_HeatGain() As String
            Get
                ' Rooms that are not radiant-cooled get the literal "0" with no units, not a
                ' formatted zero.
                If room.IsRadiantCooling Then
                    Return App.AW.MeasureInputTemplates.HeatLossTemplate.ValueText(room.ManualCoolingLossTotal)
                Else
                    Return "0"
                End If
            End Get

        End Property

        <Category(RADIANTCOOLINGCATEGORY)>
        <DisplayName("Sensible Heat Gain Unit")>
        Public ReadOnly Property Cooling_UnitHeatGain() As String
            Get
                If room.IsRadiantCooling Then
                    Return App.AW.MeasureInputTemplates.UnitLoadTemplate.ValueText(room.ManualUnitCoolingLoss)
                Else
                    Return "0"
                End If
            End Get

        End Property


        <Category(GENERALCATEGORY)>
        <DisplayName("Heat Loss")>
        Public ReadOnly Property HeatLoss() As String
            Get
                ' Heat loss and unit heat loss are shown for every room, whatever its heating
                ' type.
                Return App.AW.MeasureInputTemplates.HeatLossTemplate.ValueText(room.Heatloss)
            End Get
        End Property

        <Category(GENERALCATEGORY)>
        <DisplayName("Heat Loss Unit")>
        Public ReadOnly Property UnitHeatloss() As String
            Get
                Return App.AW.MeasureInputTemplates.UnitLoadTemplate.ValueText(room.HeatingUnitLoad)
            End Get

        End Property

        <Category(RADIANTHEATINGCATEGORY)>
        <DisplayName("Total Load")>
        Public ReadOnly Property TotalLoad() As String
            Get
                Return App.AW.MeasureInputTemplates.HeatLossTemplate.ValueText(room.TotalHeatingLoad)
            End Get

        End Property

        <Category(RADIANTCOOLINGCATEGORY)>
        <DisplayName("Total Load")>
        Public ReadOnly Property TotalLoad_Cooling() As String
            Get
                Return App.AW.MeasureInputTemplates.HeatLossTemplate.ValueText(room.Cooling_TotalLoad)
            End Get

        End Property


        <Category(RADIANTAPPLICATIONCATEGORY)>
        Public ReadOnly Property Manifold As String
            Get
                ' In quick design, the name of the room's quick-design manifold is shown, or empty
                ' if it has none. In full design, the names come from the manifolds of the unique
                ' heating circuits passing through the room's panel, and only when the radiant
                ' design is valid. Every other path returns empty.
                If room.Document.RadiantQuickDesign Then
                    Dim quickManifold = room.QuickDesignManifold
                    If quickManifold IsNot Nothing Then
                        Return quickManifold.Name
                    End If
                ElseIf room.Document.RadiantHeatingSystem.IsRadiantDesignValid Then
                    Return room.FloorRadiantPanel.CircuitSegments.HeatingSegments.GetUniqueCircuits.Manifolds.Names
                End If
                Return String.Empty
            End Get
        End Property

        <Category(RADIANTAPPLICATIONCATEGORY)>
        Public ReadOnly Property Circuits() As String
            Get
                ' In quick design, the circuit count comes from the room's
                ' IQuickDrawingDesignPanelInfo and is converted to a string. In full design, it
                ' counts the unique heating circuits among the panel's segments, gated on segment
                ' validity rather than design validity.
                If room.Document.RadiantQuickDesign Then
                    If room.IsRadiantConditioned Then
                        Return CType(room, IQuickDrawingDesignPanelInfo).NumCircuits
                    Else
                        Return String.Empty
                    End If
                ElseIf room.Document.RadiantHeatingSystem.IsCircuitSegmentsValid Then
                    Return room.FloorRadiantPanel.CircuitSegments.HeatingSegments.GetUniqueCircuits.Count
                End If
                Return String.Empty
            End Get

        End Property

        <Category(GENERALCATEGORY)>
        <DisplayName("Heating Type")>
        Public ReadOnly Property HeatingType() As String
            Get
                Return room.HeatingType.ShortName
            End Get
        End Property

        <Category(RADIANTAPPLICATIONCATEGORY)>
        <DisplayName("Tubing in Panel")>
        Public ReadOnly Property TubingLength() As String
            Get
                Try
                    If room.Document.RadiantQuickDesign Then
                        If room.IsRadiantConditioned Then
                            ' In quick design, each circuit's length minus twice the leader length
                            ' is multiplied by the circuit count. For example, a circuit length of
                            ' 300, leader length 20 and 4 circuits give (300 - 40) * 4 = 1040.
                            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText((CType(room, IQuickDrawingDesignPanelInfo).CircuitLength - 2 * CType(room, IQuickDrawingDesignPanelInfo).LeaderLength) * CType(room, IQuickDrawingDesignPanelInfo).NumCircuits)
                        Else
                            Return String.Empty
                        End If
                    ElseIf room.Document.RadiantHeatingSystem.IsCircuitSegmentsValid Then
                        ' In full design, the panel's total heating length is converted from world
                        ' units before formatting, as with the perimeter.
                        Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(room.Floorplan.ConvertFromWorld(room.FloorRadiantPanel.CircuitSegments.TotalHeatingLength))
                    Else
                        Return String.Empty
                    End If
                Catch ex As Exception
                    Return String.Empty
                End Try
            End Get

        End Property


        <Category(RADIANTHEATINGCATEGORY)>
        <DisplayName("Radiant Load")>
        Public ReadOnly Property RHLoad() As String
            Get
                If room.Document.RadiantHeatingSystem.IsRadiantDesignValid Then
                    ' Radiant load, unit load and heating backloss all come from the room's
                    ' heat-loss summary. They appear only while the document's radiant design is
                    ' valid.
                    Return LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(room.GetHeatlossSummary.RadiantHeatingLoad)
                End If
                Return String.Empty
            End Get
        End Property

        <Category(RADIANTHEATINGCATEGORY)>
        <DisplayName("Radiant Unit Load")>
        Public ReadOnly Property RHUnitLoad() As String
            Get
                If room.Document.RadiantHeatingSystem.IsRadiantDesignValid Then
                    Return LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.ValueText(room.GetHeatlossSummary.RadiantHeatingLoadUnit)
                End If
                Return String.Empty
            End Get
        End Property

        <Category(RADIANTHEATINGCATEGORY)>
        <DisplayName("Peak Output (H)")>
        Public ReadOnly Property Heating_ActualOutput() As String
            Get
                ' Peak heating output is nullable on the panel and shows "N/A" until a value
                ' exists.
                If room.FloorRadiantPanel.Heating_ActualOutput IsNot Nothing Then
                    Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(room.FloorRadiantPanel.Heating_ActualOutput)
                Else
                    Return "N/A"
                End If
            End Get
        End Property

        <Category(RADIANTCOOLINGCATEGORY)>
        <DisplayName("Panel Backloss")>
        Public ReadOnly Property Backloss_Cooling() As String
            Get
                If room.Document.RadiantHeatingSystem.IsRadiantDesignValid Then
                    ' Cooling backloss is the sum of total backloss and recovered backloss, added
                    ' as power measures. For example, 200 W plus 50 W recovered displays as 250 W.
                    Dim loss As Measure(Of UnitPower) = room.FloorRadiantPanel.Cooling_TotalBackloss + room.FloorRadiantPanel.Cooling_RecoveredBackloss
                    Return LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(loss)
                End If
                Return String.Empty
            End Get
        End Property

        <Category(RADIANTHEATINGCATEGORY)>
        <DisplayName("Panel Backloss")>
        Public ReadOnly Property Backloss() As String
            Get
                If room.Document.RadiantHeatingSystem.IsRadiantDesignValid Then
                    Return LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(room.GetHeatlossSummary.RadiantSystemLoss)
                End If
                Return String.Empty
            End Get
        End Property

        <Category(RADIANTAPPLICATIONCATEGORY)>
        <DisplayName("Floor Cover Name")>
        Public ReadOnly Property FloorCoveringName() As String
            Get
                ' Shows an empty name when the room has no floor covering.
                If room.FloorCovering IsNot Nothing Then
                    Return room.FloorCovering.Name
                End If
                Return String.Empty
            End Get
        End Property

        <Category(RADIANTAPPLICATIONCATEGORY)>
        <DisplayName("Floor Cover R")>
        Public ReadOnly Property FloorCoverRValue() As String
            Get
                ' Reads the covering's R-value directly from room.FloorCovering.
                Return App.AW.MeasureDisplayTemplates.RValueTemplate.ValueText(room.FloorCovering.Rv)
            End Get
        End Property

        <Category(RADIANTAPPLICATIONCATEGORY)>
        <DisplayName("Radiant Area")>
        Public ReadOnly Property HeatedArea() As String
            Get
                If room.Document.RadiantHeatingSystem.IsRadiantDesignValid Then
                    ' With a valid design, a radiant-conditioned room shows the panel's heated
                    ' area, and any other room shows "0". With an invalid design the cell is
                    ' empty.
                    If room.IsRadiantConditioned Then
                        Return LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.ValueText(room.FloorRadiantPanel.HeatedArea)
                    Else
                        Return "0"
                    End If
                End If
                Return String.Empty
            End Get
        End Property


        <Category(HVACCOOLINGCATEGORY)>
        <DisplayName("Cooling")>
        Public ReadOnly Property CoolingLoad() As String
            Get
                ' The starting zero is never displayed, because each branch either assigns a load
                ' or returns. Manual J uses the sensible total of the zone's peak cooling-season
                ' load. CSA 2012 uses the cached CSA room's total sensible heat gain. A missing
                ' result, or any other method, gives an empty cell.
                Dim loss As Measure(Of UnitPower) = UnitPower.Zero

                Select Case room.Document.DesignSettings.HeatlossMethodID
                    Case ManualJHeatloss.MethodID
                        If room.JZoneLoad Is Nothing Then Return String.Empty
                        loss = room.JZoneLoad.PeakCoolingSeasonLoad.TotalSensibleLoad

                    Case CSA2012Heatloss.MethodID
                        If room.Cached_CSARoom Is Nothing Then Return String.Empty

                        loss = room.Cached_CSARoom.HeatGain.TotalSensible
                    Case Else
                        Return String.Empty
                End Select

                Return App.AW.MeasureInputTemplates.HeatLossTemplate.ValueText(loss)
            End Get

        End Property

        <Category(HVACCOOLINGCATEGORY)>
        <DisplayName("Cooling Peak")>
        Public ReadOnly Property CoolingLoadPeak() As String
            Get
                Dim loss As Measure(Of UnitPower) = UnitPower.Zero

                ' Only Manual J produces a value; every other method shows "-". A Manual J room
                ' with no zone load shows a formatted zero, not an empty cell.
                Select Case room.Document.DesignSettings.HeatlossMethodID
                    Case ManualJHeatloss.MethodID
                        If room.JZoneLoad IsNot Nothing Then
                            ' The Peak load method is set on the object returned by Clone and the
                            ' load is read from it, so the room's own JZoneLoad is not given the
                            ' Peak method.
                            Dim jzone = room.JZoneLoad.Clone
                            jzone.LoadMethod = JLoadMethod.Peak
                            loss = jzone.PeakCoolingSeasonLoad.TotalSensibleLoad
                        End If

                        Return App.AW.MeasureInputTemplates.HeatLossTemplate.ValueText(loss)

                End Select
                Return "-"
            End Get
        End Property

        <Category(HVACCOOLINGCATEGORY)>
        <DisplayName("Cooling Unit")>
        Public ReadOnly Property CoolingLoadUnit() As String
            Get
                ' Manual J and CSA 2012 divide the sensible load by the interior area. For
                ' example, 3000 W over 60 m² gives 50 W/m². The manual method uses the room's
                ' stored unit cooling load, and any other method formats the starting zero.
                Dim loss As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero
                Select Case room.Document.DesignSettings.HeatlossMethodID
                    Case ManualJHeatloss.MethodID
                        If room.JZoneLoad Is Nothing Then Return String.Empty

                        loss = room.JZoneLoad.PeakCoolingSeasonLoad.TotalSensibleLoad / room.InteriorArea

                    Case CSA2012Heatloss.MethodID
                        If room.Cached_CSARoom Is Nothing Then Return String.Empty

                        loss = room.Cached_CSARoom.HeatGain.TotalSensible / room.InteriorArea
                    Case ManualHeatlossMethod.MethodID
                        loss = room.ManualUnitCoolingLoss

                End Select

                Return App.AW.MeasureInputTemplates.UnitLoadTemplate.ValueText(loss)
            End Get
        End Property


        <Category(AIRCATEGORY)>
        <DisplayName("Est Heating CFM")>
        Public ReadOnly Property EstHeatingCFM() As String
            Get
                ' For Manual J, heating CFM is shown only when the primary heating type is forced
                ' air. It reads as zero when there is no zone load. For CSA 2012, a forced-air
                ' primary or secondary type is enough, but a cached CSA room is required. Other
                ' methods show "-".
                Dim cfms As Measure(Of UnitVolumetricFlowRate) = 0 * UnitVolumetricFlowRate.CFM
                Select Case room.Document.DesignSettings.HeatlossMethodID
                    Case ManualJHeatloss.MethodID
                        If room.JZoneLoad IsNot Nothing Then cfms = room.JZoneLoad.Rooms.EstimatedHeatingCFM

                        If room.HeatingType.ID = Belderio.HeatLoss.HeatingType.ForcedAir.id Then
                            Return LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueText(cfms)
                        Else

                            Return "-"
                        End If


                    Case CSA2012Heatloss.MethodID
                        If room.Cached_CSARoom IsNot Nothing Then
                            If room.HeatingType.ID = Belderio.HeatLoss.HeatingType.ForcedAir.id Or room.SecondaryHeatingType.ID = Belderio.HeatLoss.HeatingType.ForcedAir.id Then
                                Return LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueText(room.Cached_CSARoom.HeatingAirFlow)
                            Else
                                Return "-"
                            End If

                        Else
                            Return "-"
                        End If
                    Case Else
                        Return "-"
                End Select
            End Get
        End Property

        <Category(AIRCATEGORY)>
        <DisplayName("Est Cooling CFM")>
        Public ReadOnly Property EstCoolingCFM() As String
            Get
                Dim cfms As Measure(Of UnitVolumetricFlowRate) = 0 * UnitVolumetricFlowRate.CFM
                Select Case room.Document.DesignSettings.HeatlossMethodID
                    Case ManualJHeatloss.MethodID
                        ' Manual J cooling CFM is shown whatever the heating type, and reads as
                        ' zero when the zone load is missing.
                        If room.JZoneLoad IsNot Nothing Then cfms = room.JZoneLoad.Rooms.EstimatedCoolingCFM

                        Return LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueText(cfms)

                    Case CSA2012Heatloss.MethodID
                        If room.Cached_CSARoom IsNot Nothing Then
                            Return LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueText(room.Cached_CSARoom.CoolingAirFlow)
                        Else
                            Return "-"
                        End If
                    Case Else
                        Return "-"
                End Select

            End Get
        End Property

        <Category(AIRCATEGORY)>
        <DisplayName("# Supply Grills")>
        Public Property NumberOfSupplyGrills() As String
            Get
                ' A grill count appears only when the primary or secondary heating type is forced
                ' air and an override is stored. Otherwise the cell shows "-". A stored override
                ' is returned as a string through implicit conversion.
                If room.HeatingType.ID = Belderio.HeatLoss.HeatingType.ForcedAir.id OrElse room.SecondaryHeatingType.ID = Belderio.HeatLoss.HeatingType.ForcedAir.id Then
                    Dim grills = room.SupplyGrillsCountOverride
                    If grills Is Nothing Then
                        Return "-"
                    Else
                        Return grills
                    End If
                Else
                    Return "-"
                End If


            End Get
            Set(value As String)
                Try
                    ' Blank text, "-" or text that is not an integer clears the override, and an
                    ' integer string stores it. For example, "3" stores 3, while "abc" or "-"
                    ' clears the override. Any exception from the assignment is caught and
                    ' ignored, so the edit has no further effect.
                    If String.IsNullOrWhiteSpace(value) OrElse value = "-" Then
                        room.SupplyGrillsCountOverride = Nothing
                    Else
                        Dim number As Integer
                        If Integer.TryParse(value, number) Then
                            room.SupplyGrillsCountOverride = number
                        Else
                            room.SupplyGrillsCountOverride = Nothing
                        End If
                    End If
                Catch ex As Exception

                End Try
            End Set
        End Property

        <Category(RADIANTCOOLINGCATEGORY)>
        <DisplayName("Radiant Load")>
        Public ReadOnly Property Cooling_DesignLoad() As String
            Get
                ' Radiant cooling load and unit load show the panel's required cooling output.
                ' They are not checked against the room's radiant cooling state.
                Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(room.FloorRadiantPanel.Cooling_RequiredPanelOutput)
            End Get
        End Property

        <Category(RADIANTCOOLINGCATEGORY)>
        <DisplayName("Radiant Unit Load")>
        Public ReadOnly Property Cooling_DesignUnitLoad() As String
            Get
                Return App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText(room.FloorRadiantPanel.Cooling_RequiredUnitOutput)
            End Get
        End Property

        <Category(RADIANTCOOLINGCATEGORY)>
        <DisplayName("Peak Unit Output (C)")>
        Public ReadOnly Property Cooling_ActualUnitOutput() As String
            Get
                ' Peak cooling outputs are nullable on the panel and show "N/A" until the panel
                ' holds a value.
                If room.FloorRadiantPanel.Cooling_ActualUnitOutput IsNot Nothing Then
                    Return App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText(room.FloorRadiantPanel.Cooling_ActualUnitOutput)
                Else
                    Return "N/A"
                End If
            End Get
        End Property

        <Category(RADIANTCOOLINGCATEGORY)>
        <DisplayName("Peak Output (C)")>
        Public ReadOnly Property Cooling_ActualOutput() As String
            Get
                If room.FloorRadiantPanel.Cooling_ActualOutput IsNot Nothing Then
                    Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(room.FloorRadiantPanel.Cooling_ActualOutput)
                Else
                    Return "N/A"
                End If
            End Get
        End Property
    End Class

End Namespace
