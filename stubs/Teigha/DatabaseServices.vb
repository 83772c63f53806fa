' Stand-in for the Teigha DWG reading library: the database, object ids and entity classes
' the program calls. ReadDwgFile checks the file's DWG version code but does not decode its
' objects, so every drawing reads as empty: a layout dictionary with the model space layout
' and no entities in it.
Imports System.IO

Namespace Teigha.DatabaseServices

    ''' <summary>How an object is opened.</summary>
    Public Enum OpenMode
        ForRead = 0
        ForWrite = 1
        ForNotify = 2
    End Enum

    ''' <summary>Refers to an object of a database.</summary>
    Public Structure ObjectId
        Private m_database As Database
        Private m_handle As Integer

        Friend Sub New(ByVal database As Database, ByVal handle As Integer)
            m_database = database
            m_handle = handle
        End Sub

        ''' <summary>Opens the object the id refers to.</summary>
        Public Function GetObject(ByVal mode As OpenMode) As DBObject
            If m_database Is Nothing Then Throw New InvalidOperationException("The object id is null.")
            Return m_database.GetObject(m_handle)
        End Function
    End Structure

    ''' <summary>A database object.</summary>
    Public Class DBObject
        Implements IDisposable

        ''' <summary>Closes the object.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>A dictionary of named object ids.</summary>
    Public Class DBDictionary
        Inherits DBObject

        Private m_items As New Dictionary(Of String, ObjectId)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>Whether an entry has the name.</summary>
        Public Function Contains(ByVal name As String) As Boolean
            Return m_items.ContainsKey(name)
        End Function

        ''' <summary>The id stored under the name.</summary>
        Default Public Property Item(ByVal name As String) As ObjectId
            Get
                Return m_items(name)
            End Get
            Set(ByVal value As ObjectId)
                m_items(name) = value
            End Set
        End Property
    End Class

    ''' <summary>A layout: a named sheet whose entities live in its block table record.</summary>
    Public Class Layout
        Inherits DBObject

        Private m_blockTableRecordId As ObjectId

        Friend Sub New(ByVal blockTableRecordId As ObjectId)
            m_blockTableRecordId = blockTableRecordId
        End Sub

        ''' <summary>The block table record holding the layout's entities.</summary>
        Public ReadOnly Property BlockTableRecordId() As ObjectId
            Get
                Return m_blockTableRecordId
            End Get
        End Property
    End Class

    ''' <summary>A block definition: the ids of its entities.</summary>
    Public Class BlockTableRecord
        Inherits DBObject
        Implements IEnumerable(Of ObjectId)

        Private m_ids As New List(Of ObjectId)

        Friend Sub Add(ByVal id As ObjectId)
            m_ids.Add(id)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of ObjectId) Implements IEnumerable(Of ObjectId).GetEnumerator
            Return m_ids.GetEnumerator
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_ids.GetEnumerator
        End Function
    End Class

    ''' <summary>A drawing entity on a layer.</summary>
    Public Class Entity
        Inherits DBObject

        ''' <summary>The layer name.</summary>
        Public Property Layer() As String = "0"
    End Class

    ''' <summary>A straight line.</summary>
    Public Class Line
        Inherits Entity

        ''' <summary>The start point.</summary>
        Public Property StartPoint() As Geometry.Point3d
        ''' <summary>The end point.</summary>
        Public Property EndPoint() As Geometry.Point3d
    End Class

    ''' <summary>A circular arc, given by its end points.</summary>
    Public Class Arc
        Inherits Entity

        ''' <summary>The start point.</summary>
        Public Property StartPoint() As Geometry.Point3d
        ''' <summary>The end point.</summary>
        Public Property EndPoint() As Geometry.Point3d
    End Class

    ''' <summary>A lightweight polyline.</summary>
    Public Class Polyline
        Inherits Entity

        Private m_vertices As New List(Of Geometry.Point2d)

        ''' <summary>The number of vertices.</summary>
        Public ReadOnly Property NumberOfVertices() As Integer
            Get
                Return m_vertices.Count
            End Get
        End Property

        ''' <summary>The vertex at the index.</summary>
        Public Function GetPoint2dAt(ByVal index As Integer) As Geometry.Point2d
            Return m_vertices(index)
        End Function
    End Class

    ''' <summary>
    ''' A drawing database. It starts with a layout dictionary holding the Model layout and its
    ''' empty model space.
    ''' </summary>
    Public Class Database
        Implements IDisposable

        Private m_objects As New List(Of DBObject)
        Private m_layoutDictionaryId As ObjectId

        ''' <summary>A database; the flags are kept for the caller's sake, as the stand-in always starts empty.</summary>
        Public Sub New(ByVal buildDefaultDrawing As Boolean, ByVal noDocument As Boolean)
            Dim modelSpace As ObjectId = AddObject(New BlockTableRecord)
            Dim layouts As New DBDictionary
            layouts("Model") = AddObject(New Layout(modelSpace))
            m_layoutDictionaryId = AddObject(layouts)
        End Sub

        Friend Function AddObject(ByVal obj As DBObject) As ObjectId
            m_objects.Add(obj)
            Return New ObjectId(Me, m_objects.Count - 1)
        End Function

        Friend Function GetObject(ByVal handle As Integer) As DBObject
            Return m_objects(handle)
        End Function

        ''' <summary>The id of the dictionary of layouts.</summary>
        Public ReadOnly Property LayoutDictionaryId() As ObjectId
            Get
                Return m_layoutDictionaryId
            End Get
        End Property

        ''' <summary>
        ''' Reads a DWG file. The file must start with a DWG version code (AC10.., AC2...); its
        ''' objects are not decoded, so the database stays empty.
        ''' </summary>
        Public Sub ReadDwgFile(ByVal fileName As String, ByVal share As FileShare, ByVal allowCPConversion As Boolean, ByVal password As String)
            Dim head(5) As Byte
            Using fs As New FileStream(fileName, FileMode.Open, FileAccess.Read, share Or FileShare.Read)
                If fs.Read(head, 0, 6) < 6 Then Throw New InvalidDataException(fileName & " is not a DWG file.")
            End Using
            Dim version As String = System.Text.Encoding.ASCII.GetString(head)
            If Not version.StartsWith("AC10") And Not version.StartsWith("AC2") Then Throw New InvalidDataException(fileName & " is not a DWG file.")
        End Sub

        ''' <summary>Releases the database.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            m_objects.Clear()
        End Sub
    End Class

End Namespace

Namespace Teigha.Geometry

    ''' <summary>A point in the plane.</summary>
    Public Structure Point2d
        Private m_x, m_y As Double

        ''' <summary>The point x, y.</summary>
        Public Sub New(ByVal x As Double, ByVal y As Double)
            m_x = x
            m_y = y
        End Sub

        Public ReadOnly Property X() As Double
            Get
                Return m_x
            End Get
        End Property

        Public ReadOnly Property Y() As Double
            Get
                Return m_y
            End Get
        End Property
    End Structure

    ''' <summary>A point in space.</summary>
    Public Structure Point3d
        Private m_x, m_y, m_z As Double

        ''' <summary>The point x, y, z.</summary>
        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
            m_x = x
            m_y = y
            m_z = z
        End Sub

        Public ReadOnly Property X() As Double
            Get
                Return m_x
            End Get
        End Property

        Public ReadOnly Property Y() As Double
            Get
                Return m_y
            End Get
        End Property

        Public ReadOnly Property Z() As Double
            Get
                Return m_z
            End Get
        End Property
    End Structure

End Namespace
