Imports System.Collections.Specialized
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Xml
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>What a TransactionComplete event reports: the name of the transaction committed.</summary>
    Public Class TransactionEventArgs
        Inherits EventArgs

        Private ReadOnly m_Name As String
        Private ReadOnly m_ViewID As Object

        ''' <summary>Makes the event data for the named transaction.</summary>
        Public Sub New(ByVal name As String, Optional ByVal viewID As Object = Nothing)
            m_Name = name
            m_ViewID = viewID
        End Sub

        ''' <summary>The ID of the view the transaction was started from, or Nothing.</summary>
        Public ReadOnly Property ViewID As Object
            Get
                Return m_ViewID
            End Get
        End Property

        ''' <summary>The name of the committed transaction.</summary>
        Public ReadOnly Property Name As String
            Get
                Return m_Name
            End Get
        End Property

    End Class

    ''' <summary>The building's address and description, for reports.</summary>
    <Serializable()>
    Public Class BuildingInformation
        ''' <summary>The street address.</summary>
        Public Property Address As String = ""
        ''' <summary>The city.</summary>
        Public Property City As String = ""
        ''' <summary>The province or state.</summary>
        Public Property ProvState As String = ""
        ''' <summary>The postal or ZIP code.</summary>
        Public Property PostalCode As String = ""
        ''' <summary>The lot.</summary>
        Public Property Lot As String = ""
        ''' <summary>The site or subdivision.</summary>
        Public Property Site As String = ""
        ''' <summary>The house model.</summary>
        Public Property Model As String = ""
        ''' <summary>Where the drawings came from.</summary>
        Public Property DrawingSource As String = ""
    End Class

    ''' <summary>The project's title block: name, number and notes.</summary>
    <Serializable()>
    Public Class DocumentFileHeader

        Private m_Name As String = ""
        Private m_Number As String = ""
        Private m_Notes As String = ""
        Private m_PreparedBy As String = ""
        Private m_Location As String = ""
        Private m_DocumentDate As Date = Date.Today
        Private m_BuildingInformation As New BuildingInformation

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

        ''' <summary>Who prepared the design.</summary>
        Public Property PreparedBy As String
            Get
                Return m_PreparedBy
            End Get
            Set(value As String)
                m_PreparedBy = value
            End Set
        End Property

        ''' <summary>Where the project is, as typed by the user.</summary>
        Public Property Location As String
            Get
                Return m_Location
            End Get
            Set(value As String)
                m_Location = value
            End Set
        End Property

        ''' <summary>The date of the design.</summary>
        Public Property DocumentDate As Date
            Get
                Return m_DocumentDate
            End Get
            Set(value As Date)
                m_DocumentDate = value
            End Set
        End Property

        ''' <summary>The building's address and description.</summary>
        Public ReadOnly Property BuildingInformation As BuildingInformation
            Get
                Return m_BuildingInformation
            End Get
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
        Private m_Zones As DocumentZoneCollection
        Private m_Header As New DocumentFileHeader
        Private m_CreatedUsing As String = ""
        Private m_DesignSettings As New DesignSettings
        Private m_RadiantDesignDefaults As New RadiantDesignDefaults
        Private m_ConstructionDefaults As New ConstructionDefaults
        Private m_RadiantHeatingSystem As RadiantHeatingSystem
        Private m_QuickDesignSettings As QuickDesignSettings
        Private m_DuctDefaults As DuctDefaults
        Private m_DesignUnits As UnitOptions = DesignUnitsCollection(0)
        <NonSerialized()> Private m_DesignErrors As DesignValidation.DesignErrorCollection
        Private Shared ReadOnly s_DesignUnitsCollection As New UnitOptionsCollection From {
            New UnitOptions("IMPERIAL", "Imperial (ft, in, °F, Btu/h)", UnitSystem.Imperial),
            New UnitOptions("METRIC", "Metric (m, mm, °C, W)", UnitSystem.Metric)}
        Private m_Quotation As New Quotation.Quotation
        <NonSerialized()> Private m_Filename As String = ""
        <NonSerialized()> Private m_IsDirty As Boolean
        <NonSerialized()> Private m_IsReadOnly As Boolean
        <NonSerialized()> Private WithEvents m_UndoManager As UndoManager.DocumentUndoManager
        <NonSerialized()> Private m_TransactionName As String
        <NonSerialized()> Private m_TransactionViewID As Object
        <NonSerialized()> Private m_SelectedObjects As EntityCollection
        <NonSerialized()> Private m_Cached_CSABuilding As HeatLoss.CSA2012.CSABuilding
        Private m_InfiltrationHeatLoss As New HeatLoss.InfiltrationHeatLoss
        Private m_InfiltrationSettings As New InfiltrationSettings
        Private m_DefaultTableStyle As New DrawingEntities.TableStyle
        <NonSerialized()> Private m_JBuilding As HeatLoss.ManualJ.JBuilding
        Private m_RadiantQuickDesign As Boolean
        Private m_CurrentViewName As String = ""
        Private m_Disclaimer As String = ""
        Private m_RenderingSettings As New RenderingSettings
        Private m_PlumbingDefaults As New PlumbingDefaults
        <NonSerialized()> Private m_GenericStorage As New Dictionary(Of String, Object)
        Private m_GenericStorageSaved As Byte()
        Private m_Layers As Collections.LayersCollection = Collections.LayersCollection.CreateDefault()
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
            m_Zones = New DocumentZoneCollection(Me)
            m_UndoManager = New UndoManager.DocumentUndoManager()
            m_DesignSettings.AttachDocument(Me)
            m_RadiantDesignDefaults.AttachDocument(Me)
            m_ConstructionDefaults.AttachDocument(Me)
            m_RadiantHeatingSystem = New RadiantHeatingSystem(Me)
            m_QuickDesignSettings = New QuickDesignSettings(Me)
            m_DuctDefaults = New DuctDefaults(Me)
        End Sub

#Region "Settings"
        ''' <summary>The project's heat loss design values.</summary>
        Public Property DesignSettings As DesignSettings
            Get
                Return m_DesignSettings
            End Get
            Set(value As DesignSettings)
                m_DesignSettings = value
                If value IsNot Nothing Then value.AttachDocument(Me)
            End Set
        End Property

        ''' <summary>The project's radiant design values.</summary>
        Public Property RadiantDesignDefaults As RadiantDesignDefaults
            Get
                Return m_RadiantDesignDefaults
            End Get
            Set(value As RadiantDesignDefaults)
                m_RadiantDesignDefaults = value
                If value IsNot Nothing Then value.AttachDocument(Me)
            End Set
        End Property

        ''' <summary>The constructions new building parts of the project get.</summary>
        Public Property ConstructionDefaults As ConstructionDefaults
            Get
                Return m_ConstructionDefaults
            End Get
            Set(value As ConstructionDefaults)
                m_ConstructionDefaults = value
                If value IsNot Nothing Then value.AttachDocument(Me)
            End Set
        End Property

        ''' <summary>The project's radiant system: water temperature supplies, manifolds, circuits.</summary>
        Public ReadOnly Property RadiantHeatingSystem As RadiantHeatingSystem
            Get
                Return m_RadiantHeatingSystem
            End Get
        End Property

        ''' <summary>The units options a project can choose from.</summary>
        Public Shared ReadOnly Property DesignUnitsCollection As UnitOptionsCollection
            Get
                Return s_DesignUnitsCollection
            End Get
        End Property

        ''' <summary>The units the project is designed in.</summary>
        Public Property DesignUnits As UnitOptions
            Get
                Return m_DesignUnits
            End Get
            Set(value As UnitOptions)
                m_DesignUnits = value
            End Set
        End Property

        ''' <summary>The errors found by the last validation of the design (empty before any).</summary>
        Public Property DesignErrors As DesignValidation.DesignErrorCollection
            Get
                If m_DesignErrors Is Nothing Then m_DesignErrors = New DesignValidation.DesignErrorCollection
                Return m_DesignErrors
            End Get
            Set(value As DesignValidation.DesignErrorCollection)
                m_DesignErrors = value
            End Set
        End Property

        ''' <summary>The project's forced-air defaults.</summary>
        Public ReadOnly Property DuctDefaults As DuctDefaults
            Get
                Return m_DuctDefaults
            End Get
        End Property

        ''' <summary>The project's quotation: products, prices, customer.</summary>
        Public ReadOnly Property Quotation As Quotation.Quotation
            Get
                Return m_Quotation
            End Get
        End Property

        ''' <summary>The quick design's manifolds and water temperatures.</summary>
        Public ReadOnly Property QuickDesignSettings As QuickDesignSettings
            Get
                Return m_QuickDesignSettings
            End Get
        End Property

        ''' <summary>True when the project's radiant system or any of its supplies cools.</summary>
        Public ReadOnly Property HasCooling As Boolean
            Get
                Return m_RadiantDesignDefaults.IsCoolingEnabled OrElse m_RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled
            End Get
        End Property
