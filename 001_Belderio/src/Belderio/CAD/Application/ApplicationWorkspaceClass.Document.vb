Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DesignValidation

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The document a workspace event is about.
    ''' </summary>
    Public Class DocumentEventArgs
        Inherits EventArgs

        Private ReadOnly m_Document As CADDocument

        Public Sub New(ByVal document As CADDocument)
            m_Document = document
        End Sub

        ''' <summary>The document.</summary>
        Public ReadOnly Property Document As CADDocument
            Get
                Return m_Document
            End Get
        End Property
    End Class

    Partial Public Interface IApplicationAddOn
        ''' <summary>A new document with the add-on's defaults.</summary>
        Function CreateDefaultDocument() As CADDocument
        ''' <summary>Brings the calculations of document up to date; full recalculates everything.</summary>
        Sub UpdateDesign(ByVal document As CADDocument, ByVal full As Boolean)
        ''' <summary>The design errors and warnings of document.</summary>
        Function ValidateDocument(ByVal document As CADDocument) As DesignErrorCollection
        ''' <summary>Makes the materials list of document again.</summary>
        Sub UpdateMaterialsList(ByVal document As CADDocument)
    End Interface

    Partial Public Class ApplicationWorkspaceClass

#Region "Fields"
        Private WithEvents m_CurrentDocument As CADDocument
        Private m_DesignErrors As New DesignErrorCollection
        Private m_UpdatingDesign As Boolean
#End Region

#Region "Events"
        ''' <summary>Raised when a new document has become the current one.</summary>
        Public Event NewDocumentCreated As EventHandler(Of DocumentEventArgs)
        ''' <summary>Raised when the current document is closed, before it is let go.</summary>
        Public Event DocumentClosed As EventHandler(Of DocumentEventArgs)
        ''' <summary>Raised when another document or another floorplan of it becomes current.</summary>
        Public Event CurrentDrawingChanged As EventHandler(Of DocumentEventArgs)
        ''' <summary>Raised when a transaction on the current document has changed it.</summary>
        Public Event DocumentTransactionComplete As EventHandler(Of TransactionEventArgs)
        ''' <summary>Raised after the design of the current document has been brought up to date.</summary>
        Public Event AfterDesignUpdate As EventHandler
        ''' <summary>Raised when DesignErrors holds other errors (a validation ran, another document became current).</summary>
        Public Event DesignErrorsChanged As EventHandler
#End Region

