Imports Belderio.Units
Imports Belderio.HeatLoss.ManualJ.DuctLoads

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>
    ''' A forced air duct system and the levels it serves, with its loss and gains once worked out.
    ''' </summary>
    Public Class JDuctSystem
        ''' <summary>Name.</summary>
        Public Property Name As String = ""
        ''' <summary>Level the air handler serves first.</summary>
        Public Property PrimaryFloorplan As JFloorplan
        ''' <summary>Second level served; Nothing for one level.</summary>
        Public Property SecondaryFloorplan As JFloorplan
        ''' <summary>Where the ducts run and how they are built.</summary>
        Public Property DuctSettings As JDuctLossSettings = New JDuctLossSettings
        ''' <summary>Levels served.</summary>
        Public Property Scenario As JFloorplanScenario
        ''' <summary>Heating result (set by the calculation).</summary>
        Public Property WinterResults As JDuctResults = New JDuctResults
        ''' <summary>Summer cooling result (set by the calculation).</summary>
        Public Property SummerResults As JDuctResults = New JDuctResults
        ''' <summary>Fall cooling result (set by the calculation).</summary>
        Public Property FallResults As JDuctResults = New JDuctResults

        ''' <summary>The rooms of the levels served.</summary>
        Public ReadOnly Property Rooms As List(Of JRoom)
            Get
                Dim list As New List(Of JRoom)
                If PrimaryFloorplan IsNot Nothing Then list.AddRange(PrimaryFloorplan.Rooms)
                If SecondaryFloorplan IsNot Nothing AndAlso SecondaryFloorplan IsNot PrimaryFloorplan Then list.AddRange(SecondaryFloorplan.Rooms)
                Return list
            End Get
        End Property

        ''' <summary>Floor area of the levels served (the area the duct surface defaults are taken from).</summary>
        Public ReadOnly Property FloorplanAreaLoopUp As Measure(Of UnitArea)
            Get
                Return Rooms.Sum(Function(r) SI.M2(r.Area)) * UnitArea.Meters2
            End Get
        End Property
    End Class

    ''' <summary>Duct systems.</summary>
    Public Class JDuctSystemCollection
        Inherits System.Collections.ObjectModel.Collection(Of JDuctSystem)
    End Class
End Namespace
