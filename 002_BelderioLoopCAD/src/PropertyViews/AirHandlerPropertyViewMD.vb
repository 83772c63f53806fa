' Wraps an air handler for a property grid, grouping its fields into Appearance and Design
' categories and formatting measures through the add-on's input templates. IgnoreCategories drops
' the whole Design group when the document is drawing-only, so only Name and Blower Capacity
' remain in that mode. OnInit sets the air handler and, when it has a label, initialises a nested
' label view. The air handler must be set before IgnoreCategories runs, because that method reads
' its document.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Duct
Imports Belderio.Library
Imports Belderio.Units
Imports AirHandler = Belderio.CAD.Document.DrawingEntities.AirHandler

Namespace PropertyViews
Public Class AirHandlerPropertyViewMD
    Inherits PropertyViewEntityBase

    ''' <summary>
    ''' These names are used both in the Category attributes and in IgnoreCategories, so the
    ''' drawing-only filter always matches the attribute text.
    ''' </summary>
    Private Const APPEARANCE As String = "Appearance"
    Private Const DESIGN As String = "Design"

    Private airHandler As AirHandler

    Private labelPropertyView As New LabelPropertyView

    Public Sub New(ah As AirHandler)
        airHandler = ah
    End Sub

    Public Sub New()

    End Sub

    Public Overrides Function IgnoreCategories() As System.Collections.Specialized.StringCollection
        Dim ignore = New System.Collections.Specialized.StringCollection
        ' When design is enabled the returned collection stays empty and nothing is hidden.
        If airHandler.Document.DesignSettings.DrawingOnly Then
            ignore.Add(DESIGN)
        End If

        Return ignore
    End Function

    Public Overrides Sub OnInit(entity As CADEntity)
        MyBase.OnInit(entity)
        ' Explicit cast: a non-AirHandler entity fails here, before the label is touched.
        airHandler = CType(entity, AirHandler)
        If airHandler.Label IsNot Nothing Then
            labelPropertyView.OnInit(airHandler.Label)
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
        Return "Edit Airhandler"
    End Function


    ''' <summary>
    ''' MergableProperty(False) keeps Name out of the grid when several objects are selected
    ''' together.
    ''' </summary>
    <System.ComponentModel.MergableProperty(False), System.ComponentModel.Category(APPEARANCE)>
    Public Property Name As String
        Get
            Return airHandler.Name
        End Get
        Set(value As String)
            airHandler.Name = value
        End Set
    End Property

    <System.ComponentModel.Category(APPEARANCE)>
    <System.ComponentModel.DisplayName("Blower Capacity")>
    Public Property BlowerCapacity As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueText(airHandler.BlowerCapacity)
        End Get
        Set(value As String)
            ' Text is parsed with the same template the getter formats with.
            airHandler.BlowerCapacity = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.Parse(value)
        End Set
    End Property

    ''' <summary>
    ''' ESP, ASP, TEL and FrictionRate are in the "Design" category, so the drawing-only filter
    ''' hides them.
    ''' </summary>
    <System.ComponentModel.Category(DESIGN)>
    Public Property ESP As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.StaticPressureTemplate.ValueText(airHandler.ESP)
        End Get
        Set(value As String)
            airHandler.ESP = LoopCADAddOnBase.MeasureInputTemplates.StaticPressureTemplate.Parse(value)
        End Set
    End Property


    <System.ComponentModel.Category(DESIGN)>
    Public ReadOnly Property ASP As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.StaticPressureTemplate.ValueText(airHandler.ASP)
        End Get
    End Property



    <System.ComponentModel.Category(DESIGN)>
    Public ReadOnly Property TEL As String
        Get
            ' An air handler without a TEL value shows n/a instead of formatting Nothing.
            If airHandler.TEL IsNot Nothing Then
                Return App.AW.MeasureInputTemplates.ExposedLengthInputTemplate.ValueText(airHandler.TEL)
            End If

            Return "n/a"
        End Get
    End Property

    <System.ComponentModel.Category(DESIGN)>
    Public ReadOnly Property FrictionRate As String
        Get
            ' Shown in a fixed unit, inches of water column per 100 ft, with two decimals.
            Return airHandler.FrictionRate.ToString(UnitFrictionRate.IWC_per_100ft, "0.00")
        End Get
    End Property


End Class
End Namespace
