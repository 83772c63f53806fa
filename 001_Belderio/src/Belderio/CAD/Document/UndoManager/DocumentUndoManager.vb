Imports System.Reflection
Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Document.UndoManager

    ''' <summary>What an undo or redo event reports: the name of the transaction undone or redone.</summary>
    Public Class UndoManagerEventArgs
        Inherits EventArgs

        Private m_TransactionName As String

        ''' <summary>Makes the event data for the named transaction.</summary>
        Public Sub New(ByVal transactionName As String)
            m_TransactionName = transactionName
        End Sub

        ''' <summary>The name of the transaction undone or redone.</summary>
        Public ReadOnly Property TransactionName As String
            Get
                Return m_TransactionName
            End Get
        End Property

    End Class

    ''' <summary>One change recorded in a transaction; reverting it gives the change that undoes the revert.</summary>
    Friend MustInherit Class UndoRecord
        ''' <summary>The object the change is about.</summary>
        Public MustOverride ReadOnly Property Target As Object
        ''' <summary>Puts things back as they were before the change; returns the record that redoes it.</summary>
        Public MustOverride Function Revert() As UndoRecord
    End Class

    ''' <summary>The state of an object's fields before a change.</summary>
    Friend Class StateRecord
        Inherits UndoRecord

        Private ReadOnly m_Target As Object
        Private ReadOnly m_Values As New Dictionary(Of FieldInfo, Object)

        Public Sub New(ByVal target As Object)
            m_Target = target
            For Each f In AllFields(target.GetType())
                m_Values(f) = CopyValue(f.GetValue(target))
            Next
        End Sub

        Public Overrides ReadOnly Property Target As Object
            Get
                Return m_Target
            End Get
        End Property

        Public Overrides Function Revert() As UndoRecord
            Dim current As New StateRecord(m_Target)
            For Each kv In m_Values
                kv.Key.SetValue(m_Target, CopyValue(kv.Value))
            Next
            Return current
        End Function

        ' Instance fields of the type and its bases, except events and the collections that hold
        ' other entities (those changes are recorded as adds and removes).
        Private Shared Function AllFields(ByVal t As Type) As List(Of FieldInfo)
            Dim result As New List(Of FieldInfo)
            While t IsNot Nothing AndAlso t IsNot GetType(Object)
                For Each f In t.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                    If GetType([Delegate]).IsAssignableFrom(f.FieldType) Then Continue For
                    If GetType(EntityCollection).IsAssignableFrom(f.FieldType) Then Continue For
                    If f.IsInitOnly Then Continue For
                    result.Add(f)
                Next
                t = t.BaseType
            End While
            Return result
        End Function

        ' Geometry, the supply list, constructions (a settings tab writes the defaults' in place) and
        ' other value-like objects are copied so that changing them in place later does not change
        ' the saved state; entities and other objects are kept by reference.
        Private Shared Function CopyValue(ByVal value As Object) As Object
            If value Is Nothing Then Return Nothing
            If TypeOf value Is CircuitLayoutSettings Then Return DirectCast(value, CircuitLayoutSettings).Clone()
            If TypeOf value Is HeatLoss.BuildingConstruction Then Return DirectCast(value, HeatLoss.BuildingConstruction).Clone()
            If TypeOf value Is WaterTempSupplyCollection Then Return DirectCast(value, WaterTempSupplyCollection).Clone()
            If TypeOf value Is CAD.Geometry.PointG Then Return DirectCast(value, CAD.Geometry.PointG).Clone()
            If TypeOf value Is CAD.Geometry.Polygon Then Return DirectCast(value, CAD.Geometry.Polygon).Clone()
            If TypeOf value Is CAD.Geometry.Polyline Then Return DirectCast(value, CAD.Geometry.Polyline).Clone()
            If TypeOf value Is CAD.Geometry.Vector Then
                Dim v = DirectCast(value, CAD.Geometry.Vector)
                Return New CAD.Geometry.Vector(v.Point1.Clone(), v.Point2.Clone())
            End If
            If TypeOf value Is DrawingEntities.RoomBoundary Then
                Dim b = DirectCast(value, DrawingEntities.RoomBoundary)
                Return New DrawingEntities.RoomBoundary(If(b.Polygon Is Nothing, Nothing, b.Polygon.Clone()), b.WallThickness)
            End If
            Return value
        End Function

    End Class

    ''' <summary>An entity added to a drawing's entity list.</summary>
    Friend Class AddedRecord
        Inherits UndoRecord

        Private ReadOnly m_List As EntityCollection
        Private ReadOnly m_Entity As CADEntity
        Private ReadOnly m_Index As Integer

        Public Sub New(ByVal list As EntityCollection, ByVal entity As CADEntity, ByVal index As Integer)
            m_List = list
            m_Entity = entity
            m_Index = index
        End Sub

        Public Overrides ReadOnly Property Target As Object
            Get
                Return m_Entity
            End Get
        End Property

        Public Overrides Function Revert() As UndoRecord
            Dim i = m_List.IndexOf(m_Entity)
            m_List.RestoreRemove(m_Entity)
            Return New RemovedRecord(m_List, m_Entity, If(i < 0, m_Index, i))
        End Function

    End Class

    ''' <summary>An entity removed from a drawing's entity list.</summary>
    Friend Class RemovedRecord
        Inherits UndoRecord

        Private ReadOnly m_List As EntityCollection
        Private ReadOnly m_Entity As CADEntity
        Private ReadOnly m_Index As Integer

        Public Sub New(ByVal list As EntityCollection, ByVal entity As CADEntity, ByVal index As Integer)
            m_List = list
            m_Entity = entity
            m_Index = index
        End Sub

        Public Overrides ReadOnly Property Target As Object
            Get
                Return m_Entity
            End Get
        End Property

        Public Overrides Function Revert() As UndoRecord
            m_List.RestoreInsert(m_Index, m_Entity)
            Return New AddedRecord(m_List, m_Entity, m_Index)
        End Function

    End Class

    ''' <summary>A named group of changes undone and redone together.</summary>
    Friend Class Transaction

        Public ReadOnly Name As String
        Public ReadOnly Records As New List(Of UndoRecord)

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        ''' <summary>Reverts the records last first; returns the transaction that redoes them.</summary>
        Public Function Revert() As Transaction
            Dim inverse As New Transaction(Name)
            For i = Records.Count - 1 To 0 Step -1
                inverse.Records.Add(Records(i).Revert())
            Next
            Return inverse
        End Function

    End Class

    ''' <summary>
    ''' The undo and redo stacks of a document. Between BeginTransaction and CommitTransaction every
    ''' object passed to PushObjectToUndoStack has its state saved once, and every add to or remove
    ''' from a drawing's entities is recorded; Undo puts all of it back.
    ''' </summary>
    Public Class DocumentUndoManager

