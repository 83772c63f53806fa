' A dockable tool palette for editing circuit areas, whose buttons either start an interactive
' drawing operation in the main form or build and run a command object. It watches the application
' workspace's document events and clears its cached radiant settings whenever the current document
' changes, is closed or is created. Its palette identity, title and width are fixed values taken
' from the control itself.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.CAD.Geometry

Public Class EditCircuitAreaTools
    Implements CAD.Application.IToolPalette

    ''' <summary>
    ''' Holds radiant design defaults, but each of the three document-change handlers resets it to
    ''' Nothing, so after any switch, close or new document it refers to no settings object.
    ''' </summary>
    Private WithEvents m_RadiantSettings As RadiantDesignDefaults


    Private WithEvents m_App As ApplicationWorkspaceClass

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_App = App.AW

        ' SplitRoomButton stays visible only when a debugger is attached; in a normal run it is
        ' hidden.
        If Not System.Diagnostics.Debugger.IsAttached Then
            SplitRoomButton.Visible = False
        End If
    End Sub

    Private Property LayoutData As String Implements CAD.Application.IToolPalette.LayoutData


    ''' <summary>
    ''' The palette's default width is whatever width the designer gave this control.
    ''' </summary>
    Private ReadOnly Property DefaultWidth As Integer Implements CAD.Application.IToolPalette.DefaultWidth
        Get
            Return Me.Width
        End Get
    End Property

    Private ReadOnly Property Image As System.Drawing.Image Implements CAD.Application.IToolPalette.Image
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property ID As String Implements CAD.Application.IToolPalette.ID
        Get
            Return "CIRCUITAREATOOLS"
        End Get
    End Property

    Private ReadOnly Property Title As String Implements CAD.Application.IToolPalette.Title
        Get
            Return "Circuit Area Tools"
        End Get
    End Property

    Private ReadOnly Property Control As System.Windows.Forms.Control Implements CAD.Application.IToolPalette.Control
        Get
            Return Me
        End Get
    End Property

    Public Sub Disable() Implements CAD.Application.IToolPalette.Disable

    End Sub

    Public Sub Enable() Implements CAD.Application.IToolPalette.Enable

    End Sub

    ''' <summary>
    ''' Each click wraps a brand-new Manifold in a ManifoldEditor, so every placement drags a
    ''' separate entity.
    ''' </summary>
    Private Sub AddManifoldButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddManifoldButton.Click
        App.ApplicationWorkspace.MainForm.StartDrawingOperation(New DragEntityBase(New ManifoldEditor(New CAD.Document.DrawingEntities.Manifold), Nothing))

    End Sub

    Private Sub CircuitLayoutButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim cmd As New CircuitLayoutSettingsCommand

        cmd.Execute()
    End Sub


    ''' <summary>
    ''' Starts from the selected objects that implement IRadiantArea, then adds the room of every
    ''' selected CircuitEntry, giving areas chosen directly plus those reached through their
    ''' entries.
    ''' </summary>
    Private Function GetSelectedCircuitAreas() As EntityCollection
        Dim r = CAD.Application.App.AW.CurrentDocument.SelectedObjects.FilterByInterface(GetType(CAD.Document.IRadiantArea))
        Dim circuitEntries = CAD.Application.App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(CAD.Document.CircuitEntry))
        Dim selectedCircuits = CAD.Application.App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(CAD.Document.DrawingEntities.Circuit))

        For Each entry As CircuitEntry In circuitEntries
            ' Entries without a room are skipped, and the Contains check keeps a room from being
            ' added twice, e.g. two selected entries in one room add it once.
            If entry.Room IsNot Nothing AndAlso r.Contains(entry.Room) = False Then
                r.Add(entry.Room)
            End If
        Next
        Return r
    End Function

    Private Sub UpdateCircuitAreasButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim cmd As New UpdateRadiantCalculationsCommand
        cmd.Execute()
    End Sub

    Private Sub DrawCircuitReserveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        App.AW.MainForm.StartDrawingOperation(New DrawCircuitReserveOperation)
    End Sub

    ''' <summary>
    ''' This handler and the two after it all clear the cached settings.
    ''' </summary>
    Private Sub m_App_CurrentDrawingChanged(ByVal sender As Object, ByVal e As CAD.Application.DocumentEventArgs) Handles m_App.CurrentDrawingChanged
        m_RadiantSettings = Nothing
    End Sub

    Private Sub m_App_DocumentClosed(ByVal sender As Object, ByVal e As CAD.Application.DocumentEventArgs) Handles m_App.DocumentClosed
        m_RadiantSettings = Nothing
    End Sub

    Private Sub m_App_NewDocumentCreated(ByVal sender As Object, ByVal e As CAD.Application.DocumentEventArgs) Handles m_App.NewDocumentCreated
        m_RadiantSettings = Nothing
    End Sub

    Private Sub SplitRoomIntoAreas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CircuitAreaButton.Click
        Dim cmd As New SplitRoomIntoCircuitAreasCommand
        cmd.Execute()
    End Sub

    ''' <summary>
    ''' The prompt appears only if the command reports it can execute; with YesNoCancel, only Yes
    ''' runs it, while No and Cancel both leave the project unchanged.
    ''' </summary>
    Private Sub ConvertToFullProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim cmd As New ConvertToFullProjectCommand
        If cmd.CanExecute Then
            If MsgBox("This will convert the project to full circuit drawing mode.  Are you sure you want to continue?", MsgBoxStyle.YesNoCancel, "Convert to Full Circuit Drawing") = MsgBoxResult.Yes Then
                cmd.Execute()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any active drawing operation is cancelled before the main form switches to the view named
    ''' CIRCUITS.
    ''' </summary>
    Private Sub ExitEditorButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitEditorButton.Click
        App.AW.MainForm.CancelDrawingOperation()
        App.AW.MainForm.ShowViewByName("CIRCUITS")
    End Sub

    ''' <summary>
    ''' As with manifolds, a new CircuitEntry is created for each drag.
    ''' </summary>
    Private Sub RoomEntryButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CircuitEntryButton.Click
        App.ApplicationWorkspace.MainForm.StartDrawingOperation(New DragEntityBase(New RoomEntryEditor(New CircuitEntry), Nothing))

    End Sub

    Private Sub CircuitAreaJogButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CircuitAreaJogButton.Click
        App.AW.MainForm.StartDrawingOperation(New InsertCircuitAreaJogOperation)
    End Sub

    ''' <summary>
    ''' Runs the delete-all command directly with no confirmation prompt, unlike the convert button.
    ''' </summary>
    Private Sub DeleteAreasButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteAreasButton.Click
        Dim cmd As New DeleteAllCircuitAreasCommand
        cmd.Execute()
    End Sub

End Class
