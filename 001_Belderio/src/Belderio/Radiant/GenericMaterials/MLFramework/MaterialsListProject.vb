Imports System.Collections.ObjectModel
Imports Belderio.Library
Imports Belderio.Units

Namespace Belderio.Radiant.GenericMaterials.MLFramework

    ''' <summary>
    ''' A project as the materials list sees it: floor plans with their radiant areas, zones, and the
    ''' water temperatures with their manifolds and circuits, with the totals the lists and reports
    ''' read.
    ''' </summary>
    Public Class MaterialsListProject

#Region " Properties "
        ''' <summary>Project-wide settings.</summary>
        Public Property Settings As New MLProjectSettings

        ''' <summary>Floor plans.</summary>
        Public ReadOnly Property Floorplans As New MLFloorplanCollection

        ''' <summary>Zones.</summary>
        Public ReadOnly Property Zones As New MLZoneCollection

        ''' <summary>Water temperatures (supplies).</summary>
        Public ReadOnly Property WaterTemperatures As New MLWaterTemperatureCollection

        ''' <summary>True for snow melt projects.</summary>
        Public Property IsSnowMeltProject As Boolean

        ''' <summary>True when the project was built from the spreadsheet.</summary>
        Public Property IsSpreadSheetProject As Boolean

        ''' <summary>True for quick design projects.</summary>
        Public Property IsRadiantQuickDesign As Boolean

        ''' <summary>True for commercial projects.</summary>
        Public Property IsCommercialProject As Boolean

        ''' <summary>Coil mapping search effort used when the settings give none.</summary>
        Public Property DefaultCoilMappingOptimization As CoilMappingSettings.OptimizationLevel

        ''' <summary>The manifolds of every water temperature.</summary>
        Public Function ManifoldsAll() As MLManifoldCollection
            Dim result As New MLManifoldCollection
            For Each wt As MLWaterTemperature In WaterTemperatures
                For Each m As MLManifold In wt.Manifolds
                    result.Add(m)
                Next
            Next
            Return result
        End Function

        ''' <summary>The circuits of every manifold.</summary>
        Public ReadOnly Property CircuitsAll As MLCircuitCollection
            Get
                Return ManifoldsAll.Circuits
            End Get
        End Property

        ''' <summary>The circuits on the floor plan.</summary>
        Public Function GetCircuitsInFloorplan(ByVal floorPlan As MLFloorPlan) As MLCircuitCollection
            Dim result As New MLCircuitCollection
            For Each c As MLCircuit In CircuitsAll
                If c.FloorPlan Is floorPlan Then result.Add(c)
            Next
            Return result
        End Function

        ''' <summary>The radiant areas of every floor plan that are not snow melt areas.</summary>
        Public Function RoomAreas() As MLRadiantAreaCollection
            Return CollectAreas(False)
        End Function

        ''' <summary>The snow melt areas of every floor plan.</summary>
        Public Function SnowMeltAreas() As MLRadiantAreaCollection
            Return CollectAreas(True)
        End Function

        ''' <summary>
        ''' Volume of fluid in the circuits and in the supply and return tubing of the manifolds.
        ''' </summary>
        Public ReadOnly Property TotalSystemVolume As Measure(Of UnitVolume)
            Get
                Dim v As Measure(Of UnitVolume) = 0.0 * UnitVolume.GallonsUS
                For Each wt As MLWaterTemperature In WaterTemperatures
                    v += wt.TotalFluidVolume
                Next
                Return v
            End Get
        End Property

        ''' <summary>
        ''' Volume of glycol: each water temperature's fluid volume times its glycol percentage.
        ''' </summary>
        Public ReadOnly Property TotalGlycolVolume As Measure(Of UnitVolume)
            Get
                Dim v As Measure(Of UnitVolume) = 0.0 * UnitVolume.GallonsUS
                For Each wt As MLWaterTemperature In WaterTemperatures
                    v += wt.TotalGlycolVolume
                Next
                Return v
            End Get
        End Property

        ''' <summary>Names of the heating fluids in use, or the default heating fluid.</summary>
        Public ReadOnly Property HeatingFluidText As String
            Get
                Return FluidText(False, Settings.DefaultHeatingFluid)
            End Get
        End Property

        ''' <summary>Names of the snow melt fluids in use, or the default snow melt fluid.</summary>
        Public ReadOnly Property SnowMeltFluidText As String
            Get
                Return FluidText(True, Settings.DefaultSnowMeltFluid)
            End Get
        End Property
#End Region

#Region " Tubing summaries "
        ''' <summary>Circuit tubing of every supply, by tube type.</summary>
        Public Function TubingSummary_AllCircuits_NoSR_NoPipeNetwork() As CircuitTubeTypeSummaryMLCollection
            Return TubingSummary(True, False, False, False)
        End Function

        ''' <summary>Supply and return runs entered for the manifolds of heating supplies.</summary>
        Public Function TubingSummary_TextSR_Rooms() As CircuitTubeTypeSummaryMLCollection
            Return TubingSummary(False, True, False, False)
        End Function

        ''' <summary>Supply and return runs entered for the manifolds of snow melt supplies.</summary>
        Public Function TubingSummary_TextSR_SnowMelt() As CircuitTubeTypeSummaryMLCollection
            Return TubingSummary(False, False, True, False)
        End Function

        ''' <summary>Tubing of the drawn pipe networks.</summary>
        Public Function TubingSummary_PipeNetwork_Rooms_SnowMelt() As CircuitTubeTypeSummaryMLCollection
            Return TubingSummary(False, False, False, True)
        End Function

        ''' <summary>All tubing: circuits, entered supply and return runs and drawn pipes.</summary>
        Public Function TubingSummary_AllProjectTubing_PipeNetwork_TextSR_Rooms_SnowMelt() As CircuitTubeTypeSummaryMLCollection
            Return TubingSummary(True, True, True, True)
        End Function

        ''' <summary>
        ''' Tube length by type of the circuits, of the supply and return runs entered for the
        ''' manifolds of heating and/or snow melt supplies (a supply and a return of the run's
        ''' length; runs drawn as a pipe network count with the pipes) and of the drawn pipes.
        ''' </summary>
        Private Function TubingSummary(ByVal circuits As Boolean, ByVal textSRRooms As Boolean, ByVal textSRSnowMelt As Boolean, ByVal pipeNetwork As Boolean) As CircuitTubeTypeSummaryMLCollection
            Dim result As New CircuitTubeTypeSummaryMLCollection
            For Each wt As MLWaterTemperature In WaterTemperatures
                Dim textSR As Boolean = If(wt.IsSnowMelt, textSRSnowMelt, textSRRooms)
                For Each m As MLManifold In wt.Manifolds
                    If circuits Then
                        For Each c As MLCircuit In m.Circuits
                            result.AddLength(c.TubeType, c.Length)
                        Next
                    End If
                    If textSR AndAlso Not m.SRInfo.IsPipeNetworkSR AndAlso m.SRInfo.TubeType IsNot Nothing AndAlso m.SRInfo.Length IsNot Nothing AndAlso m.SRInfo.Length > UnitLength.Zero Then
                        result.AddLength(m.SRInfo.TubeType, m.SRInfo.Length * 2.0)
                    End If
                Next
            Next
            If pipeNetwork Then
                For Each f As MLFloorPlan In Floorplans
                    For Each p As MLPipe In f.PipeNetwork
                        result.AddLength(p.TubeType, p.Length)
                    Next
                Next
            End If
            Return result
        End Function
#End Region

#Region " Helpers "
        Private Function CollectAreas(ByVal snowMelt As Boolean) As MLRadiantAreaCollection
            Dim result As New MLRadiantAreaCollection
            For Each f As MLFloorPlan In Floorplans
                For Each a As MLRadiantArea In f.RadiantAreas
                    If (TypeOf a Is MLSnowMeltArea) = snowMelt Then result.Add(a)
                Next
            Next
            Return result
        End Function

        Private Function FluidText(ByVal snowMelt As Boolean, ByVal defaultFluid As Fluid) As String
            Dim names As New List(Of String)
            For Each wt As MLWaterTemperature In WaterTemperatures
                If wt.IsSnowMelt = snowMelt AndAlso wt.Fluid IsNot Nothing AndAlso Not names.Contains(wt.Fluid.Name) Then names.Add(wt.Fluid.Name)
            Next
            If names.Count = 0 AndAlso defaultFluid IsNot Nothing Then names.Add(defaultFluid.Name)
            Return String.Join(", ", names)
        End Function
#End Region

    End Class

    ''' <summary>
    ''' Settings of the project the materials list uses.
    ''' </summary>
    Public Class MLProjectSettings

        ''' <summary>Indoor relative humidity when cooling, percent.</summary>
        Public Property Cooling_Humidity As Double
        ''' <summary>Indoor dew point when cooling.</summary>
        Public Property Cooling_DewPoint As Measure(Of UnitTemperature)
        ''' <summary>True when the project is a drawing only (no calculations).</summary>
        Public Property DrawingOnly As Boolean
        ''' <summary>Fluid of new heating supplies.</summary>
        Public Property DefaultHeatingFluid As Fluid = Fluid.Water
        ''' <summary>Fluid of new snow melt supplies.</summary>
        Public Property DefaultSnowMeltFluid As Fluid = Fluid.Water
        ''' <summary>Settings of the material maker.</summary>
        Public Property OEMProjectSettings As Storage
        ''' <summary>Water temperature control of heating supplies.</summary>
        Public Property WaterTempControlSchemeSettings As WaterTempControlSchemeSettings
        ''' <summary>Water temperature control of snow melt supplies.</summary>
        Public Property SMWaterTempControlSchemeSettings As WaterTempControlSchemeSettings
        ''' <summary>Manifold of heating supplies.</summary>
        Public Property ManifoldSettings As ManifoldSettings
        ''' <summary>Manifold of snow melt supplies.</summary>
        Public Property SMManifoldSettings As ManifoldSettings
        ''' <summary>Supply and return piping settings.</summary>
        Public Property SupplyReturnSettings As New MLSRProjectSettings
        ''' <summary>Most circuits per manifold in spreadsheet mode.</summary>
        Public Property MaxNumCircuits_SSMode As Integer
        ''' <summary>True when MaxNumCircuits_SSMode applies.</summary>
        Public Property SpecifyMaxNumCircuits_SSMode As Boolean
        ''' <summary>Coil mapping preferences.</summary>
        Public Property CoilMappingPreferences As New CoilMappingSettings
        ''' <summary>Quantity settings.</summary>
        Public Property MaterialsSettings As New MaterialsSettings
        ''' <summary>True when the project cools.</summary>
        Public Property IsRadiantCoolingEnabled As Boolean
        ''' <summary>True when the project heats.</summary>
        Public Property IsRadiantHeatingEnabled As Boolean = True
        ''' <summary>Project-wide snow melt report lines.</summary>
        Public Property SnowMeltReportItems As Object

    End Class

    ''' <summary>
    ''' Supply and return piping settings of the materials list.
    ''' </summary>
    Public Class MLSRProjectSettings
        ''' <summary>True when straight tube lengths are listed.</summary>
        Public Property IncludeStraightLengths As Boolean
        ''' <summary>True when supply and return piping is designed.</summary>
        Public Property IsSupplyReturnEnabled As Boolean
        ''' <summary>Factor on the drawn supply and return lengths.</summary>
        Public Property PipeLengthFactor As Double = 1.0
    End Class

End Namespace
