Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class Pipe

        Private m_PathSystem As ConnectorSystemDomain = ConnectorSystemDomain.SupplyReturn

        ''' <summary>A pipe with no points yet (its path is set when it is drawn).</summary>
        Public Sub New()
            MyBase.New(New Polyline)
        End Sub

        ''' <summary>Puts the pipe in the given system: its domain and the system its path belongs to.</summary>
        Public Sub SetDomain(ByVal domain As ConnectorSystemDomain)
            Me.Domain = domain
            m_PathSystem = domain
        End Sub

        ''' <summary>The system the pipe's path was drawn in (set with SetDomain).</summary>
        Public ReadOnly Property PathSystem As ConnectorSystemDomain
            Get
                Return m_PathSystem
            End Get
        End Property

        ''' <summary>The ID of the layer the pipe is drawn on: HVAC for ducting, RADIANT for radiant tubing, HYDRONIC otherwise.</summary>
        Public ReadOnly Property LayerName As String
            Get
                Select Case Domain
                    Case ConnectorSystemDomain.Ducting
                        Return LayerIDs.HVAC
                    Case ConnectorSystemDomain.Radiant
                        Return LayerIDs.RADIANT
                    Case Else
                        Return LayerIDs.HYDRONIC
                End Select
            End Get
        End Property

        ''' <summary>Half the length and half the width of an inline fitting's symbol, in world units.</summary>
        Public Const FittingSymbolSize As Double = 4

        ''' <summary>Draws the path and, at each inline fitting's distance along it (a valve put there with Add Valve), a valve's bow tie across it.</summary>
        Public Overrides Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As EntityRenderingContext = EntityRenderingContext.Normal)
            MyBase.DoRender2D(renderList, context)
            If Path Is Nothing Then Return
            For Each f In InlineFittings
                Dim d = f.Position.ConvertTo(UnitLength.Inches)
                renderList.Add(New CADPolygon(ToPointsF({Path.PerpendicularPointAt(d - FittingSymbolSize, FittingSymbolSize), Path.PerpendicularPointAt(d - FittingSymbolSize, -FittingSymbolSize),
                                                         Path.PerpendicularPointAt(d + FittingSymbolSize, FittingSymbolSize), Path.PerpendicularPointAt(d + FittingSymbolSize, -FittingSymbolSize)})))
            Next
        End Sub

        ''' <summary>The pipe's whole head loss: along the pipe plus through its fittings.</summary>
        Public ReadOnly Property TotalHeadloss As Measure(Of UnitPressure)
            Get
                Return If(PipeHeadloss, UnitPressure.Zero) + If(FittingHeadloss, UnitPressure.Zero)
            End Get
        End Property

    End Class

End Namespace

Namespace Belderio.CAD.Document

    Partial Public Class PipeCollection

        ''' <summary>An empty list.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A list holding the given pipes.</summary>
        Public Sub New(ByVal pipes As IEnumerable(Of DrawingEntities.Pipe))
            If pipes Is Nothing Then Return
            For Each p In pipes
                Add(p)
            Next
        End Sub

        ''' <summary>The pipes with a point of their path at a height (Z, world units) from minZ to maxZ.</summary>
        Public Function PipesInZRange(ByVal minZ As Double, ByVal maxZ As Double) As PipeCollection
            Dim result As New PipeCollection
            For Each p In Me
                If p.Path IsNot Nothing AndAlso p.Path.Points.Any(Function(pt) pt.Z >= minZ AndAlso pt.Z <= maxZ) Then result.Add(p)
            Next
            Return result
        End Function

    End Class

    Partial Public Class PlumbingSettings

        ''' <summary>Whether the pipes of the level above are shown.</summary>
        Public Property ShowPipesAbove As Boolean

    End Class

    Partial Public Class FloorplanDrawing

        ''' <summary>The height of the top of this level's floor above the lowest floor, in world units.</summary>
        Public ReadOnly Property EvevationTopFloorWorld As Double
            Get
                Return ElevationWorld
            End Get
        End Property

    End Class

End Namespace

Namespace Belderio.CAD.Geometry

    Partial Public Class VectorCollection

        ''' <summary>Adds a vector from x1, y1 to x2, y2 and returns it.</summary>
        Public Function AddNew(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Vector
            Dim v As New Vector(x1, y1, x2, y2)
            Add(v)
            Return v
        End Function

    End Class

End Namespace