#End Region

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
        Public ReadOnly Property Zones As DocumentZoneCollection
            Get
                Return m_Zones
            End Get
        End Property

        ''' <summary>The project's title block.</summary>
        Public ReadOnly Property Header As DocumentFileHeader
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

        ''' <summary>True when the project is a quick design (rooms as a list, no drawing of circuits).</summary>
        Public Property RadiantQuickDesign As Boolean
            Get
                Return m_RadiantQuickDesign
            End Get
            Set(value As Boolean)
                m_RadiantQuickDesign = value
            End Set
        End Property

        ''' <summary>The name of the view the project was last shown in.</summary>
        Public Property CurrentViewName As String
            Get
                Return m_CurrentViewName
            End Get
            Set(value As String)
                m_CurrentViewName = value
            End Set
        End Property

        ''' <summary>The project's layers: which entities are drawn and can be picked.</summary>
        Public ReadOnly Property Layers As Collections.LayersCollection
            Get
                Return m_Layers
            End Get
        End Property

        ''' <summary>
        ''' Values other parts of the program keep with the project (report choices ...), by section
        ''' and name; reading a value never written gives the default.
        ''' </summary>
        Public Property GenericStorage(ByVal section As String, ByVal name As String, Optional ByVal defaultValue As Object = Nothing) As Object
            Get
                Dim value As Object = Nothing
                If m_GenericStorage.TryGetValue((section & "." & name).ToLowerInvariant(), value) Then Return value
                Return defaultValue
            End Get
            Set(value As Object)
                m_GenericStorage((section & "." & name).ToLowerInvariant()) = value
            End Set
        End Property

        ''' <summary>How the project is drawn.</summary>
        Public ReadOnly Property RenderingSettings As RenderingSettings
            Get
                Return m_RenderingSettings
            End Get
        End Property

        ''' <summary>The defaults of the project's pipe networks.</summary>
        Public ReadOnly Property PlumbingDefaults As PlumbingDefaults
            Get
                Return m_PlumbingDefaults
            End Get
        End Property

        ''' <summary>The disclaimer printed on the project's reports.</summary>
        Public Property Disclaimer As String
            Get
                Return m_Disclaimer
            End Get
            Set(value As String)
                m_Disclaimer = value
            End Set
        End Property

        ''' <summary>True for a snow melt project.</summary>
        Public ReadOnly Property IsSnowMeltProject As Boolean
            Get
                Return m_RadiantDesignDefaults.IsSnowMeltProject
            End Get
        End Property

        ''' <summary>The heat lost to infiltration as last worked out for the whole building.</summary>
        Public Property InfiltrationHeatLoss As HeatLoss.InfiltrationHeatLoss
            Get
                Return m_InfiltrationHeatLoss
            End Get
            Set(value As HeatLoss.InfiltrationHeatLoss)
                m_InfiltrationHeatLoss = value
            End Set
        End Property

        ''' <summary>The infiltration and ventilation inputs of each heat loss method.</summary>
        Public Property InfiltrationSettings As InfiltrationSettings
            Get
                If m_InfiltrationSettings Is Nothing Then m_InfiltrationSettings = New InfiltrationSettings
                Return m_InfiltrationSettings
            End Get
            Set(value As InfiltrationSettings)
                m_InfiltrationSettings = value
            End Set
        End Property

        ''' <summary>The look new tables of the project's drawings start from.</summary>
        Public Property DefaultTableStyle As DrawingEntities.TableStyle
            Get
                If m_DefaultTableStyle Is Nothing Then m_DefaultTableStyle = New DrawingEntities.TableStyle
                Return m_DefaultTableStyle
            End Get
            Set(value As DrawingEntities.TableStyle)
                m_DefaultTableStyle = value
            End Set
        End Property

        ''' <summary>The Manual J building last worked out from the project (not saved), or Nothing until worked out again.</summary>
        Public Property JBuilding As HeatLoss.ManualJ.JBuilding
            Get
                Return m_JBuilding
            End Get
            Set(value As HeatLoss.ManualJ.JBuilding)
                m_JBuilding = value
            End Set
        End Property

        ''' <summary>The heat loss of every room of every floorplan added together, named after the project.</summary>
        Public Function GetHeatlossSummary() As HeatLoss.HeatlossSummary
            Dim hs = m_Floorplans.Rooms.GetHeatlossSummary()
            hs.Name = m_Header.Name
            Return hs
        End Function

        ''' <summary>The CSA building model last built from the project (not saved), or Nothing.</summary>
        Public Property Cached_CSABuilding As HeatLoss.CSA2012.CSABuilding
            Get
                Return m_Cached_CSABuilding
            End Get
            Set(value As HeatLoss.CSA2012.CSABuilding)
                m_Cached_CSABuilding = value
            End Set
        End Property

        ''' <summary>The entities the user has selected (not saved, not undone).</summary>
        Public Property SelectedObjects As EntityCollection
            Get
                If m_SelectedObjects Is Nothing Then m_SelectedObjects = New EntityCollection
                Return m_SelectedObjects
            End Get
            Set(value As EntityCollection)
                m_SelectedObjects = value
            End Set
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

        ''' <summary>The radiant areas (rooms, snow melt areas) of every floorplan.</summary>
        Public ReadOnly Property AllRadiantAreas As RadiantAreaCollection
            Get
                Dim result As New RadiantAreaCollection
                For Each fp In m_Floorplans
                    For Each a In fp.RadiantAreas
                        result.Add(a)
                    Next
                Next
                Return result
            End Get
        End Property

        ''' <summary>The snow melt areas of every floorplan.</summary>
        Public ReadOnly Property AllSnowMeltAreas As List(Of SnowMeltArea)
            Get
                Return m_Floorplans.SelectMany(Function(fp) fp.SnowMeltAreas.AsEnumerable()).ToList()
            End Get
        End Property

        ''' <summary>The floor area of the heated or cooled rooms.</summary>
        Public Function CalculateConditionedSpace() As Measure(Of UnitArea)
            Dim total As Measure(Of UnitArea) = UnitArea.Zero
            For Each r In AllRooms
                If r.IsHeated OrElse r.IsCooled Then total = total + r.InteriorArea
            Next
            Return total
        End Function

        ''' <summary>The air volume of every room.</summary>
        Public Function CalculateTotalVolume() As Measure(Of UnitVolume)
            Return AllRooms.TotalVolume
        End Function

        ''' <summary>The air volume of the rooms on levels above grade (not basements or crawl spaces).</summary>
        Public Function CalculateVolumeAboveGrade() As Measure(Of UnitVolume)
            Dim total As Measure(Of UnitVolume) = UnitVolume.Zero
            For Each fp In m_Floorplans
                If Not IsAboveGrade(fp) Then Continue For
                For Each r In fp.Rooms
                    total = total + r.Volume
                Next
            Next
            Return total
        End Function

        ''' <summary>
        ''' The height of the building above grade, for stack effect: the wall heights of the levels
        ''' above grade, plus the floor thickness of each of them but the lowest.
        ''' </summary>
        Public ReadOnly Property StackHeightAboveGrade As Measure(Of UnitLength)
            Get
                Dim total As Measure(Of UnitLength) = UnitLength.Zero
                Dim first = True
                For Each fp In m_Floorplans
                    If Not IsAboveGrade(fp) Then Continue For
                    total = total + fp.Settings.WallHeight
                    If Not first Then total = total + fp.Settings.FloorThickness
                    first = False
                Next
                Return total
            End Get
        End Property

        Private Shared Function IsAboveGrade(ByVal fp As FloorplanDrawing) As Boolean
            Return fp.StructureType <> HeatLoss.FloorplanStructureType.Basement AndAlso fp.StructureType <> HeatLoss.FloorplanStructureType.CrawlSpace
        End Function

        ''' <summary>The ducts of every floorplan.</summary>
        Public ReadOnly Property AllDucts As DuctCollection
            Get
                Dim result As New DuctCollection
                For Each d In m_Floorplans.SelectMany(Function(fp) fp.Entities.OfType(Of AirDuct)())
                    result.Add(d)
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

        ''' <summary>Opens a named transaction started from the given view (the view's ID is reported with it).</summary>
        Public Sub BeginTransaction(ByVal name As String, ByVal viewID As Object)
            If Not m_UndoManager.InTransaction Then m_TransactionViewID = viewID
            BeginTransaction(name)
        End Sub

        ''' <summary>Closes the open transaction; if it changed anything the project is dirty and TransactionComplete is raised.</summary>
        Public Sub CommitTransaction()
            Dim name = m_TransactionName
            Dim viewID = m_TransactionViewID
            m_TransactionViewID = Nothing
            If m_UndoManager.CommitTransaction() Then
                m_IsDirty = True
                If Not m_UndoManager.SuspendTransactionEvents Then RaiseEvent TransactionComplete(Me, New TransactionEventArgs(name, viewID))
            End If
        End Sub

        ''' <summary>Closes the open transaction without raising TransactionComplete.</summary>
        Public Sub CommitTransactionNoEvents()
            If m_UndoManager.CommitTransaction() Then m_IsDirty = True
        End Sub

        ''' <summary>True while a transaction is open.</summary>
        Public ReadOnly Property IsTransactionOpen As Boolean
            Get
                Return m_UndoManager.InTransaction
            End Get
        End Property

        ''' <summary>Closes the open transaction keeping its changes but leaving nothing to undo (and raising no event).</summary>
        Public Sub StopTransaction()
            If m_UndoManager.StopTransaction() Then m_IsDirty = True
        End Sub

        ''' <summary>Marks the project as changed since it was saved.</summary>
        Public Sub InvalidateSave()
            m_IsDirty = True
        End Sub

        ''' <summary>Reverts the changes of the open transaction and closes it.</summary>
        Public Sub CancelTransaction()
            m_UndoManager.CancelTransaction()
        End Sub

        ''' <summary>Undoes the last transaction. Returns False when there is none.</summary>
        Public Function Undo() As Boolean
            If Not m_UndoManager.Undo() Then Return False
            m_IsDirty = True
            ' The entities brought back are split into rooms again, as after the edit (CADDrawing.Update).
            RadiantHeatingSystem.InvalidateCircuitSegments()
            Return True
        End Function

        ''' <summary>Redoes the last undone transaction. Returns False when there is none.</summary>
        Public Function Redo() As Boolean
            If Not m_UndoManager.Redo() Then Return False
            m_IsDirty = True
            ' The entities brought back are split into rooms again, as after the edit (CADDrawing.Update).
            RadiantHeatingSystem.InvalidateCircuitSegments()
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
                MakeSerializer().WriteObject(w, Me)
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
                doc = DirectCast(MakeSerializer().ReadObject(r), CADDocument)
            End Using
            doc.m_Filename = filename
            doc.m_IsReadOnly = readOnlyAccess
            Return doc
        End Function

        ''' <summary>Replaces this project's content with that of a project file.</summary>
        Public Sub Load(ByVal filename As String, Optional ByVal readOnlyAccess As Boolean = False)
            Dim other = Open(filename, readOnlyAccess)
            ' Everything read that points back at the read document is pointed at this one, then
            ' this document takes over the read document's fields.
            Repoint(other, other, Me, New HashSet(Of Object)(ReferenceEqualityComparer.Instance))
            For Each f In InstanceFields(GetType(CADDocument))
                If GetType([Delegate]).IsAssignableFrom(f.FieldType) OrElse f.Name = NameOf(m_UndoManager) OrElse f.Name = "_" & NameOf(m_UndoManager) Then Continue For
                f.SetValue(Me, f.GetValue(other))
            Next
            m_CurrentFloorplan = Nothing
            m_UndoManager.Clear()
        End Sub

        ' Replaces, in every object reachable from root, each field that holds the old document
        ' with the new one (collections' items included through their own fields).
        Private Shared Sub Repoint(ByVal root As Object, ByVal oldDoc As CADDocument, ByVal newDoc As CADDocument, ByVal seen As HashSet(Of Object))
            Dim stack As New Stack(Of Object)
            stack.Push(root)
            While stack.Count > 0
                Dim o = stack.Pop()
                If o Is Nothing OrElse Not seen.Add(o) Then Continue While
                Dim t = o.GetType()
                If t.IsPrimitive OrElse TypeOf o Is String OrElse TypeOf o Is [Delegate] OrElse TypeOf o Is Reflection.MemberInfo Then Continue While
                If t.IsArray Then
                    Dim a = DirectCast(o, Array)
                    If a.Rank <> 1 OrElse t.GetElementType().IsPrimitive Then Continue While
                    For i = 0 To a.Length - 1
                        Dim v = a.GetValue(i)
                        If v Is oldDoc Then
                            a.SetValue(newDoc, i)
                        ElseIf v IsNot Nothing AndAlso Not v.GetType().IsValueType Then
                            stack.Push(v)
                        End If
                    Next
                    Continue While
                End If
                For Each f In InstanceFields(t)
                    If f.FieldType.IsPrimitive OrElse f.FieldType.IsEnum Then Continue For
                    Dim v = f.GetValue(o)
                    If v Is oldDoc AndAlso o IsNot oldDoc Then
                        f.SetValue(o, newDoc)
                    ElseIf v IsNot Nothing AndAlso Not v.GetType().IsValueType Then
                        stack.Push(v)
                    End If
                Next
            End While
        End Sub

        Private Shared Function InstanceFields(ByVal t As Type) As List(Of Reflection.FieldInfo)
            Dim result As New List(Of Reflection.FieldInfo)
            While t IsNot Nothing AndAlso t IsNot GetType(Object)
                result.AddRange(t.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly))
                t = t.BaseType
            End While
            Return result
        End Function

        ' Compares objects by identity, for the set of objects already visited.
        Private NotInheritable Class ReferenceEqualityComparer
            Implements IEqualityComparer(Of Object)
            Public Shared ReadOnly Instance As New ReferenceEqualityComparer
            Public Overloads Function Equals(ByVal x As Object, ByVal y As Object) As Boolean Implements IEqualityComparer(Of Object).Equals
                Return x Is y
            End Function
            Public Overloads Function GetHashCode(ByVal obj As Object) As Integer Implements IEqualityComparer(Of Object).GetHashCode
                Return Runtime.CompilerServices.RuntimeHelpers.GetHashCode(obj)
            End Function
        End Class

        ''' <summary>Reads only the header of a project file: its name/value pairs (names not case sensitive).</summary>
        Public Shared Function ReadFileHeader(ByVal filename As String) As NameValueCollection
            Dim result As New NameValueCollection(StringComparer.OrdinalIgnoreCase)
            Using r = XmlReader.Create(filename)
                If Not r.ReadToFollowing(HeaderElement) Then Return result
                Using header = r.ReadSubtree()
                    While header.ReadToFollowing("Value")
                        Dim name = header.GetAttribute("Name")
                        result(name) = header.ReadElementContentAsString()
                    End While
                End Using
            End Using
            Return result
        End Function

        Private Shared Function MakeSerializer() As NetDataContractSerializer
            Return New NetDataContractSerializer(New StreamingContext(StreamingContextStates.File), Integer.MaxValue, False, Formatters.FormatterAssemblyStyle.Simple, New FieldSurrogateSelector())
        End Function

        ' The values kept by section and name go into the file as a compressed Storage, which keeps
        ' each value's type.
        <OnSerializing()>
        Private Sub OnSerializing(ByVal context As StreamingContext)
            Dim s As New Library.Storage
            For Each kv In m_GenericStorage
                Try
                    s.WriteValue(kv.Key, kv.Value)
                Catch ex As ArgumentException
                    ' A value Storage cannot hold is kept for this session only.
                End Try
            Next
            Using ms As New MemoryStream
                s.SaveCompressedStream(ms)
                m_GenericStorageSaved = ms.ToArray()
            End Using
        End Sub

        <OnDeserialized()>
        Private Sub OnDeserialized(ByVal context As StreamingContext)
            m_GenericStorage = New Dictionary(Of String, Object)
            If m_GenericStorageSaved IsNot Nothing Then
                Dim s As New Library.Storage
                Using ms As New MemoryStream(m_GenericStorageSaved)
                    s.LoadCompressedStream(ms)
                End Using
                For Each key In s.Keys
                    m_GenericStorage(key) = s.ReadObject(key)
                Next
            End If
            m_UndoManager = New UndoManager.DocumentUndoManager()
            m_Filename = ""
        End Sub
#End Region

    End Class

End Namespace
