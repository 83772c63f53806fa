Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document.DrawingEntities

    ' What the fitting selection keeps on a network node, and the way from the node back to the
    ' source.
    Partial Public Class PathNetworkNode

        <NonSerialized()> Private m_Data As Object
        <NonSerialized()> Private m_AdditionalData As List(Of Object)

        ''' <summary>The fitting chosen for the node (a tee, an elbow ...), or Nothing (not saved).</summary>
        Public Property Data As Object
            Get
                Return m_Data
            End Get
            Set(value As Object)
                m_Data = value
            End Set
        End Property

        ''' <summary>Further items placed at the node with its fitting (components ...), not saved.</summary>
        Public ReadOnly Property AdditionalData As List(Of Object)
            Get
                If m_AdditionalData Is Nothing Then m_AdditionalData = New List(Of Object)
                Return m_AdditionalData
            End Get
        End Property

        ''' <summary>
        ''' The paths (of the kind the node joins) from the node back to the water source that feeds
        ''' the network, nearest first: the shortest way through joined ends to a source on the
        ''' node's drawing. Empty when no source is reached.
        ''' </summary>
        Public Function AllParentPaths() As List(Of PathEntityBase)
            If ParentDrawing Is Nothing Then Return New List(Of PathEntityBase)
            Dim sources = ParentDrawing.Entities.OfType(Of WaterSource)().Where(Function(s) s.Point IsNot Nothing).Select(Function(s) s.Point).ToList()
            Dim paths = ParentDrawing.Entities.OfType(Of PathEntityBase)().Where(Function(e) JoinsKind(e))
            Return PathNetworkWalk.RouteTo(paths, m_Point, Function(p) sources.Any(Function(s) s.DistancePointToPoint(p) <= Connector.Tolerance))
        End Function

    End Class

End Namespace
