Imports System.IO
Imports System.Reflection
Imports Belderio.Library

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' The base of the document's objects (entities, drawings, defaults): an identity, a name, the
    ''' document it belongs to, and its state saved to and loaded from a <see cref="Storage"/>. The
    ''' state is the object's fields: plain values (text, numbers, flags, enums, GUIDs, dates),
    ''' nested objects that save their own state, and copies of any other values.
    ''' </summary>
    <Serializable()>
    Public MustInherit Class CADObjectBase
        Implements IObjectState, Belderio.Library.IUndoSupport

#Region "Fields"
        Protected m_ID As Guid = Guid.NewGuid()
        Protected m_Name As String = ""
#End Region

#Region "Properties"
        ''' <summary>The identity of this object; it stays the same through save and open.</summary>
        <ComponentModel.Browsable(False)>
        Public Property ID As Guid
            Get
                Return m_ID
            End Get
            Set(value As Guid)
                m_ID = value
            End Set
        End Property

        ''' <summary>The name shown to the user.</summary>
        Public Overridable Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>The document this object belongs to, or Nothing.</summary>
        Public MustOverride ReadOnly Property Document As CADDocument
#End Region

#Region "Undo"
        ''' <summary>
        ''' Records the object's present state in the document's open transaction so that undo can
        ''' bring it back. Call before changing the object.
        ''' </summary>
        Public Overridable Sub OpenForWrite() Implements Belderio.Library.IUndoSupport.OpenForWrite
            Dim doc = Document
            If doc IsNot Nothing Then doc.UndoManager.PushObjectToUndoStack(Me)
        End Sub
#End Region

#Region "State"
        ''' <summary>The object's state.</summary>
        Public Overridable Function SaveState() As Storage Implements IObjectState.SaveState
            Dim s As New Storage
            For Each f In StateFields(Me.GetType())
                Dim v = f.GetValue(Me)
                If v Is Nothing OrElse TypeOf v Is IObjectState OrElse IsPlain(v.GetType()) Then
                    s.WriteValue(KeyOf(f), v)
                Else
                    s.WriteValue(KeyOf(f), ToBytes(v))
                End If
            Next
            Return s
        End Function

        ''' <summary>Sets the object's state from one written by <see cref="SaveState"/>; values it lacks stay as they are.</summary>
        Public Overridable Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
            If storage Is Nothing Then Return
            For Each f In StateFields(Me.GetType())
                Dim key = KeyOf(f)
                If Not storage.ContainsKey(key) Then Continue For
                Dim v = storage.ReadValue(key)
                If TypeOf v Is Storage AndAlso GetType(IObjectState).IsAssignableFrom(f.FieldType) Then
                    Dim current = TryCast(f.GetValue(Me), IObjectState)
                    If current Is Nothing Then
                        f.SetValue(Me, storage.ReadObject(key))
                    Else
                        current.RestoreState(DirectCast(v, Storage))
                    End If
                ElseIf TypeOf v Is Byte() AndAlso f.FieldType IsNot GetType(Byte()) Then
                    f.SetValue(Me, FromBytes(DirectCast(v, Byte())))
                ElseIf v Is Nothing OrElse f.FieldType.IsInstanceOfType(v) Then
                    f.SetValue(Me, v)
                End If
            Next
        End Sub

        ''' <summary>The object's state (same as <see cref="SaveState"/>).</summary>
        Public Function Save() As Storage
            Return SaveState()
        End Function

        ''' <summary>Writes the object's state to a file.</summary>
        Public Sub Save(ByVal path As String)
            SaveState().Save(path)
        End Sub

        ''' <summary>Sets the object's state from a storage.</summary>
        Public Sub Load(ByVal state As Storage)
            RestoreState(state)
        End Sub

        ''' <summary>Sets the object's state from a file written by <see cref="Save(String)"/>.</summary>
        Public Sub Load(ByVal path As String)
            Dim s As New Storage
            s.Load(path)
            RestoreState(s)
        End Sub

        ''' <summary>Sets the object's state from a compressed stream of a storage.</summary>
        Public Sub Load(ByVal stream As Stream)
            Dim s As New Storage
            s.LoadCompressedStream(stream)
            RestoreState(s)
        End Sub

        Private Shared Function KeyOf(ByVal f As FieldInfo) As String
            Return If(f.Name.StartsWith("m_"), f.Name.Substring(2), f.Name)
        End Function

        ' Any other value (a location, a panel, a construction, a measure ...) is kept as a copy
        ' written the way the project file writes it (classes not marked serializable as their fields).
        Private Shared Function ToBytes(ByVal value As Object) As Byte()
            Using ms As New MemoryStream
                Formatter().Serialize(ms, value)
                Return ms.ToArray()
            End Using
        End Function

        Private Shared Function FromBytes(ByVal bytes As Byte()) As Object
            Using ms As New MemoryStream(bytes)
                Return Formatter().Deserialize(ms)
            End Using
        End Function

        Private Shared Function Formatter() As Runtime.Serialization.IFormatter
            Return New Runtime.Serialization.Formatters.Binary.BinaryFormatter(New FieldSurrogateSelector(), New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
        End Function

        Private Shared Function IsPlain(ByVal t As Type) As Boolean
            If t.IsEnum OrElse t Is GetType(Guid) OrElse t Is GetType(Color) OrElse t Is GetType(Byte()) Then Return True
            Return Type.GetTypeCode(t) <> TypeCode.Object
        End Function

        ' The instance fields of the type and its bases, except the identity, events and links to
        ' other document objects.
        Private Shared Function StateFields(ByVal t As Type) As List(Of FieldInfo)
            Dim result As New List(Of FieldInfo)
            While t IsNot Nothing AndAlso t IsNot GetType(Object)
                For Each f In t.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                    If f.Name = "m_ID" OrElse f.IsNotSerialized OrElse f.IsInitOnly Then Continue For
                    If GetType([Delegate]).IsAssignableFrom(f.FieldType) Then Continue For
                    If GetType(CADObjectBase).IsAssignableFrom(f.FieldType) AndAlso Not GetType(IObjectState).IsAssignableFrom(f.FieldType) Then Continue For
                    If GetType(CADDocument).IsAssignableFrom(f.FieldType) Then Continue For
                    result.Add(f)
                Next
                t = t.BaseType
            End While
            Return result
        End Function
#End Region

        ''' <summary>The name of the object.</summary>
        Public Overrides Function ToString() As String
            Return m_Name
        End Function

    End Class

End Namespace