#Region "Current document"
        ''' <summary>
        ''' The document being worked on, or Nothing. Setting it makes the units follow the new
        ''' document and tells the views the drawing changed.
        ''' </summary>
        Public Property CurrentDocument As CADDocument
            Get
                Return m_CurrentDocument
            End Get
            Set(ByVal value As CADDocument)
                m_CurrentDocument = value
                m_DesignErrors = If(value Is Nothing, New DesignErrorCollection, value.DesignErrors)
                RaiseEvent CurrentDrawingChanged(Me, New DocumentEventArgs(value))
                RaiseEvent DesignErrorsChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>A new document from the main add-on, made the current one.</summary>
        Public Function NewDocument() As CADDocument
            Dim doc As CADDocument = m_MainAddOn.CreateDefaultDocument()
            CurrentDocument = doc
            RaiseEvent NewDocumentCreated(Me, New DocumentEventArgs(doc))
            Return doc
        End Function

        ''' <summary>
        ''' Opens fileName as the current document, in place of the one open, and lists it first in
        ''' the recent files. A file that cannot be read throws before the open document is closed.
        ''' </summary>
        Public Function OpenDocument(ByVal fileName As String) As CADDocument
            Dim doc As CADDocument = CADDocument.Open(fileName)
            CloseDocument()
            CurrentDocument = doc
            m_Settings.AddRecentFile(fileName)
            Return doc
        End Function

        ''' <summary>
        ''' Saves the current document to fileName, or to its own file when fileName is empty, and
        ''' lists it first in the recent files.
        ''' </summary>
        Public Sub SaveDocument(Optional ByVal fileName As String = Nothing)
            If String.IsNullOrEmpty(fileName) Then fileName = m_CurrentDocument.Filename
            KeepBackup(fileName)
            m_CurrentDocument.Save(fileName)
            m_Settings.AddRecentFile(fileName)
        End Sub

        ''' <summary>The folder the files replaced by a save are kept in (Backups in the settings folder).</summary>
        Public ReadOnly Property BackupFolder As String
            Get
                Return IO.Path.Combine(m_MainAddOn.SettingsPath, "Backups")
            End Get
        End Property

        ''' <summary>How many backups are kept; the oldest go first.</summary>
        Public Const MaxBackups As Integer = 20

        ''' <summary>
        ''' Copies fileName, when it exists, into the backup folder as "name yyyyMMdd-HHmmss.ext"
        ''' before it is written over, keeping the newest MaxBackups copies.
        ''' </summary>
        Private Sub KeepBackup(ByVal fileName As String)
            If Not IO.File.Exists(fileName) Then Exit Sub
            IO.Directory.CreateDirectory(BackupFolder)
            Dim name = IO.Path.GetFileNameWithoutExtension(fileName) & " " & Date.Now.ToString("yyyyMMdd-HHmmss") & IO.Path.GetExtension(fileName)
            IO.File.Copy(fileName, IO.Path.Combine(BackupFolder, name), True)
            Dim old = New IO.DirectoryInfo(BackupFolder).GetFiles().OrderByDescending(Function(f) f.LastWriteTimeUtc).Skip(MaxBackups)
            For Each f In old
                f.Delete()
            Next
        End Sub

        ''' <summary>
        ''' Opens a backup as a new, unsaved project (saving asks where): backupFile, or one the user
        ''' picks in the backup folder. False when none is picked.
        ''' </summary>
        Public Function RecoverBackup(Optional ByVal backupFile As String = Nothing) As Boolean
            If String.IsNullOrEmpty(backupFile) Then
                IO.Directory.CreateDirectory(BackupFolder)
                Using dialog As New OpenFileDialog With {.InitialDirectory = BackupFolder, .Title = "Recover Backup"}
                    If dialog.ShowDialog(m_MainForm) <> DialogResult.OK Then Return False
                    backupFile = dialog.FileName
                End Using
            End If
            Dim doc As CADDocument = CADDocument.Open(backupFile)
            doc.Filename = ""
            CurrentDocument = doc
            If m_MainForm IsNot Nothing Then m_MainForm.ShowDocument()
            Return True
        End Function

        ''' <summary>Closes the current document; the views are told before it is let go.</summary>
        Public Sub CloseDocument()
            If m_CurrentDocument Is Nothing Then Exit Sub
            RaiseEvent DocumentClosed(Me, New DocumentEventArgs(m_CurrentDocument))
            CurrentDocument = Nothing
        End Sub

        Private Sub m_CurrentDocument_CurrentDrawingChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_CurrentDocument.CurrentDrawingChanged
            RaiseEvent CurrentDrawingChanged(Me, New DocumentEventArgs(m_CurrentDocument))
        End Sub

        Private Sub m_CurrentDocument_TransactionComplete(ByVal sender As Object, ByVal e As TransactionEventArgs) Handles m_CurrentDocument.TransactionComplete
            ' A committed change brings the design up to date, but not while the project's automatic calculations are off.
            If Not m_CurrentDocument.DesignSettings.DisableAutoCalcs Then UpdateDocumentDesign()
            RaiseEvent DocumentTransactionComplete(Me, e)
        End Sub
#End Region

#Region "Units"
        Private m_OverrideUnits As UnitOptions

        ''' <summary>
        ''' Makes values show and be typed in units (while a new project is set up in other units
        ''' than the current document's); Nothing goes back to the document's units.
        ''' </summary>
        Public Sub SetOverrideUnits(ByVal units As UnitOptions)
            m_OverrideUnits = units
        End Sub

        ''' <summary>
        ''' The unit system in force: the override units when set, else the current document's design
        ''' units, else the user's default units, else UnitSystem.
        ''' </summary>
        Public Function EffectiveUnitSystem() As Belderio.Units.UnitSystem
            If m_OverrideUnits IsNot Nothing Then Return m_OverrideUnits.UnitSystem
            If m_CurrentDocument IsNot Nothing AndAlso m_CurrentDocument.DesignUnits IsNot Nothing Then Return m_CurrentDocument.DesignUnits.UnitSystem
            If Not String.IsNullOrEmpty(m_Settings.DefaultUnits) Then
                Dim units = CADDocument.DesignUnitsCollection.SafeGetUnits(m_Settings.DefaultUnits)
                If units IsNot Nothing Then Return units.UnitSystem
            End If
            Return m_UnitSystem
        End Function
#End Region

#Region "Transactions"
        ''' <summary>Starts an undoable change of the current document named name.</summary>
        Public Sub BeginTransaction(ByVal name As String)
            m_CurrentDocument.BeginTransaction(name)
        End Sub

        ''' <summary>Ends the change begun last; it becomes one step of undo.</summary>
        Public Sub CommitTransaction()
            m_CurrentDocument.CommitTransaction()
            If m_MainForm IsNot Nothing Then m_MainForm.UpdateUI()
        End Sub

        ''' <summary>Commits the change when something was changed, else cancels it.</summary>
        Public Sub CommitTransactionOnlyIfChanges()
            If m_CurrentDocument.UndoManager.CurrentTransactionEntites.Count > 0 Then
                CommitTransaction()
            Else
                CancelTransaction()
            End If
        End Sub

        ''' <summary>Undoes what the change begun last has done so far.</summary>
        Public Sub CancelTransaction()
            m_CurrentDocument.CancelTransaction()
        End Sub
#End Region

#Region "Design"
        ''' <summary>The design errors and warnings found by the last validation.</summary>
        Public ReadOnly Property DesignErrors As DesignErrorCollection
            Get
                Return m_DesignErrors
            End Get
        End Property

        ''' <summary>
        ''' Brings the calculations of the current document up to date (the main add-on does them)
        ''' and tells the views. A call made while an update runs is ignored.
        ''' </summary>
        Public Sub UpdateDocumentDesign()
            UpdateDesign(False)
        End Sub

        ''' <summary>Recalculates the whole design of the current document, as UpdateDocumentDesign.</summary>
        Public Sub UpdateDesignFull()
            UpdateDesign(True)
        End Sub

        ''' <summary>Starts bringing the design up to date (after automatic updates were turned back on).</summary>
        Public Sub BeginUpdateDesign()
            UpdateDesign(True)
        End Sub

        Private Sub UpdateDesign(ByVal full As Boolean)
            If m_CurrentDocument Is Nothing OrElse m_UpdatingDesign Then Exit Sub
            m_UpdatingDesign = True
            Try
                m_MainAddOn.UpdateDesign(m_CurrentDocument, full)
            Finally
                m_UpdatingDesign = False
            End Try
            RaiseEvent AfterDesignUpdate(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Validates the current document in full, keeps the errors found here and in the document
        ''' (its DesignErrors) and tells the views.
        ''' </summary>
        Public Sub DetailedValidateDocument()
            If m_CurrentDocument Is Nothing Then Exit Sub
            m_DesignErrors = DocumentValidator.Validate(m_MainAddOn, m_CurrentDocument)
            m_CurrentDocument.DesignErrors = m_DesignErrors
            RaiseEvent DesignErrorsChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Makes the materials list of the current document again.</summary>
        Public Sub UpdateMaterialsList()
            If m_CurrentDocument Is Nothing Then Exit Sub
            m_MainAddOn.UpdateMaterialsList(m_CurrentDocument)
        End Sub
#End Region

    End Class

End Namespace
