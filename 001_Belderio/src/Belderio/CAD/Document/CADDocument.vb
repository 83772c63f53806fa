Imports System.Collections.Specialized
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Xml
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Document

    ''' <summary>What a TransactionComplete event reports: the name of the transaction committed.</summary>
    Public Class TransactionEventArgs
        Inherits EventArgs

        Private ReadOnly m_Name As String

        ''' <summary>Makes the event data for the named transaction.</summary>
        Public Sub New(ByVal name As String)
            m_Name = name
        End Sub

        ''' <summary>The name of the committed transaction.</summary>
        Public ReadOnly Property Name As String
            Get
                Return m_Name
            End Get
        End Property

    End Class

    ''' <summary>The project's title block: name, number and notes.</summary>
    <Serializable()>
    Public Class DocumentHeader

        Private m_Name As String = ""
        Private m_Number As String = ""
        Private m_Notes As String = ""

        ''' <summary>The project's name.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>The project's number.</summary>
        Public Property Number As String
            Get
                Return m_Number
            End Get
            Set(value As String)
                m_Number = value
            End Set
        End Property

        ''' <summary>Free notes about the project.</summary>
        Public Property Notes As String
            Get
                Return m_Notes
            End Get
            Set(value As String)
                m_Notes = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A project: its floorplans and their entities, zones, title block and settings. Changes are
    ''' made inside transactions (BeginTransaction ... CommitTransaction) that the undo manager can
    ''' undo and redo. Save writes an XML file: a header of name/value pairs that can be read alone
    ''' (<see cref="ReadFileHeader"/>), then the whole object graph serialized.
    ''' </summary>
    <Serializable()>
    Public Class CADDocument

#Region "Fields"
        Private m_ID As Guid = Guid.NewGuid()
        Private m_DocumentType As DocumentType = DocumentType.Floorplan
        Private m_Floorplans As DocumentFloorplanCollection
        Private m_CurrentFloorplan As FloorplanDrawing
        Private m_Zones As ZoneCollection
        Private m_Header As New DocumentHeader
        Private m_CreatedUsing As String = ""
        <NonSerialized()> Private m_Filename As String = ""
        <NonSerialized()> Private m_IsDirty As Boolean
        <NonSerialized()> Private m_IsReadOnly As Boolean
        <NonSerialized()> Private WithEvents m_UndoManager As UndoManager.DocumentUndoManager
        <NonSerialized()> Private m_TransactionName As String
#End Region

#Region "Events"
        ''' <summary>Raised when a transaction that changed something has been committed.</summary>
        <NonSerialized()> Public Event TransactionComplete As EventHandler(Of TransactionEventArgs)
        ''' <summary>Raised after a transaction has been undone.</summary>
        <NonSerialized()> Public Event AfterUndo As EventHandler(Of UndoManager.UndoManagerEventArgs)
        ''' <summary>Raised after a transaction has been redone.</summary>
        <NonSerialized()> Public Event AfterRedo As EventHandler(Of UndoManager.UndoManagerEventArgs)
        ''' <summary>Raised when the current floorplan changes.</summary>
        <NonSerialized()> Public Event CurrentDrawingChanged As EventHandler
