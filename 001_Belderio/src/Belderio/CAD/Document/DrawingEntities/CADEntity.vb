Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>
    ''' The base of every object drawn on a floorplan: its identity, name, the drawing that holds it
    ''' and its label. Changes go through <see cref="OpenForWrite"/> so that the document's undo
    ''' manager can restore them.
    ''' </summary>
    <Serializable()>
    Public MustInherit Class CADEntity
        Inherits CADObjectBase

#Region "Fields"
        Protected m_ParentDrawing As CADDrawing
        Protected m_Label As LeaderEntity
#End Region

#Region "Properties"
        ''' <summary>The drawing that holds this entity, or Nothing when it is on none.</summary>
        Public Property ParentDrawing As CADDrawing
            Get
                Return m_ParentDrawing
            End Get
            Set(value As CADDrawing)
                m_ParentDrawing = value
            End Set
        End Property

        ''' <summary>The floorplan that holds this entity, or Nothing.</summary>
        Public ReadOnly Property Floorplan As FloorplanDrawing
            Get
                Return TryCast(m_ParentDrawing, FloorplanDrawing)
            End Get
        End Property

        ''' <summary>The document of the drawing that holds this entity, or Nothing.</summary>
        Public Overrides ReadOnly Property Document As CADDocument
            Get
                If m_ParentDrawing Is Nothing Then Return m_DetachedDocument
                Return m_ParentDrawing.Document
            End Get
        End Property

        ''' <summary>The text label drawn for this entity; made on first use.</summary>
        Public Property Label As LeaderEntity
            Get
                If m_Label Is Nothing Then m_Label = New EntityLabel(Me)
                Return m_Label
            End Get
            Set(value As LeaderEntity)
                m_Label = value
            End Set
        End Property

        ''' <summary>The text shown when the pointer rests on this entity.</summary>
        Public Overridable ReadOnly Property ToolTipText As String
            Get
                Return m_Name
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>The points where pipes or ducts connect to this entity (none unless the entity has some).</summary>
        Public Overridable ReadOnly Property Connectors As ConnectorCollection
            Get
                Return New ConnectorCollection
            End Get
        End Property

        ''' <summary>Removes this entity from its drawing (undoable).</summary>
        Public Overridable Sub Delete()
            If m_ParentDrawing IsNot Nothing Then m_ParentDrawing.Entities.Remove(Me)
        End Sub

        ''' <summary>The points that place the entity, changed in place by Translate and Transform. None by default.</summary>
        Protected Overridable Function GeometryPoints() As IEnumerable(Of PointG)
            Return New PointG() {}
        End Function

        ''' <summary>Moves the entity (and its label) by the given offset, in world units.</summary>
        Public Sub Translate(ByVal dx As Double, ByVal dy As Double, Optional ByVal dz As Double = 0)
            For Each p In AllPoints()
                p.X += dx
                p.Y += dy
                p.Z += dz
            Next
        End Sub

        ''' <summary>Moves, turns or mirrors the entity (and its label) by the affine matrix.</summary>
        Public Sub Translate(ByVal matrix As Drawing2D.Matrix)
            Transform(matrix)
        End Sub

        ''' <summary>
        ''' Applies the affine matrix to the entity's points and its label: x' = m11 x + m21 y + dx,
        ''' y' = m12 x + m22 y + dy.
        ''' </summary>
        Public Sub Transform(ByVal matrix As Drawing2D.Matrix)
            Dim e = matrix.Elements
            For Each p In AllPoints()
                Dim x = p.X, y = p.Y
                p.X = e(0) * x + e(2) * y + e(4)
                p.Y = e(1) * x + e(3) * y + e(5)
            Next
        End Sub

        Private Function AllPoints() As List(Of PointG)
            Dim result = GeometryPoints().Where(Function(p) p IsNot Nothing).Distinct().ToList()
            If m_Label IsNot Nothing AndAlso m_Label.Location IsNot Nothing AndAlso Not result.Contains(m_Label.Location) Then result.Add(m_Label.Location)
            Return result
        End Function

        ''' <summary>A copy of this entity with a new identity, on no drawing.</summary>
        Public Overridable Function Clone() As CADEntity
            Dim c = DirectCast(Me.MemberwiseClone(), CADEntity)
            c.m_ID = Guid.NewGuid()
            c.m_ParentDrawing = Nothing
            c.m_Label = Nothing
            Return c
        End Function
#End Region


#Region "Rendering"
        ''' <summary>Adds the entity's own 2D drawing to the render list, in world coordinates; the base draws nothing.</summary>
        Public Overridable Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As EntityRenderingContext = EntityRenderingContext.Normal)
        End Sub

        ''' <summary>The points as the render list's 2D points.</summary>
        Protected Shared Function ToPointsF(ByVal points As IEnumerable(Of PointG)) As PointF()
            Return points.Where(Function(p) p IsNot Nothing).Select(Function(p) New PointF(CSng(p.X), CSng(p.Y))).ToArray()
        End Function
#End Region
    End Class

    ''' <summary>
    ''' The text label of an entity: a note (with an optional leader line back to the entity) whose
    ''' text is the entity's name unless set.
    ''' </summary>
    <Serializable()>
    Public Class EntityLabel
        Inherits LeaderEntity

#Region "Fields"
        Private m_Entity As CADEntity
        Private m_Text As String = ""
#End Region

        ''' <summary>Makes the label of the given entity.</summary>
        Public Sub New(ByVal entity As CADEntity)
            m_Entity = entity
        End Sub

#Region "Properties"
        ''' <summary>The entity this label belongs to.</summary>
        Public ReadOnly Property Entity As CADEntity
            Get
                Return m_Entity
            End Get
        End Property

        ''' <summary>The label's text; the entity's name when none is set.</summary>
        Public Overrides Property Text As String
            Get
                If String.IsNullOrEmpty(m_Text) AndAlso m_Entity IsNot Nothing Then Return m_Entity.Name
                Return m_Text
            End Get
            Set(value As String)
                m_Text = value
            End Set
        End Property

#End Region

    End Class

End Namespace
