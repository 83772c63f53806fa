' A dockable tool palette of buttons for manifold and radiant-design work, registered with the
' host through IToolPalette by its fixed ID, title and current width. Each click handler either
' starts an interactive drawing operation on the main form or creates a command object and
' executes it. It listens to the application workspace's document events and drops its reference
' to the radiant design defaults whenever the current drawing changes, a document closes or a new
' one is created.
Imports DevComponents.DotNetBar
Imports Belderio.Radiant
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.LoopLayout.Forms
Imports Belderio.CAD
Imports Belderio.CAD.Geometry
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.EnumHelper
Imports Belderio.Heatloss.UI
Imports Belderio.Heatloss
Imports Belderio.CAD.Forms
Imports Belderio.Quotation
Imports Belderio.Reports
Imports Belderio.Duct
Imports System.Windows.Forms
Imports Belderio.UI

Public Class QuickDesignTools
    Implements IToolPalette

    Public Sub New()
        InitializeComponent()

        ' m_App is declared WithEvents, so this assignment is what connects the document event
        ' handlers below; until it runs, none of them fire.
        m_App = App.AW


    End Sub

    Private Property LayoutData As String Implements IToolPalette.LayoutData


    Private ReadOnly Property DefaultWidth As Integer Implements IToolPalette.DefaultWidth
        Get
            ' The host receives the control's width at the moment it asks.
            Return Width
        End Get
    End Property

    Private ReadOnly Property Image As Drawing.Image Implements IToolPalette.Image
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property ID As String Implements IToolPalette.ID
        Get
            Return "QUICKQUOTETOOLS"
        End Get
    End Property

    Private ReadOnly Property Title As String Implements IToolPalette.Title
        Get
            Return "Manifold Tools"
        End Get
    End Property

    Private ReadOnly Property Control As System.Windows.Forms.Control Implements IToolPalette.Control
        Get
            Return Me
        End Get
    End Property

    Private WithEvents m_RadiantSettings As RadiantDesignDefaults

    Private WithEvents m_App As ApplicationWorkspaceClass


    Public Sub Disable() Implements IToolPalette.Disable

    End Sub


    Public Sub Enable() Implements IToolPalette.Enable

    End Sub

    Private Sub AddManifoldButton_Click(sender As Object, e As EventArgs) Handles AddManifoldButton.Click
        ' The editor wraps a new, empty Manifold, and the drag operation lets the user place it
        ' interactively in the current drawing.
        App.ApplicationWorkspace.MainForm.StartDrawingOperation(New DragEntityBase(New ManifoldEditor(New Manifold), Nothing))
    End Sub

    Private Sub ButtonItem1_Click(sender As Object, e As EventArgs)
        Dim Op As New CircuitLayoutSettingsCommand
        Op.Execute()
    End Sub

    ''' <summary>
    ''' Starts from the selected radiant areas and adds the room of each selected circuit entry,
    ''' skipping entries with no room and rooms already present. For example, selecting one room
    ''' plus two circuit entries in that room returns just that room.
    ''' </summary>
    Private Function ConstructCircuitLayoutCollection() As EntityCollection
        Dim coll As EntityCollection
        coll = App.AW.CurrentDocument.SelectedObjects.FilterByInterface(GetType(IRadiantArea))
        Dim circs = App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(CircuitEntry))
        Dim clayts = App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(Circuit))


        For Each circ As CircuitEntry In circs
            If circ.Room IsNot Nothing AndAlso Not coll.Contains(circ.Room) Then
                coll.Add(circ.Room)
            End If
        Next

        Return coll


    End Function

    ''' <summary>
    ''' Wired to CalculateButton; the command object does all the recalculation work.
    ''' </summary>
    Private Sub ButtonItem2_Click(sender As Object, e As EventArgs) Handles CalculateButton.Click


        Dim Op As New UpdateRadiantCalculationsCommand
        Op.Execute()
    End Sub

    Private Sub ButtonItem3_Click(sender As Object, e As EventArgs)
        App.AW.MainForm.StartDrawingOperation(New DrawCircuitReserveOperation)
    End Sub

    ''' <summary>
    ''' Clearing the reference on every document switch stops one drawing's design defaults from
    ''' being used for another.
    ''' </summary>
    Private Sub m_App_CurrentDrawingChanged(sender As Object, e As DocumentEventArgs) Handles m_App.CurrentDrawingChanged
        m_RadiantSettings = Nothing
    End Sub

    Private Sub m_App_DocumentClosed(sender As Object, e As DocumentEventArgs) Handles m_App.DocumentClosed

        m_RadiantSettings = Nothing
    End Sub

    Private Sub m_App_NewDocumentCreated(sender As Object, e As DocumentEventArgs) Handles m_App.NewDocumentCreated

        m_RadiantSettings = Nothing
    End Sub

    Private Sub CircuitReserveButton_Click(sender As Object, e As EventArgs) Handles CircuitReserveButton.Click
        App.AW.MainForm.StartDrawingOperation(New DrawCircuitReserveOperation)
    End Sub

    Private Sub ConvertToFullDrawingButton_Click(sender As Object, e As EventArgs) Handles ConvertToFullDrawingButton.Click
        Dim command = New ConvertToFullProjectCommand()
        ' OrElse short-circuits, so no prompt appears when the command cannot execute. No and
        ' Cancel both abort; only Yes continues.
        If Not command.CanExecute OrElse MsgBox("This will convert the project to full circuit drawing mode.  Are you sure you want to continue?", MsgBoxStyle.YesNoCancel, "Convert to Full Circuit Drawing") <> MsgBoxResult.Yes Then
            Return
        End If
        command.Execute()
    End Sub
End Class
