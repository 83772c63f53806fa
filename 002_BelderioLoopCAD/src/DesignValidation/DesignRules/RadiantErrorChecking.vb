Option Strict Off
Option Explicit On
Imports Belderio.Radiant
Imports Belderio.Units
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.DesignValidation
Imports System.Linq
Imports Belderio.HeatLoss
Imports Belderio.LoopCAD.DesignValidation.DesignErrors
Imports Belderio.Radiant.GenericMaterials.MLFramework

Namespace DesignValidation.DesignRules

    Public Class MixedCircuitRule
        Public Function Validate(ByVal circuit As Circuit) As DesignErrorCollection

            Dim errors As New DesignErrorCollection

            'Mixed cooling and heating
            'First check is if there is at least one "cooling only" room and at the same time at least one room that has both cooling and heating
            'OR
            'there is at least one "heating only" room and at least one "cooling only" room

            Dim HasBothRoomType As Boolean = False
            Dim HasHeatingOnly As Boolean = False
            Dim HasCoolingOnly As Boolean = False

            ' Each tubing area is sorted by its room's mode into one of three flags: both modes,
            ' cooling only, or heating only. A room with neither mode sets no flag.
            For Each clArea In circuit.TubingAreas
                If clArea.Room.IsRadiantCooling Then
                    If clArea.Room.IsRadiantHeating Then
                        HasBothRoomType = True
                    Else
                        HasCoolingOnly = True
                    End If
                Else
                    If clArea.Room.IsRadiantHeating Then 'NOTE: This is needed in case we make floor cooling/ heating separately
                        HasHeatingOnly = True
                    End If
                End If
            Next
            ' An empty circuit, or one whose rooms are neither radiant heating nor cooling, sets
            ' no flag and never raises an error.
            If ((HasBothRoomType And (HasCoolingOnly Or HasHeatingOnly)) Or (HasHeatingOnly And HasCoolingOnly)) Then
                Dim cpError As New MixedCircuitError(Me, circuit)
                errors.Add(cpError)
            End If
            Return errors
        End Function
    End Class

    ''' <summary>
    ''' Flags long tubing runs in a single-mode room whose circuit carries the opposite mode. Rooms
    ''' with both modes, or with no radiant conditioning, pass through with no error.
    ''' </summary>
    Public Class WaterTempRoomCoolingHeatingConflictsRule

        Public Function Validate(ByVal LCRoom As Room) As DesignErrorCollection

            Dim errors As New DesignErrorCollection

            'Cooling panel heating circuits (exceeding 20 feet in length) and supplied a heating temperature
            Dim LENGTH_CUTOFF As Measure(Of UnitLength) = 20 * UnitLength.Feet

            If LCRoom.IsRadiantConditioned Then
                'heating only
                If LCRoom.IsRadiantHeating And Not LCRoom.IsRadiantCooling Then
                    ' One error is added per offending tubing area, so a room with several long
                    ' areas can report the same problem more than once.
                    For Each clArea In LCRoom.RadiantPanel.TubingAreas
                        If clArea.Circuit.IsRadiantCooling AndAlso clArea.TubingLength > LENGTH_CUTOFF Then
                            Dim cpError As New HeatingOnlyRoomWithCoolingSuppliedError(Me, clArea.Room)
                            errors.Add(cpError)
                        End If
                    Next
                End If

                'cooling only
                If LCRoom.IsRadiantCooling And Not LCRoom.IsRadiantHeating Then
                    For Each clArea In LCRoom.RadiantPanel.TubingAreas
                        If clArea.Circuit.IsRadiantHeating AndAlso clArea.TubingLength > LENGTH_CUTOFF Then
                            Dim cpError As New CoolingOnlyRoomWithHeatingSuppliedError(Me, clArea.Room)
                            errors.Add(cpError)
                        End If
                    Next
                End If
            End If
            Return errors

        End Function

    End Class

    ''' <summary>
    ''' Works like MixedCircuitRule, but over the circuits that share one supply temperature instead
    ''' of the rooms on one circuit.
    ''' </summary>
    Public Class MixedWaterTempRule

        Public Function Validate(ByVal waterSupplyTemp As WaterTemperatureSupply) As DesignErrorCollection

            Dim errors As New DesignErrorCollection

            'Mixed cooling and heating
            'First check is if there is at least one "cooling only" circuit and at the same time at least one circuit that has both cooling and heating OF those circuits 
            'OR
            'there is at least one "heating only" circuit

            Dim HasBothCircuitType As Boolean = False
            Dim HasHeatingOnly As Boolean = False
            Dim HasCoolingOnly As Boolean = False

            For Each supplyCircuit As Circuit In waterSupplyTemp.Circuits
                If supplyCircuit.IsRadiantCooling Then
                    If supplyCircuit.IsRadiantHeating Then
                        HasBothCircuitType = True
                    Else
                        HasCoolingOnly = True
                    End If
                Else
                    If supplyCircuit.IsRadiantHeating Then 'NOTE: This is needed in case we make floor cooling/ heating separately
                        HasHeatingOnly = True
                    End If
                End If
            Next

            ' Raises an error when circuits with both modes share the supply with single-mode
            ' circuits, or when heating-only and cooling-only circuits share it. A supply with no
            ' circuits never raises one.
            If ((HasBothCircuitType And (HasCoolingOnly Or HasHeatingOnly)) Or (HasHeatingOnly And HasCoolingOnly)) Then
                Dim cpError As New MixedWaterTempError(Me, waterSupplyTemp)
                errors.Add(cpError)
            End If
            Return errors

        End Function

    End Class

    Public Class SRDFittingNotFoundRule

        Public Overridable Function Validate(Nodes As PathNetworkNodeCollection) As DesignErrorCollection

            Dim errors As New DesignErrorCollection

            For Each node In Nodes
                ' ErrorFlag is set before this rule runs. This rule only reports flagged nodes and
                ' never decides which ones are flagged.
                If node.ErrorFlag Then
                    Dim firstPipe As Pipe
                    If node.AllPaths.Count > 0 Then
                        firstPipe = node.AllPaths(0) 'This rule runs after adjacency design is completed. This could still be null even though SRD node e.g. mixed flow
                    Else
                        ' The error is still raised with no pipe when the node has no paths, so
                        ' the error type must accept Nothing here.
                        firstPipe = Nothing
                    End If
                    Dim cpError As New SRDFittingNotFoundError(Me, node, firstPipe)
                    errors.Add(cpError)
                End If
            Next

            Return errors
        End Function

    End Class

    Public Class MixedDualSingleSRPipingRule

        Public Overridable Function Validate(Nodes As PathNetworkNodeCollection) As DesignErrorCollection

            Dim errors As New DesignErrorCollection

            For Each node In Nodes
                ' Degree 3 is treated as a tee and degree 2 as an inline joint. Nodes of any other
                ' degree are never checked. Indexing AllPaths assumes it holds at least Degree
                ' entries.
                If node.Degree = 3 Then
                    Dim pipeA As Pipe = node.AllPaths(0)
                    Dim attachA As TubeType = Nothing
                    'NOTE: Does not generate an error for suppliedbyothers circuits
                    If LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypesAll.Contains(pipeA.TubeTypeID) Then
                        attachA = LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypesAll(pipeA.TubeTypeID)
                    End If
                    Dim pipeB As Pipe = node.AllPaths(1)
                    Dim attachB As TubeType = Nothing
                    If LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypesAll.Contains(pipeB.TubeTypeID) Then
                        attachB = LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypesAll(pipeB.TubeTypeID)
                    End If
                    Dim pipeC As Pipe = node.AllPaths(2)
                    Dim attachC As TubeType = Nothing
                    If LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypesAll.Contains(pipeC.TubeTypeID) Then
                        attachC = LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypesAll(pipeC.TubeTypeID)
                    End If
                    ' VB Or evaluates every operand, but none of them dereferences an attachment,
                    ' so the Nothing checks still guard the IsDualPipe reads.
                    If Not (attachA Is Nothing Or attachB Is Nothing Or attachC Is Nothing Or pipeA.SuppliedByOthers Or pipeB.SuppliedByOthers Or pipeC.SuppliedByOthers) Then
                        If attachA.IsDualPipe = attachB.IsDualPipe And attachA.IsDualPipe = attachC.IsDualPipe Then
                            'all fine
                        Else
                            ' The error is anchored on the first pipe and the node point,
                            ' whichever of the three pipes differs.
                            Dim cpError As New MixedDualSingleSRPipingError(Me, pipeA, node.Point)
                            errors.Add(cpError)
                        End If
                    End If
                ElseIf node.Degree = 2 Then
                    Dim pipeA As Pipe = node.AllPaths(0)
                    Dim attachA As TubeType = Nothing
                    'NOTE: Does not generate an error for suppliedbyothers circuits
                    If LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypesAll.Contains(pipeA.TubeTypeID) Then
                        attachA = LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypesAll(pipeA.TubeTypeID)
                    End If
                    Dim pipeB As Pipe = node.AllPaths(1)
                    Dim attachB As TubeType = Nothing
                    If LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypesAll.Contains(pipeB.TubeTypeID) Then
                        attachB = LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypesAll(pipeB.TubeTypeID)
                    End If
                    If Not (attachA Is Nothing Or attachB Is Nothing Or pipeA.SuppliedByOthers Or pipeB.SuppliedByOthers) Then
                        If Not (attachA.IsDualPipe = attachB.IsDualPipe) Then
                            Dim cpError As New MixedDualSingleSRPipingError(Me, pipeA, node.Point)
                            errors.Add(cpError)
                        End If
                    End If
                End If

            Next

            Return errors
        End Function

    End Class


End Namespace
