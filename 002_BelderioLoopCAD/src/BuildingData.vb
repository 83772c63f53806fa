' Presents a floorplan drawing as one row of building heat-loss data, with every column given as
' display text. BuildingDataFloorplanView keeps only the FloorplanDrawing. Each getter reads that
' drawing when called, mostly through a heat-loss summary fetched from it, and formats the measure
' with one of the application's display templates. The cooling columns are instead summed over the
' floorplan's rooms. BuildingDataObjectViewCollection is the list type that holds such rows
' through their shared interface.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Library
Imports Belderio.Units
''' <summary>
''' The list is typed to the interface rather than to BuildingDataFloorplanView, so it can hold any
''' row view that implements IBuildingDataObjectView.
''' </summary>
Public Class BuildingDataObjectViewCollection
    Inherits SortedBindingList(Of IBuildingDataObjectView)
    Public Sub New()
        MyBase.New()
    End Sub
End Class
''' <summary>
''' Defines a class for displaying and reporting on floorplan heat loss information. 
''' </summary>
Public Class BuildingDataFloorplanView
    Implements IBuildingDataObjectView
    ''' A class for displaying and reporting floorplan properties such as heat loss 
    ''' data. 
    Public Sub New(myFloorplan As FloorplanDrawing)
        ' The drawing is stored as given and never replaced. It is not checked for Nothing, and
        ' every getter below reads through it, so a view built on Nothing fails on its first read.
        Floorplan = myFloorplan
    End Sub
    ''' The Floorplan Drawing Object whose properties are to be summarised.
    Public ReadOnly Property Floorplan As FloorplanDrawing
    ''' <summary>
    ''' Calls GetHeatlossSummary on every read and keeps no copy, so each column reflects the
    ''' drawing as it is when that column is read.
    ''' </summary>
    Public ReadOnly Property HeatlossSummary As Belderio.HeatLoss.HeatlossSummary
        Get
            Return Floorplan.GetHeatlossSummary
        End Get
    End Property

    Public Property Name As String Implements IBuildingDataObjectView.Name
        Get
            ' The name lives on the drawing object itself, so renaming a row renames the floorplan.
            Return Floorplan.Name
        End Get
        Set(value As String)
            Floorplan.Name = value
        End Set
    End Property
    ''' <summary>
    ''' Passed through as the summary's own text, unlike the measure columns, which go through a
    ''' display template.
    ''' </summary>
    Public ReadOnly Property Heating As String Implements IBuildingDataObjectView.Heating
        Get
            Return HeatlossSummary.HeatingType
        End Get
    End Property
    ''' <summary>
    ''' Returns empty text, so this view gives no value for this column. The same holds for
    ''' HeatedArea, Construction, Fastener, TubeType, AvgSpacing, CircLengthInRoom, PeakOutput,
    ''' SurfaceTemp and TempRequired.
    ''' </summary>
    Public ReadOnly Property Zone As String Implements IBuildingDataObjectView.Zone
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property Area As String Implements IBuildingDataObjectView.Area
        Get
            ' Area is the only column formatted with the area template. Power columns use
            ' HeatlossTemplate, and per-area columns use UnitHeatLossTemplate.
            Return App.AW.MeasureDisplayTemplates.AreaTemplate.ValueText(HeatlossSummary.Area)
        End Get
    End Property
    Public ReadOnly Property HeatedArea As String Implements IBuildingDataObjectView.HeatedArea
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property Construction As String Implements IBuildingDataObjectView.Construction
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property Fastener As String Implements IBuildingDataObjectView.Fastener
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property TubeType As String Implements IBuildingDataObjectView.TubeType
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property AvgSpacing As String Implements IBuildingDataObjectView.AvgSpacing
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property CircLengthInRoom As String Implements IBuildingDataObjectView.CircLengthInRoom
        Get
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' The setter is empty, so the shown value always comes from the summary. The same holds for
    ''' the other read-write columns below.
    ''' </summary>
    Public Property AdditionalLoss As String Implements IBuildingDataObjectView.AdditionalLoss
        Get
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(HeatlossSummary.AdditionalLoss)
        End Get
        Set(value As String)
        End Set
    End Property

    Public Property ManualCoolingLoss As String Implements IBuildingDataObjectView.ManualCoolingLoss
        Get
            ' The sum starts from zero power, so a floorplan with no rooms formats as zero. For
            ' example, rooms of 1200 and 800 give 2000.
            Dim totloss As Measure(Of UnitPower) = UnitPower.Zero
            For Each myroom As Room In Floorplan.Rooms
                totloss += myroom.ManualCoolingLossTotal
            Next
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(totloss)
        End Get
        Set(value As String)
        End Set
    End Property
    ''' <summary>
    ''' Declared Private, so it can be reached only through the IBuildingDataObjectView interface,
    ''' not through a BuildingDataFloorplanView reference.
    ''' </summary>
    Private Property ManualUnitCoolingLoss As String Implements IBuildingDataObjectView.ManualUnitCoolingLoss
        Get
            ' Adds each room's cooling load over the floorplan's interior area, so each room counts
            ' by its area. A floorplan with no rooms shows a formatted zero.
            Dim totloss As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero
            ' Fetched once, before the loop. Every room's load is divided by this same
            ' whole-floorplan interior area, so the sum equals the total cooling load over that
            ' area. For example, rooms of 1200 and 800 over an area of 100 give 12 + 8 = 20, the
            ' same as 2000 / 100.
            Dim area As Measure(Of UnitArea) = HeatlossSummary.InteriorArea
            For Each myroom As Room In Floorplan.Rooms
                totloss += myroom.ManualCoolingLossTotal / area
            Next
            Return App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText(totloss)
        End Get
        Set(value As String)
        End Set
    End Property

    Public Property HeatLoss As String Implements IBuildingDataObjectView.HeatLoss
    Get
        Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(HeatlossSummary.TotalHeatloss)
    End Get
    Set(value As String)
    End Set
    End Property
    Public Property UnitLoss As String Implements IBuildingDataObjectView.UnitLoss
    Get
        ' Taken from the summary as already computed, not derived here from HeatLoss and Area.
        Return App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText(HeatlossSummary.UnitLoss)
    End Get
    Set(value As String)
    End Set
    End Property
    Public ReadOnly Property PeakOutput As String Implements IBuildingDataObjectView.PeakOutput
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property SupplementalHeat As String Implements IBuildingDataObjectView.SupplementalHeat
        Get
            ' Each of the remaining loss columns formats one summary field with HeatlossTemplate,
            ' so they display in the same format as HeatLoss.
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(HeatlossSummary.SupplementalHeating)
        End Get
    End Property
    Public ReadOnly Property Infiltration As String Implements IBuildingDataObjectView.Infiltration
        Get
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(HeatlossSummary.InfiltrationLoss)
        End Get
    End Property
    Public ReadOnly Property FloorLoss As String Implements IBuildingDataObjectView.FloorLoss
        Get
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(HeatlossSummary.FloorLoss)
        End Get
    End Property
    Public ReadOnly Property CeilingLoss As String Implements IBuildingDataObjectView.CeilingLoss
        Get
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(HeatlossSummary.CeilingLoss)
        End Get
    End Property
    Public ReadOnly Property WallLoss As String Implements IBuildingDataObjectView.WallLoss
        Get
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(HeatlossSummary.WallLoss)
        End Get
    End Property
    Public ReadOnly Property WindowLoss As String Implements IBuildingDataObjectView.WindowLoss
        Get
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(HeatlossSummary.WindowLoss)
        End Get
    End Property
    Public ReadOnly Property DoorLoss As String Implements IBuildingDataObjectView.DoorLoss
        Get
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(HeatlossSummary.DoorLoss)
        End Get
    End Property
    Public ReadOnly Property SkylightLoss As String Implements IBuildingDataObjectView.SkylightLoss
        Get
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(HeatlossSummary.SkylightLoss)
        End Get
    End Property
    Public ReadOnly Property SurfaceTemp As String Implements IBuildingDataObjectView.SurfaceTemp
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property TempRequired As String Implements IBuildingDataObjectView.TempRequired
        Get
            Return ""
        End Get
    End Property

End Class