#End Region

        ''' <summary>Makes an empty project with no floorplans.</summary>
        Public Sub New()
            m_Floorplans = New DocumentFloorplanCollection(Me)
            m_Zones = New ZoneCollection(Me)
            m_UndoManager = New UndoManager.DocumentUndoManager()
        End Sub

#Region "Properties"
        ''' <summary>The identity of the project.</summary>
        Public ReadOnly Property ID As Guid
            Get
                Return m_ID
            End Get
        End Property

        ''' <summary>The kind of project.</summary>
        Public Property DocumentType As DocumentType
            Get
                Return m_DocumentType
            End Get
            Set(value As DocumentType)
                m_DocumentType = value
            End Set
        End Property

        ''' <summary>The floorplans, from the lowest level up.</summary>
        Public ReadOnly Property Floorplans As DocumentFloorplanCollection
            Get
                Return m_Floorplans
            End Get
        End Property

        ''' <summary>The floorplan being worked on; the first one when none has been chosen.</summary>
        Public Property CurrentFloorplan As FloorplanDrawing
            Get
                If m_CurrentFloorplan Is Nothing OrElse Not m_Floorplans.Contains(m_CurrentFloorplan) Then
                    m_CurrentFloorplan = If(m_Floorplans.Count > 0, m_Floorplans(0), Nothing)
                End If
                Return m_CurrentFloorplan
            End Get
            Set(value As FloorplanDrawing)
                If value Is m_CurrentFloorplan Then Return
                m_CurrentFloorplan = value
                RaiseEvent CurrentDrawingChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The drawing being worked on (the current floorplan).</summary>
        Public ReadOnly Property CurrentDrawing As CADDrawing
            Get
                Return CurrentFloorplan
            End Get
        End Property

        ''' <summary>The zones of the project.</summary>
        Public ReadOnly Property Zones As ZoneCollection
            Get
                Return m_Zones
            End Get
        End Property

        ''' <summary>The project's title block.</summary>
        Public ReadOnly Property Header As DocumentHeader
            Get
                Return m_Header
            End Get
        End Property

        ''' <summary>The program and version that created the file.</summary>
        Public Property CreatedUsing As String
            Get
                Return m_CreatedUsing
            End Get
            Set(value As String)
                m_CreatedUsing = value
            End Set
        End Property

        ''' <summary>The file the project was opened from or last saved to; empty when never saved.</summary>
        Public Property Filename As String
            Get
                Return m_Filename
            End Get
            Set(value As String)
                m_Filename = value
            End Set
        End Property

        ''' <summary>True when the project has changes not yet saved.</summary>
        Public Property IsDirty As Boolean
            Get
                Return m_IsDirty
            End Get
            Set(value As Boolean)
                m_IsDirty = value
            End Set
        End Property

        ''' <summary>True when the project was opened for reading only.</summary>
        Public ReadOnly Property IsReadOnly As Boolean
            Get
                Return m_IsReadOnly
            End Get
        End Property

        ''' <summary>The undo and redo stacks of the project.</summary>
        Public ReadOnly Property UndoManager As UndoManager.DocumentUndoManager
            Get
                Return m_UndoManager
            End Get
        End Property

        ''' <summary>A folder of this project's own in the temp folder, for files it copies (made on first use).</summary>
        Public ReadOnly Property TempDrawingFolder As String
            Get
                Dim folder = Path.Combine(Path.GetTempPath(), "Drawing_" & m_ID.ToString("N"))
                If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
                Return folder
            End Get
        End Property
#End Region

#Region "Entities of every floorplan"
        ''' <summary>The rooms of every floorplan.</summary>
        Public ReadOnly Property AllRooms As RoomCollection
            Get
                Return m_Floorplans.Rooms
            End Get
        End Property

        ''' <summary>The circuits of every floorplan.</summary>
        Public ReadOnly Property CircuitsAll As CircuitsCollection
            Get
                Dim result As New CircuitsCollection
                For Each fp In m_Floorplans
                    result.AddRange(fp.Circuits)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The manifolds of every floorplan.</summary>
        Public ReadOnly Property ManifoldsAll As ManifoldCollection
            Get
                Dim result As New ManifoldCollection
                For Each fp In m_Floorplans
                    For Each m In fp.Manifolds
                        result.Add(m)
                    Next
                Next
                Return result
            End Get
        End Property

        ''' <summary>The pipes of every floorplan.</summary>
        Public ReadOnly Property AllPipes As List(Of Pipe)
            Get
                Return m_Floorplans.SelectMany(Function(fp) fp.AllPipes).ToList()
            End Get
        End Property

        ''' <summary>The entities of every floorplan of the given type (or derived from it).</summary>
        Public Function GetEntitiesByType(ByVal entityType As Type) As EntityCollection
            Dim result As New EntityCollection
            For Each fp In m_Floorplans
                For Each e In fp.Entities
                    If entityType.IsInstanceOfType(e) Then result.Add(e)
                Next
            Next
            Return result
        End Function
#End Region

#Region "Transactions"
        ''' <summary>Opens a named transaction: the changes until CommitTransaction are undone together.</summary>
        Public Sub BeginTransaction(ByVal name As String)
            If Not m_UndoManager.InTransaction Then m_TransactionName = name
            m_UndoManager.BeginTransaction(name)
        End Sub

        ''' <summary>Closes the open transaction; if it changed anything the project is dirty and TransactionComplete is raised.</summary>
        Public Sub CommitTransaction()
            Dim name = m_TransactionName
            If m_UndoManager.CommitTransaction() Then
                m_IsDirty = True
                If Not m_UndoManager.SuspendTransactionEvents Then RaiseEvent TransactionComplete(Me, New TransactionEventArgs(name))
            End If
        End Sub

        ''' <summary>Closes the open transaction without raising TransactionComplete.</summary>
        Public Sub CommitTransactionNoEvents()
            If m_UndoManager.CommitTransaction() Then m_IsDirty = True
        End Sub

        ''' <summary>Reverts the changes of the open transaction and closes it.</summary>
        Public Sub CancelTransaction()
            m_UndoManager.CancelTransaction()
        End Sub

        ''' <summary>Undoes the last transaction. Returns False when there is none.</summary>
        Public Function Undo() As Boolean
            If Not m_UndoManager.Undo() Then Return False
            m_IsDirty = True
            Return True
        End Function

        ''' <summary>Redoes the last undone transaction. Returns False when there is none.</summary>
        Public Function Redo() As Boolean
            If Not m_UndoManager.Redo() Then Return False
            m_IsDirty = True
            Return True
        End Function

        Private Sub m_UndoManager_AfterUndo(sender As Object, e As UndoManager.UndoManagerEventArgs) Handles m_UndoManager.AfterUndo
            RaiseEvent AfterUndo(Me, e)
        End Sub

        Private Sub m_UndoManager_AfterRedo(sender As Object, e As UndoManager.UndoManagerEventArgs) Handles m_UndoManager.AfterRedo
            RaiseEvent AfterRedo(Me, e)
        End Sub
#End Region

#Region "Save and open"
        Private Const RootElement As String = "Project"
        Private Const HeaderElement As String = "Header"
        Private Const BodyElement As String = "Body"

        ''' <summary>The name/value pairs written at the head of the file (names are not case sensitive).</summary>
        Public ReadOnly Property HeaderValues As NameValueCollection
            Get
                Dim result As New NameValueCollection(StringComparer.OrdinalIgnoreCase)
                result("Created Using") = m_CreatedUsing
                result("Project Name") = m_Header.Name
                result("Project Number") = m_Header.Number
                result("Document Type") = m_DocumentType.ToString()
                result("Floorplans") = m_Floorplans.Count.ToString()
                Return result
            End Get
        End Property

        ''' <summary>Writes the project to the file and makes it the project's file; the project is then not dirty.</summary>
        Public Sub Save(ByVal filename As String)
            If String.IsNullOrEmpty(m_CreatedUsing) Then
                Dim asm = Reflection.Assembly.GetEntryAssembly()
                If asm IsNot Nothing Then m_CreatedUsing = asm.GetName().Name & " " & asm.GetName().Version.ToString()
            End If
            Dim settings As New XmlWriterSettings With {.Indent = True}
            Dim tmp = filename & ".tmp"
            Using w = XmlWriter.Create(tmp, settings)
                w.WriteStartElement(RootElement)
                w.WriteAttributeString("Version", "1")
                w.WriteStartElement(HeaderElement)
                Dim values = HeaderValues
                For Each key As String In values.AllKeys
                    w.WriteStartElement("Value")
                    w.WriteAttributeString("Name", key)
                    w.WriteString(values(key))
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
                w.WriteStartElement(BodyElement)
                Dim serializer As New NetDataContractSerializer()
                serializer.WriteObject(w, Me)
                w.WriteEndElement()
                w.WriteEndElement()
            End Using
            If File.Exists(filename) Then File.Delete(filename)
            File.Move(tmp, filename)
            m_Filename = filename
            m_IsDirty = False
        End Sub

        ''' <summary>Writes the project to its own file.</summary>
        Public Sub Save()
            If String.IsNullOrEmpty(m_Filename) Then Throw New InvalidOperationException("The project has no file yet.")
            Save(m_Filename)
        End Sub

        ''' <summary>Reads a project file written by <see cref="Save"/>.</summary>
        Public Shared Function Open(ByVal filename As String, Optional ByVal readOnlyAccess As Boolean = False) As CADDocument
            Dim doc As CADDocument
            Using r = XmlReader.Create(filename)
                r.ReadToFollowing(BodyElement)
                r.ReadStartElement(BodyElement)
                r.MoveToContent()
                doc = DirectCast(New NetDataContractSerializer().ReadObject(r), CADDocument)
            End Using
            doc.m_Filename = filename
            doc.m_IsReadOnly = readOnlyAccess
            Return doc
        End Function

        ''' <summary>Replaces this project's content with that of a project file.</summary>
        Public Sub Load(ByVal filename As String, Optional ByVal readOnlyAccess As Boolean = False)
            Dim other = Open(filename, readOnlyAccess)
            m_ID = other.m_ID
            m_DocumentType = other.m_DocumentType
            m_Header = other.m_Header
            m_CreatedUsing = other.m_CreatedUsing
            m_Zones = other.m_Zones
            m_Floorplans = New DocumentFloorplanCollection(Me)
            For Each fp In other.m_Floorplans.ToList()
                m_Floorplans.Add(fp)
            Next
            m_Zones = New ZoneCollection(Me)
            For Each z In other.m_Zones.ToList()
                m_Zones.Add(z)
            Next
            m_CurrentFloorplan = Nothing
            m_Filename = filename
            m_IsReadOnly = readOnlyAccess
            m_IsDirty = False
            m_UndoManager.Clear()
        End Sub

        ''' <summary>Reads only the header of a project file: its name/value pairs (names not case sensitive).</summary>
        Public Shared Function ReadFileHeader(ByVal filename As String) As NameValueCollection
            Dim result As New NameValueCollection(StringComparer.OrdinalIgnoreCase)
            Using r = XmlReader.Create(filename)
                If Not r.ReadToFollowing(HeaderElement) Then Return result
                Using sub1 = r.ReadSubtree()
                    While sub1.ReadToFollowing("Value")
                        Dim name = sub1.GetAttribute("Name")
                        result(name) = sub1.ReadElementContentAsString()
                    End While
                End Using
            End Using
            Return result
        End Function

        <OnDeserialized()>
        Private Sub OnDeserialized(ByVal context As StreamingContext)
            m_UndoManager = New UndoManager.DocumentUndoManager()
            m_Filename = ""
        End Sub
#End Region

    End Class

End Namespace
