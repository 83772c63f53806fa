Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>A dimension on the drawing: the line between two points measured, and its length.</summary>
    <Serializable()>
    Public Class DimensionEntity
        Inherits CADEntity

#Region "Fields"
        Private m_Vector As Vector
#End Region

        ''' <summary>Makes a dimension of the line between the vector's points (world coordinates).</summary>
        Public Sub New(ByVal vector As Vector)
            m_Vector = vector
        End Sub

        ''' <summary>The line measured, in world coordinates.</summary>
        Public Property Vector As Vector
            Get
                Return m_Vector
            End Get
            Set(value As Vector)
                m_Vector = value
            End Set
        End Property

        ''' <summary>The length measured: the line's length on its floorplan's scale (world inches off a floorplan).</summary>
        Public ReadOnly Property Length As Measure(Of UnitLength)
            Get
                If m_Vector Is Nothing Then Return UnitLength.Zero
                If Floorplan Is Nothing Then Return m_Vector.Length * UnitLength.Inches
                Return Floorplan.ConvertFromWorld(m_Vector.Length)
            End Get
        End Property

        ''' <summary>The line's points (moved by Translate and Transform).</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            If m_Vector Is Nothing Then Return New PointG() {}
            Return {m_Vector.Point1, m_Vector.Point2}
        End Function

    End Class

End Namespace
