' A tool palette for drawing radiant circuits, where each button either runs a command object at
' once or hands a drawing operation to the main form. The circuit spacing combo box is kept in
' step with the current document's radiant design defaults in both directions. Edits in the combo
' write the parsed spacing back to the defaults, and the defaults' spacing-changed event rewrites
' the combo text. The defaults object is captured when the control changes visibility with a
' document open. It is cleared when the workspace reports a closed document, a new document or a
' change of current drawing.
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.LoopCADAddOnBase
Imports DevComponents.Editors
Imports DevComponents.DotNetBar

Partial Public Class CircuitDrawingTools
    Inherits UserControl
    Implements IToolPalette

    ''' <summary>
    ''' The inner ComboBoxEx of SpacingComboBox, held WithEvents so the KeyDown,
    ''' SelectionChangeCommitted and Validating handlers below attach to the editable box itself.
    ''' </summary>
    Private WithEvents m_InnerSpacingCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    ''' <summary>
    ''' Held WithEvents so OnSpacingChanged is wired only while this references a document's
    ''' defaults; assigning Nothing detaches that handler.
    ''' </summary>
    Private WithEvents m_RadiantSettings As CAD.Document.RadiantDesignDefaults

    ''' <summary>
    ''' The workspace, held WithEvents so the document lifecycle handlers below can clear the
    ''' captured defaults.
    ''' </summary>
    Private WithEvents m_App As ApplicationWorkspaceClass

    Public Sub New()
        InitializeComponent()
        ' Wired by hand rather than with a Handles clause; the parameterless handler is accepted
        ' through VB's relaxed delegate conversion.
        AddHandler DrawCircuitButton.Click, AddressOf DrawCircuitButton_Click
        m_App = CAD.Application.App.AW
        m_InnerSpacingCombo = SpacingComboBox.ComboBoxEx

        ' Ctrl+D triggers the same click, so the shortcut also starts freehand circuit drawing.
        DrawCircuitButton.Shortcuts.Add(eShortcut.CtrlD)
    End Sub

    ''' <summary>
    ''' VisibleChanged fires on both show and hide, so the labels are rebuilt and the defaults
    ''' re-captured each time; the null check matters because InitUnitLabels reads the current
    ''' document.
    ''' </summary>
    Private Sub CircuitDrawingTools_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If CAD.Application.App.AW.CurrentDocument IsNot Nothing Then
            InitUnitLabels()
            m_RadiantSettings = CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the spacing list from the template's preset values and selects the preset whose
    ''' text equals the formatted document spacing. If no preset matches, the formatted spacing is
    ''' written as free text instead, so a custom spacing still shows.
    ''' </summary>
    Private Sub InitUnitLabels()
        SpacingComboBox.Items.Clear()
        For Each value In MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueList
            SpacingComboBox.Items.Add(value.Value)
            If CAD.Application.App.AW.CurrentDocument IsNot Nothing AndAlso
                MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing) = value.Value Then
                SpacingComboBox.SelectedItem = value.Value
            End If


        Next
        ' Unlike the guarded test inside the loop, this reads the current document directly; the
        ' only caller has already checked that one is open.
        If SpacingComboBox.SelectedItem Is Nothing Then
            SpacingComboBox.ControlText = MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing)
        End If
        ' The unit symbol comes from the same template used to format and parse values, so label
        ' and text always agree on units.
        UnitsLabel.Text = MeasureInputTemplates.GenericCircuitSpacingTemplate.Unit.Symbol
    End Sub

    Private Sub DrawCircuitButton_Click()
        Dim cmd As New FreehandDrawCommand()
        cmd.Execute()
    End Sub

    Private Sub CircuitEntryButton_Click(sender As Object, e As EventArgs) Handles CircuitEntryButton.Click
        ' Starts interactive placement of a fresh circuit entry, wrapped in a room entry editor
        ' and a drag operation with no extra argument.
        App.ApplicationWorkspace.MainForm.StartDrawingOperation(New DragEntityBase(New RoomEntryEditor(New CAD.Document.CircuitEntry()), Nothing))
    End Sub

    Private Sub AddManifoldButton_Click(sender As Object, e As EventArgs) Handles AddManifoldButton.Click
        App.ApplicationWorkspace.MainForm.StartDrawingOperation(New DragEntityBase(New ManifoldEditor(New CAD.Document.DrawingEntities.Manifold()), Nothing))
    End Sub

    Private Sub DrawCircuitGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DrawCircuitGroup.Click

        ' InputBox returns an empty string when cancelled, so the empty check below also covers
        ' cancel; the default offered is two lines.
        Dim strInput = InputBox("Enter the number of lines to draw simultaneously:", "Circuit Group Tool", "2")
        If strInput <> String.Empty AndAlso IsNumeric(strInput) Then
            Dim numPropagations As Integer
            ' IsNumeric accepts "2.5", but Integer.TryParse rejects it, so nothing starts; "0" or
            ' "-1" fail the positive test. For example, "3" starts a group operation drawing three
            ' lines.
            If Integer.TryParse(strInput, numPropagations) AndAlso strInput > 0 Then
                App.ApplicationWorkspace.MainForm.StartDrawingOperation(New DrawCircuitGroupOperation(numPropagations))
            End If
        End If
    End Sub

    Private Sub CounterflowButtonItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CounterflowButtonItem1.Click
        ' Counterflow drawing always starts with a fixed argument of 2.
        App.ApplicationWorkspace.MainForm.StartDrawingOperation(New DrawCounterflowCircuitOperation(2))
    End Sub

    Private Sub ClearRoomButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearRoomButton.Click
        Dim cmd As New ClearRoomCircuitsCommand()
        cmd.Execute()
    End Sub

    Private Sub RotateCWButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RotateCWButton.Click
        Dim cmd As New CircuitRotateCWCommand()
        cmd.Execute()
    End Sub

    Private Sub RotateCCWButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RotateCCWButton.Click
        Dim cmd As New CircuitRotateCCWCommand()
        cmd.Execute()
    End Sub

    Private Sub LayoutSettingsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayoutSettingsButton.Click
        Dim cmd As New CircuitLayoutSettingsCommand()
        cmd.Execute()
    End Sub

    Private Sub RefreshButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshButton.Click
        Dim cmd As New CircuitsRefreshCommand()
        cmd.Execute()
    End Sub

    ''' <summary>
    ''' Returns the selected radiant areas plus the room of each selected circuit entry. The
    ''' Contains check keeps each room once: one room selected plus two entries, one in it and one
    ''' elsewhere, yields two rooms. Entries with no room are skipped.
    ''' </summary>
    Private Function GetSelectedRoomEntities() As CAD.Document.EntityCollection
        Dim rooms = App.AW.CurrentDocument.SelectedObjects.FilterByInterface(GetType(CAD.Document.IRadiantArea))
        Dim circuitEntries = App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(CAD.Document.CircuitEntry))
        Dim circuits = App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(CAD.Document.DrawingEntities.Circuit))
        For Each ent As CAD.Document.CircuitEntry In circuitEntries
            If ent.Room IsNot Nothing AndAlso Not rooms.Contains(ent.Room) Then
                rooms.Add(ent.Room)
            End If
        Next
        Return rooms
    End Function


    Private Sub CalculateButton_Click(sender As Object, e As EventArgs) Handles CalculateButton.Click
        Dim cmd As New UpdateRadiantCalculationsCommand
        cmd.Execute()
    End Sub

#If CADAPP = "Belderio.HeatCAD" Then
    ''' <summary>
    ''' Compiled only when the CADAPP build constant matches; the sidebar's tree is refreshed before
    ''' it is shown in the properties area.
    ''' </summary>
    Private Sub SettingsButton_Click(sender As Object, e As EventArgs)
        Dim wSidebar As New WaterTempSideBar
        wSidebar.UpdateTree()
        App.AW.MainForm.ShowPropertiesSideBar(wSidebar)
    End Sub
#End If

    Private Sub m_InnerSpacingCombo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles m_InnerSpacingCombo.KeyDown
        ' Enter forces validation so typed spacing is committed through the Validating handler at
        ' once; marking it handled stops further processing of the key.
        If e.KeyCode = Keys.Enter Then
            Me.ValidateChildren()
            e.Handled = True
        End If
    End Sub

    Private Sub m_InnerSpacingCombo_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles m_InnerSpacingCombo.SelectionChangeCommitted
        ' SelectionChangeCommitted is raised by user picks only, not by the programmatic
        ' SelectedItem assignment in InitUnitLabels, so rebuilding the list does not write back to
        ' the document.
        App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing = MeasureInputTemplates.GenericCircuitSpacingTemplate.Parse(m_InnerSpacingCombo.SelectedItem)
    End Sub

    Private Sub m_InnerSpacingCombo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles m_InnerSpacingCombo.Validating
        Try
            ' Parses the free text; any parse failure is caught and leaves the previous spacing
            ' unchanged, and Cancel is never set, so focus can always leave the box.
            App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing = MeasureInputTemplates.GenericCircuitSpacingTemplate.Parse(m_InnerSpacingCombo.Text)
        Catch
        End Try

    End Sub

    Private Sub DrawArea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrawArea.Click
        Dim cmd As New SplitRoomIntoCircuitAreasCommand()
        cmd.Execute()
    End Sub

    Private Sub DrawRoomButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrawRoomButton.Click
        App.AW.MainForm.StartDrawingOperation(New DrawRoomOperation())
    End Sub


    Private Sub CircuitReserveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CircuitReserveButton.Click
        App.AW.MainForm.StartDrawingOperation(New DrawCircuitReserveOperation())
    End Sub


    Private Sub DrawJoistPairButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrawJoistPairButton.Click
        App.AW.MainForm.StartDrawingOperation(New DrawJoistCircuitPairOperation())
    End Sub

    Private Sub OnSpacingChanged(sender As Object, e As EventArgs) Handles m_RadiantSettings.CircuitDrawSpacingChanged
        ' Reformats the document's current spacing into the combo text; the value is read through
        ' the workspace rather than from the sender.
        SpacingComboBox.ControlText = MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing)

    End Sub

    Private Sub App_DocumentClosed(sender As Object, e As DocumentEventArgs) Handles m_App.DocumentClosed
        ' Clearing the WithEvents field detaches OnSpacingChanged from the defaults of the closed
        ' document.
        m_RadiantSettings = Nothing
    End Sub

    Private Sub App_DocumentOpened(sender As Object, e As DocumentEventArgs) Handles m_App.CurrentDrawingChanged
        ' Also bound to CurrentDrawingChanged; the defaults are captured again only on the next
        ' visibility change.
        m_RadiantSettings = Nothing

    End Sub

    Private Sub App_NewDocumentCreated(sender As Object, e As DocumentEventArgs) Handles m_App.NewDocumentCreated
        m_RadiantSettings = Nothing

    End Sub

    Private Sub MirrorButton_Click(sender As Object, e As EventArgs) Handles MirrorButton.Click
        Dim cmd As New CircuitsMirrorCommand()
        cmd.Execute()
    End Sub

    Private Sub ConnetToManifoldButton_Click(sender As Object, e As EventArgs) Handles ConnetToManifoldButton.Click
        Dim cmd As New ConnectToManifoldCommand()
        cmd.Execute()
    End Sub

    Private Sub LayoutGalleryButton_Click(sender As Object, e As EventArgs) Handles LayoutGalleryButton.Click
        Dim cmd As New CircuitLayoutGalleryCommand()
        cmd.Execute()
    End Sub

    Private Sub EditCircuitAreasButton_Click(sender As Object, e As EventArgs) Handles EditCircuitAreasButton.Click
        ' Any active drawing operation is cancelled before switching to the circuit area editing
        ' view.
        App.AW.MainForm.CancelDrawingOperation()
        App.AW.MainForm.ShowViewByName("EDITCIRCUITAREAS")
    End Sub

    Private Sub CircuitFlowButton_Click(sender As Object, e As EventArgs) Handles CircuitFlowButton.Click
        Dim cmd As New CircuitAutoFlowDirectionCommand()
        cmd.Execute()
    End Sub

    ''' <summary>
    ''' Auto-implemented storage for layout data the palette host reads and writes.
    ''' </summary>
    Private Property LayoutData As String Implements IToolPalette.LayoutData

    Private ReadOnly Property DefaultWidth As Integer Implements IToolPalette.DefaultWidth
        Get
            ' The default width reported is simply the control's present width.
            Return Me.Width
        End Get
    End Property

    Private ReadOnly Property Image As Image Implements IToolPalette.Image
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property ID As String Implements IToolPalette.ID
        Get
            ' Fixed identifier the host uses to tell this palette apart from others.
            Return "CIRCUITDRAWING"
        End Get
    End Property


    Private ReadOnly Property Title As String Implements IToolPalette.Title
        Get
            Return "Circuit Drawing"
        End Get
    End Property

    Private ReadOnly Property Control As Control Implements IToolPalette.Control
        Get
            Return Me

        End Get
    End Property

    Public Sub Disable() Implements IToolPalette.Disable

    End Sub

    Public Sub Enable() Implements IToolPalette.Enable

    End Sub

    Private Sub MoreToolsButton_Click(sender As Object, e As EventArgs) Handles OtherToolsButton.Click

    End Sub

    Private Sub InsertCircuitAreaJog_Click(sender As Object, e As EventArgs) Handles InsertCircuitAreaJog.Click
        App.AW.MainForm.StartDrawingOperation(New InsertCircuitAreaJogOperation)
    End Sub

    Private Sub DrawBelowFloorButton_Click(sender As Object, e As EventArgs) Handles DrawBelowFloorButton.Click
        Dim cmd As New DrawCircuitOperation()
        ' The below-panel mode is set on the operation before it is handed to the main form.
        cmd.DrawMode = CircuitDrawMode.BelowPanel
        App.ApplicationWorkspace.MainForm.StartDrawingOperation(cmd)
    End Sub
End Class