#Region "Fields"
        Private m_Current As Transaction
        Private ReadOnly m_UndoStack As New Stack(Of Transaction)
        Private ReadOnly m_RedoStack As New Stack(Of Transaction)
        Private m_DisableUndoTracking As Boolean
        Private m_SuspendTransactionEvents As Boolean
#End Region

#Region "Events"
        ''' <summary>Raised after a transaction has been undone.</summary>
        Public Event AfterUndo As EventHandler(Of UndoManagerEventArgs)
        ''' <summary>Raised after a transaction has been redone.</summary>
        Public Event AfterRedo As EventHandler(Of UndoManagerEventArgs)
#End Region

#Region "Properties"
        ''' <summary>When True, nothing is recorded (used while loading or doing bulk work).</summary>
        Public Property DisableUndoTracking As Boolean
            Get
                Return m_DisableUndoTracking
            End Get
            Set(value As Boolean)
                m_DisableUndoTracking = value
            End Set
        End Property

        ''' <summary>When True, committing a transaction raises no TransactionComplete event.</summary>
        Public Property SuspendTransactionEvents As Boolean
            Get
                Return m_SuspendTransactionEvents
            End Get
            Set(value As Boolean)
                m_SuspendTransactionEvents = value
            End Set
        End Property

        ''' <summary>True while a transaction is open.</summary>
        Public ReadOnly Property InTransaction As Boolean
            Get
                Return m_Current IsNot Nothing
            End Get
        End Property

        ''' <summary>The objects changed, added or removed so far in the open transaction.</summary>
        Public ReadOnly Property CurrentTransactionEntites As List(Of Object)
            Get
                If m_Current Is Nothing Then Return New List(Of Object)
                Return m_Current.Records.Select(Function(r) r.Target).Distinct().ToList()
            End Get
        End Property

        ''' <summary>True when there is a transaction to undo.</summary>
        Public ReadOnly Property CanUndo As Boolean
            Get
                Return m_UndoStack.Count > 0
            End Get
        End Property

        ''' <summary>True when there is an undone transaction to redo.</summary>
        Public ReadOnly Property CanRedo As Boolean
            Get
                Return m_RedoStack.Count > 0
            End Get
        End Property

        ''' <summary>The name of the transaction Undo would revert, or an empty string.</summary>
        Public ReadOnly Property UndoName As String
            Get
                Return If(m_UndoStack.Count > 0, m_UndoStack.Peek().Name, "")
            End Get
        End Property

        ''' <summary>The name of the transaction Redo would repeat, or an empty string.</summary>
        Public ReadOnly Property RedoName As String
            Get
                Return If(m_RedoStack.Count > 0, m_RedoStack.Peek().Name, "")
            End Get
        End Property
