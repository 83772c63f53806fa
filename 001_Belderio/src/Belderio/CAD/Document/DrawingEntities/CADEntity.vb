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
        Protected m_Label As EntityLabel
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
                If m_ParentDrawing Is Nothing Then Return Nothing
                Return m_ParentDrawing.Document
            End Get
        End Property

        ''' <summary>The text label drawn for this entity; made on first use.</summary>
        Public Property Label As EntityLabel
            Get
                If m_Label Is Nothing Then m_Label = New EntityLabel(Me)
                Return m_Label
            End Get
            Set(value As EntityLabel)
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
        ''' <summary>Removes this entity from its drawing (undoable).</summary>
        Public Overridable Sub Delete()
            If m_ParentDrawing IsNot Nothing Then m_ParentDrawing.Entities.Remove(Me)
        End Sub

        ''' <summary>Moves the entity by the given offset.</summary>
        Public Overridable Sub Translate(ByVal dx As Double, ByVal dy As Double)
        End Sub

        ''' <summary>A copy of this entity with a new identity, on no drawing.</summary>
        Public Overridable Function Clone() As CADEntity
            Dim c = DirectCast(Me.MemberwiseClone(), CADEntity)
            c.m_ID = Guid.NewGuid()
            c.m_ParentDrawing = Nothing
            c.m_Label = Nothing
            Return c
        End Function
#End Region

    End Class

    ''' <summary>The text label of an entity: its text, where it is drawn and whether it shows.</summary>
    <Serializable()>
    Public Class EntityLabel

#Region "Fields"
        Private m_Entity As CADEntity
        Private m_Text As String = ""
        Private m_Location As PointG
        Private m_Visible As Boolean = True
        Private m_CustomLocation As Boolean
        Private m_Width As Double = 48
        Private m_Height As Double = 12
        Private m_ShowLeaderLines As Boolean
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
        Public Property Text As String
            Get
                If String.IsNullOrEmpty(m_Text) AndAlso m_Entity IsNot Nothing Then Return m_Entity.Name
                Return m_Text
            End Get
            Set(value As String)
                m_Text = value
            End Set
        End Property

        ''' <summary>Where the label is drawn, in world coordinates.</summary>
        Public Property Location As PointG
            Get
                Return m_Location
            End Get
            Set(value As PointG)
                m_Location = value
            End Set
        End Property

        ''' <summary>True when the user placed the label rather than the entity.</summary>
        Public Property CustomLocation As Boolean
            Get
                Return m_CustomLocation
            End Get
            Set(value As Boolean)
                m_CustomLocation = value
            End Set
        End Property

        ''' <summary>The width of the label's box, in world units.</summary>
        Public Property Width As Double
            Get
                Return m_Width
            End Get
            Set(value As Double)
                m_Width = value
            End Set
        End Property

        ''' <summary>The height of the label's box, in world units.</summary>
        Public Property Height As Double
            Get
                Return m_Height
            End Get
            Set(value As Double)
                m_Height = value
            End Set
        End Property

        ''' <summary>The label's box: Width by Height centred on its location (the origin when it has none).</summary>
        Public ReadOnly Property BoundingRectangle As RectangleF
            Get
                Dim x = If(m_Location Is Nothing, 0, m_Location.X), y = If(m_Location Is Nothing, 0, m_Location.Y)
                Return New RectangleF(CSng(x - m_Width / 2), CSng(y - m_Height / 2), CSng(m_Width), CSng(m_Height))
            End Get
        End Property

        ''' <summary>Whether a line is drawn from a moved label back to its entity.</summary>
        Public Property ShowLeaderLines As Boolean
            Get
                Return m_ShowLeaderLines
            End Get
            Set(value As Boolean)
                m_ShowLeaderLines = value
            End Set
        End Property

        ''' <summary>Whether the label is drawn.</summary>
        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                m_Visible = value
            End Set
        End Property
#End Region

    End Class

End Namespace
