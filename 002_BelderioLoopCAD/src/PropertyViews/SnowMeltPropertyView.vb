Imports System.ComponentModel
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities

Namespace PropertyViews

    ''' <summary>
    ''' Property-grid and table view of one snow melt area. Values are display text in the unit of
    ''' their template; the snow melt table puts each unit in its column heading, the property control
    ''' shows it after each value.
    ''' </summary>
    Public Class SnowMeltPropertyView
        Inherits PropertyViewEntityBase

        Public Const GENERALCATEGORY As String = "General"
        Public Const SNOWMELTCATEGORY As String = "Snow Melt Properties"

        Private m_SnowMelt As SnowMeltArea

        ''' <summary>A view with no area; OnInit gives it one.</summary>
        Public Sub New()
        End Sub

        Public Sub New(snowMelt As SnowMeltArea)
            OnInit(snowMelt)
        End Sub

        Public Overrides Sub OnInit(entity As CADEntity)
            MyBase.OnInit(entity)
            m_Entity = entity
            m_SnowMelt = DirectCast(entity, SnowMeltArea)
        End Sub

        ''' <summary>True where the values are shown with their units (the area's property control).</summary>
        <Browsable(False)>
        Public Property ShowsUnits As Boolean

        ' The measure in template's unit and format, followed by its symbol when ShowsUnits.
        Private Function Shown(ByVal template As Object, ByVal measure As Object) As String
            Return If(ShowsUnits, template.ValueUnitsText(measure), template.ValueText(measure))
        End Function

        Public Overrides Function UndoText() As String
            Return "Edit Snow Melt Area"
        End Function

        ''' <summary>The area's entity ID.</summary>
        <Browsable(False)>
        Public ReadOnly Property ID As Guid
            Get
                Return m_SnowMelt.ID
            End Get
        End Property

        <Category(GENERALCATEGORY)>
        Public Property Name As String
            Get
                Return m_SnowMelt.Name
            End Get
            Set(value As String)
                m_SnowMelt.Name = value
            End Set
        End Property

        <Category(GENERALCATEGORY)>
        Public ReadOnly Property Area As String
            Get
                Return Shown(App.AW.MeasureDisplayTemplates.AreaTemplate, m_SnowMelt.Area)
            End Get
        End Property

        ''' <summary>The circuits of the floor plan that run inside the area.</summary>
        <Category(SNOWMELTCATEGORY)>
        Public ReadOnly Property Circuits As String
            Get
                If m_SnowMelt.Floorplan Is Nothing OrElse m_SnowMelt.Polygon Is Nothing Then Return "0"
                Dim count As Integer = 0
                For Each c As Circuit In m_SnowMelt.Floorplan.Circuits
                    If c.Polyline IsNot Nothing AndAlso m_SnowMelt.Polygon.AnyPointsInside(c.Polyline.Points) Then count += 1
                Next
                Return count.ToString
            End Get
        End Property

        ''' <summary>The snow melting load per area; a value typed becomes the area's own unit load, which Update keeps.</summary>
        <Category(SNOWMELTCATEGORY)>
        <DisplayName("Unit Load")>
        Public Property UnitLoad As String
            Get
                Return Shown(App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate, m_SnowMelt.UnitLoad)
            End Get
            Set(value As String)
                ' A text that is no unit load is refused before anything changes; the change is one undo step.
                Dim load = LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.Parse(value)
                App.AW.BeginTransaction(UndoText())
                m_SnowMelt.OpenForWrite()
                m_SnowMelt.UserUnitLoad = load
                m_SnowMelt.IsUserUnitLoad = True
                App.AW.CommitTransaction()
            End Set
        End Property

        <Category(SNOWMELTCATEGORY)>
        <DisplayName("Snow Melt Load")>
        Public ReadOnly Property SnowMeltLoad As String
            Get
                Return Shown(App.AW.MeasureDisplayTemplates.HeatlossTemplate, m_SnowMelt.SnowMeltLoad)
            End Get
        End Property

        <Category(SNOWMELTCATEGORY)>
        <DisplayName("Back Loss")>
        Public ReadOnly Property Backloss As String
            Get
                Return Shown(App.AW.MeasureDisplayTemplates.HeatlossTemplate, m_SnowMelt.Backloss)
            End Get
        End Property

        ''' <summary>The load the tubing must supply: the snow melting load plus the back loss.</summary>
        <Category(SNOWMELTCATEGORY)>
        <DisplayName("Total Load")>
        Public ReadOnly Property TotalLoad As String
            Get
                Return Shown(App.AW.MeasureDisplayTemplates.HeatlossTemplate, m_SnowMelt.TotalLoad)
            End Get
        End Property

        <Category(SNOWMELTCATEGORY)>
        <DisplayName("Avg. Spacing")>
        Public ReadOnly Property AverageSpacing As String
            Get
                If m_SnowMelt.AverageSpacing Is Nothing Then Return "-"
                Return Shown(LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate, m_SnowMelt.AverageSpacing)
            End Get
        End Property

    End Class

End Namespace
