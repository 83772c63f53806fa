Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>
    ''' A drawing entity shaped by a polygon (what PolygonObjectEditor edits); one on no drawing yet
    ''' can be given a document to be drawn with its settings.
    ''' </summary>
    <Serializable()>
    Public Class PolygonObject
        Inherits CADEntity

#Region "Fields"
        Private m_Polygon As New Polygon()
#End Region

        ''' <summary>The outline, in world coordinates.</summary>
        Public Property Polygon As Polygon
            Get
                Return m_Polygon
            End Get
            Set(value As Polygon)
                m_Polygon = If(value, New Polygon())
            End Set
        End Property

        ''' <summary>
        ''' The document of the drawing that holds the object; one on no drawing can be given a
        ''' document.
        ''' </summary>
        Public Shadows Property Document As CADDocument
            Get
                Return MyBase.Document
            End Get
            Set(value As CADDocument)
                m_DetachedDocument = value
            End Set
        End Property

        ''' <summary>The outline's points (moved by Translate and Transform).</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            Return m_Polygon.Points
        End Function

    End Class

End Namespace
