Imports System.Collections.ObjectModel
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' The entities of a drawing. Adding an entity puts it on the drawing; adding and removing are
    ''' recorded in the document's open transaction so that undo reverses them.
    ''' </summary>
    <Serializable()>
    Public Class EntityCollection
        Inherits Collection(Of CADEntity)

        Private m_ParentDrawing As CADDrawing

        ''' <summary>Makes a list of entities that belongs to no drawing.</summary>
        Public Sub New()
        End Sub

        ''' <summary>Makes the entity list of the given drawing.</summary>
        Public Sub New(ByVal drawing As CADDrawing)
            m_ParentDrawing = drawing
        End Sub

        ''' <summary>The drawing that owns these entities, or Nothing for a plain list.</summary>
        Public ReadOnly Property ParentDrawing As CADDrawing
            Get
                Return m_ParentDrawing
            End Get
        End Property

        ''' <summary>The document of the owning drawing, or Nothing.</summary>
        Public ReadOnly Property Document As CADDocument
            Get
                If m_ParentDrawing Is Nothing Then Return Nothing
                Return m_ParentDrawing.Document
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As CADEntity)
            If item Is Nothing Then Throw New ArgumentNullException(NameOf(item))
            MyBase.InsertItem(index, item)
            If m_ParentDrawing IsNot Nothing Then
                item.ParentDrawing = m_ParentDrawing
                ' A room drawn on a level starts in its default zone with its default floor panel
                ' (the room views read both).
                Dim room = TryCast(item, Room), level = TryCast(m_ParentDrawing, FloorplanDrawing)
                If room IsNot Nothing AndAlso level IsNot Nothing Then
                    If room.Zone Is Nothing Then room.ZoneNumber = level.DefaultZoneNumber
                    If room.FloorRadiantPanel.PanelStructure Is Nothing Then room.FloorRadiantPanel.ResetToDefaults()
                End If
                ' A circuit added or taken out changes the level's split of circuits into pieces.
                If level IsNot Nothing AndAlso TypeOf item Is Circuit Then level.Settings.InvalidateCircuitSegments()
                Dim doc = Document
                If doc IsNot Nothing Then doc.UndoManager.RecordAdded(Me, item)
            End If
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim item = Me.Items(index)
            If m_ParentDrawing IsNot Nothing Then
                Dim doc = Document
                If doc IsNot Nothing Then doc.UndoManager.RecordRemoved(Me, item, index)
                Dim level = TryCast(m_ParentDrawing, FloorplanDrawing)
                If level IsNot Nothing AndAlso TypeOf item Is Circuit Then level.Settings.InvalidateCircuitSegments()
            End If
            MyBase.RemoveItem(index)
            If m_ParentDrawing IsNot Nothing AndAlso item.ParentDrawing Is m_ParentDrawing Then item.ParentDrawing = Nothing
        End Sub

        Protected Overrides Sub ClearItems()
            For i = Count - 1 To 0 Step -1
                RemoveItem(i)
            Next
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As CADEntity)
            RemoveItem(index)
            InsertItem(index, item)
        End Sub

        ''' <summary>Puts an item back where it was, without recording it (used by undo).</summary>
        Friend Sub RestoreInsert(ByVal index As Integer, ByVal item As CADEntity)
            Me.Items.Insert(Math.Min(index, Me.Items.Count), item)
            If m_ParentDrawing IsNot Nothing Then item.ParentDrawing = m_ParentDrawing
        End Sub

        ''' <summary>Takes an item out without recording it (used by undo); like Remove, it leaves the item on no drawing.</summary>
        Friend Sub RestoreRemove(ByVal item As CADEntity)
            Me.Items.Remove(item)
            If m_ParentDrawing IsNot Nothing AndAlso item.ParentDrawing Is m_ParentDrawing Then item.ParentDrawing = Nothing
        End Sub

        ''' <summary>Adds the entity unless it is already in the list.</summary>
        Public Sub SafeAdd(ByVal entity As CADEntity)
            If Not Contains(entity) Then Add(entity)
        End Sub

        ''' <summary>Adds each entity.</summary>
        Public Sub AddRange(ByVal entities As IEnumerable)
            For Each e As CADEntity In entities
                Add(e)
            Next
        End Sub

        ''' <summary>Adds each entity not yet in the list.</summary>
        Public Sub SafeAddRange(ByVal entities As IEnumerable)
            For Each e As CADEntity In entities
                SafeAdd(e)
            Next
        End Sub

        ''' <summary>The entities of the given type (or a type derived from it), as a plain list.</summary>
        Public Function EntitiesByType(ByVal entityType As Type) As EntityCollection
            Dim result As New EntityCollection
            For Each e In Me
                If entityType.IsInstanceOfType(e) Then result.Add(e)
            Next
            Return result
        End Function

        ''' <summary>The entities of type T (or derived from it).</summary>
        Public Function EntitiesByType(Of T As CADEntity)() As List(Of T)
            Return Me.OfType(Of T)().ToList()
        End Function

        ''' <summary>The entities that implement the given interface, as a plain list.</summary>
        Public Function EntitiesByInterface(ByVal interfaceType As Type) As EntityCollection
            Return EntitiesByType(interfaceType)
        End Function

        ''' <summary>The entities of the given type (or derived from it), as a plain list.</summary>
        Public Function FilterByType(ByVal entityType As Type) As EntityCollection
            Return EntitiesByType(entityType)
        End Function

        ''' <summary>The entities that implement the given interface, as a plain list.</summary>
        Public Function FilterByInterface(ByVal interfaceType As Type) As EntityCollection
            Return EntitiesByType(interfaceType)
        End Function

        ''' <summary>Removes the entities that implement the given interface.</summary>
        Public Sub RemoveByInterface(ByVal interfaceType As Type)
            For i = Count - 1 To 0 Step -1
                If interfaceType.IsInstanceOfType(Me(i)) Then RemoveAt(i)
            Next
        End Sub

        ''' <summary>True when any entity is of the given type.</summary>
        Public Function ContainsAny(ByVal entityType As Type) As Boolean
            For Each e In Me
                If entityType.IsInstanceOfType(e) Then Return True
            Next
            Return False
        End Function

        ''' <summary>True when any entity is of a type derived from the given one.</summary>
        Public Function ContainsAnySubClassOf(ByVal entityType As Type) As Boolean
            For Each e In Me
                If e.GetType().IsSubclassOf(entityType) Then Return True
            Next
            Return False
        End Function

        ''' <summary>Records every entity's state in the open transaction before a change to all of them.</summary>
        Public Sub OpenAllForWrite()
            For Each e In Me
                e.OpenForWrite()
            Next
        End Sub

        ''' <summary>The entity with the given ID, or Nothing.</summary>
        Public Function FindByID(ByVal id As Guid) As CADEntity
            For Each e In Me
                If e.ID = id Then Return e
            Next
            Return Nothing
        End Function

        ''' <summary>A plain list holding the same entities.</summary>
        Public Function Clone() As EntityCollection
            Dim result As New EntityCollection
            For Each e In Me
                result.Add(e)
            Next
            Return result
        End Function

    End Class

End Namespace
