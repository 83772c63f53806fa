' Wraps a supply air grill for a property grid, with Name under Appearance and its flows, loads,
' return grill and position under Design. IgnoreCategories hides the Design group when the
' document is drawing-only, leaving only Name. OnInit sets the grill and initialises a nested
' label view when a label exists. The grill must be set before IgnoreCategories reads its
' document. Each load is formatted with the heat-loss template and each flow with the blower CFM
' template, so heating and cooling figures read in matching units.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application

Namespace PropertyViews
Public Class SupplyAirGrillPropertyViewMD
    Inherits PropertyViewEntityBase

    Private Const APPEARANCE As String = "Appearance"
    Private Const DESIGN As String = "Design"

    Private supplyAirGrill As SupplyAirGrill
    Private labelPropertyView As New LabelPropertyView

    Public Sub New(grill As SupplyAirGrill)
        supplyAirGrill = grill
    End Sub
    Public Sub New()

    End Sub

    Public Overrides Function IgnoreCategories() As System.Collections.Specialized.StringCollection
        Dim ignore = New System.Collections.Specialized.StringCollection
        ' A new collection is built on each call, so a change to the drawing-only setting shows
        ' the next time the grid asks.
        If supplyAirGrill.Document.DesignSettings.DrawingOnly Then
            ignore.Add(DESIGN)
        End If

        Return ignore
    End Function

    Public Overrides Sub OnInit(entity As CADEntity)
        MyBase.OnInit(entity)
        ' Implicit conversion from CADEntity; any entity that is not a SupplyAirGrill fails here,
        ' before the label is read.
        supplyAirGrill = entity
        If supplyAirGrill.Label IsNot Nothing Then
            labelPropertyView.OnInit(supplyAirGrill.Label)
        End If
    End Sub

    Private Function LabelIsInvalid() As Boolean
        Try

            Return True
        Catch
            Return False
        End Try
    End Function

    Public Overrides Function UndoText() As String
        Return "Edit Supply Grill"
    End Function

    ''' <summary>
    ''' MergableProperty(False) hides Name when several grills are selected at once.
    ''' </summary>
    <System.ComponentModel.MergableProperty(False), System.ComponentModel.Category(APPEARANCE)>
    Public Property Name As String
        Get
            Return supplyAirGrill.Name
        End Get
        Set(value As String)
            supplyAirGrill.Name = value
        End Set
    End Property


    ''' <summary>
    ''' Labelled "Design Flow" in the grid, this shows the grill's DesignCFM rather than its heating
    ''' or cooling flow.
    ''' </summary>
    <System.ComponentModel.Category(DESIGN)>
    <ComponentModel.DisplayName("Design Flow")>
    Public ReadOnly Property FlowRate As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueText(supplyAirGrill.DesignCFM)
        End Get
    End Property

    <System.ComponentModel.Category(DESIGN)>
    <ComponentModel.DisplayName("Heating Load")>
    Public ReadOnly Property HeatingLoad As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(supplyAirGrill.HeatingLoad)
        End Get
    End Property

    <System.ComponentModel.Category(DESIGN)>
    <ComponentModel.DisplayName("Cooling Load")>
    Public ReadOnly Property CoolingLoad As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(supplyAirGrill.CoolingLoad)
        End Get
    End Property


    <System.ComponentModel.Category(DESIGN)>
    <ComponentModel.DisplayName("Heating Flow")>
    Public ReadOnly Property HeatingFlowRate As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueText(supplyAirGrill.HeatingCFM)
        End Get
    End Property

    <System.ComponentModel.Category(DESIGN)>
    <ComponentModel.DisplayName("Cooling Flow")>
    Public ReadOnly Property CoolingFlowRate As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueText(supplyAirGrill.CoolingCFM)
        End Get
    End Property

    <System.ComponentModel.Category(DESIGN)>
    <ComponentModel.DisplayName("Return Grill")>
    Public ReadOnly Property ReturnGrillName As String
        Get
            ' A grill not yet linked to a return grill shows "Not Assigned" rather than failing on
            ' Nothing.
            If supplyAirGrill.ReturnAirGrill IsNot Nothing Then
                Return supplyAirGrill.ReturnAirGrill.Name
            Else
                Return "Not Assigned"
            End If

        End Get
    End Property

    <System.ComponentModel.Category(DESIGN)>
    <ComponentModel.DisplayName("Point")>
    Public ReadOnly Property Point As String
        Get
            Return supplyAirGrill.Point.Text3D
        End Get
    End Property


End Class
End Namespace