#End Region

#Region "Transactions"
        ''' <summary>Opens a transaction; one already open stays open and takes in the new changes.</summary>
        Public Sub BeginTransaction(ByVal name As String)
            If m_Current Is Nothing Then m_Current = New Transaction(name)
        End Sub

        ''' <summary>Closes the open transaction and puts it on the undo stack if it changed anything. Returns True if it did.</summary>
        Public Function CommitTransaction() As Boolean
            If m_Current Is Nothing Then Return False
            Dim t = m_Current
            m_Current = Nothing
            If t.Records.Count = 0 Then Return False
            m_UndoStack.Push(t)
            m_RedoStack.Clear()
            Return True
        End Function

        ''' <summary>Closes the open transaction keeping its changes, with nothing put on the undo stack. Returns True if it changed anything.</summary>
        Public Function StopTransaction() As Boolean
            If m_Current Is Nothing Then Return False
            Dim changed = m_Current.Records.Count > 0
            m_Current = Nothing
            Return changed
        End Function

        ''' <summary>Reverts the changes of the open transaction and closes it.</summary>
        Public Sub CancelTransaction()
            If m_Current Is Nothing Then Return
            Dim t = m_Current
            m_Current = Nothing
            t.Revert()
        End Sub

        ''' <summary>Saves the object's state in the open transaction, once per transaction.</summary>
        Public Sub PushObjectToUndoStack(ByVal obj As Object)
            If obj Is Nothing OrElse m_Current Is Nothing OrElse m_DisableUndoTracking Then Return
            For Each r In m_Current.Records
                If TypeOf r Is StateRecord AndAlso r.Target Is obj Then Return
            Next
            m_Current.Records.Add(New StateRecord(obj))
        End Sub

        Friend Sub RecordAdded(ByVal list As EntityCollection, ByVal entity As CADEntity)
            If m_Current Is Nothing OrElse m_DisableUndoTracking Then Return
            m_Current.Records.Add(New AddedRecord(list, entity, list.IndexOf(entity)))
        End Sub

        Friend Sub RecordRemoved(ByVal list As EntityCollection, ByVal entity As CADEntity, ByVal index As Integer)
            If m_Current Is Nothing OrElse m_DisableUndoTracking Then Return
            m_Current.Records.Add(New RemovedRecord(list, entity, index))
        End Sub

        ''' <summary>Reverts the last committed transaction. Returns False when there is none.</summary>
        Public Function Undo() As Boolean
            If m_UndoStack.Count = 0 Then Return False
            Dim t = m_UndoStack.Pop()
            m_RedoStack.Push(t.Revert())
            RaiseEvent AfterUndo(Me, New UndoManagerEventArgs(t.Name))
            Return True
        End Function

        ''' <summary>Repeats the last undone transaction. Returns False when there is none.</summary>
        Public Function Redo() As Boolean
            If m_RedoStack.Count = 0 Then Return False
            Dim t = m_RedoStack.Pop()
            m_UndoStack.Push(t.Revert())
            RaiseEvent AfterRedo(Me, New UndoManagerEventArgs(t.Name))
            Return True
        End Function

        ''' <summary>Forgets every transaction (after opening a file, for one).</summary>
        Public Sub Clear()
            m_Current = Nothing
            m_UndoStack.Clear()
            m_RedoStack.Clear()
        End Sub
#End Region

    End Class

End Namespace
