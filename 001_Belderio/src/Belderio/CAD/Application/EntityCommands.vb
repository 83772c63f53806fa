Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application.Snap

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' A control that shows and edits the properties of an entity or of several.
    ''' </summary>
    Public Interface IEntityPropertyControl
        ''' <summary>The caption of the dialog or side bar showing the control.</summary>
        ReadOnly Property Title As String
        ''' <summary>Fills the control from entity.</summary>
        Sub Initialize(ByVal entity As CADEntity)
        ''' <summary>Fills the control from entities (the values they share).</summary>
        Sub Initialize(ByVal entities As EntityCollection)
        ''' <summary>Writes the control's values into the entities (within the caller's transaction).</summary>
        Sub DoUpdate()
        ''' <summary>Shows the entities' current values again (after they changed outside the control).</summary>
        Sub RefreshDisplay()
    End Interface

    ''' <summary>How an entity is placed by a move or copy operation.</summary>
    Public Enum MoveCopyMode
        ''' <summary>The entity itself is moved.</summary>
        Move = 0
        ''' <summary>A copy is placed and the entity stays.</summary>
        Copy = 1
    End Enum

    ''' <summary>How the constraint line of a move is made.</summary>
    Public Enum SnapConstraintType
        ''' <summary>Along the X axis through the base point.</summary>
        XAxis
        ''' <summary>Along the Y axis through the base point.</summary>
        YAxis
        ''' <summary>Parallel to an edge picked, through the base point.</summary>
        Aligned
        ''' <summary>Perpendicular to an edge picked, through the base point.</summary>
        Perpendicular
    End Enum

    ''' <summary>
    ''' Sets the constraint line of the snap data of a move: along an axis at once, or parallel or
    ''' perpendicular to the snap vector picked next; always through the base point (the point last
    ''' pressed in the drawing).
    ''' </summary>
    Public Class SelectConstraintOperation
        Inherits DrawingOperationBase

        Private ReadOnly m_Type As SnapConstraintType
        Private ReadOnly m_SnapData As SnapData
        Private ReadOnly m_BasePoint As PointG

        Public Sub New(ByVal type As SnapConstraintType, ByVal snapData As SnapData)
            m_Type = type
            m_SnapData = snapData
            m_BasePoint = App.AW.LastMouseDownPoint.Clone()
        End Sub

        Public Overrides ReadOnly Property OperationText As String
            Get
                Return "Select Constraint"
            End Get
        End Property

        Public Overrides Sub Start()
            MyBase.Start()
            Select Case m_Type
                Case SnapConstraintType.XAxis
                    SetConstraint(0)
                Case SnapConstraintType.YAxis
                    SetConstraint(Math.PI / 2)
                Case Else
                    RaiseEventInstruction("Pick the edge to align with.")
            End Select
        End Sub

        Private Sub SetConstraint(ByVal angleRadians As Double)
            m_SnapData.ConstraintVector = New Vector(m_BasePoint.Clone(), m_BasePoint.OffsetPolar(1, angleRadians))
            RaiseEventDone()
        End Sub

        ''' <summary>A press near a snap vector takes it as the edge; elsewhere nothing happens.</summary>
        Public Overrides Sub MouseDown(ByVal button As MouseButtons, ByVal x As Long, ByVal y As Long, ByVal wx As Double, ByVal wy As Double)
            If button <> MouseButtons.Left Then Exit Sub
            Dim p As New PointG(wx, wy)
            Dim edge As Vector = Nothing
            Dim best = SnapCalculator.CurrentWorldSnapSize()
            For Each v As Vector In m_SnapData.SnapVectors
                Dim d = v.DistanceToPoint(p)
                If d < best Then
                    best = d
                    edge = v
                End If
            Next
            If edge Is Nothing OrElse edge.IsZeroLength Then Exit Sub
            Dim angle = edge.AngleRadians
            If m_Type = SnapConstraintType.Perpendicular Then angle += Math.PI / 2
            SetConstraint(angle)
        End Sub
    End Class

    ''' <summary>Starts an operation in the drawing; on top of the running one when asked.</summary>
    Public Class StartOperationCommand
        Inherits CommandBase

        Private ReadOnly m_Operation As DrawingOperationBase
        Private ReadOnly m_Text As String
        Private ReadOnly m_AsSubOperation As Boolean

        Public Sub New(ByVal operation As DrawingOperationBase, ByVal text As String, Optional ByVal asSubOperation As Boolean = False)
            m_Operation = operation
            m_Text = text
            m_AsSubOperation = asSubOperation
        End Sub

        Public Overrides ReadOnly Property Text As String
            Get
                Return m_Text
            End Get
        End Property

        Public Overrides Function CanExecute() As Boolean
            Return App.AW.MainForm IsNot Nothing
        End Function

        Public Overrides Sub Execute()
            App.AW.HidePopup()
            If m_AsSubOperation Then
                App.AW.MainForm.StartSubDrawingOperation(m_Operation)
            Else
                App.AW.MainForm.StartDrawingOperation(m_Operation)
            End If
        End Sub
    End Class

    ''' <summary>Shows or hides the labels of the selected entities, in one undo step.</summary>
    Public MustInherit Class EntityLabelCommandBase
        Inherits CommandBase

        ''' <summary>True shows the labels, False hides them.</summary>
        Protected MustOverride ReadOnly Property ShowLabel As Boolean

        ''' <summary>Runnable when a selected entity's label is not yet as wanted.</summary>
        Public Overrides Function CanExecute() As Boolean
            Return Targets().Any()
        End Function

        Private Function Targets() As IEnumerable(Of CADEntity)
            Return App.AW.SelectedEntities.Cast(Of CADEntity)().Where(Function(e) e.Label IsNot Nothing AndAlso e.Label.Visible <> ShowLabel)
        End Function

        Public Overrides Sub Execute()
            Dim entities = Targets().ToList()
            If entities.Count = 0 Then Exit Sub
            App.AW.BeginTransaction(Text)
            For Each entity In entities
                entity.OpenForWrite()
                entity.Label.Visible = ShowLabel
            Next
            App.AW.CommitTransaction()
        End Sub
    End Class

    ''' <summary>Shows the labels of the selected entities.</summary>
    Public Class EntityShowLabelCommand
        Inherits EntityLabelCommandBase

        Protected Overrides ReadOnly Property ShowLabel As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property Text As String
            Get
                Return "Show Label"
            End Get
        End Property
    End Class

    ''' <summary>Hides the labels of the selected entities.</summary>
    Public Class EntityHideLabelCommand
        Inherits EntityLabelCommandBase

        Protected Overrides ReadOnly Property ShowLabel As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property Text As String
            Get
                Return "Hide Label"
            End Get
        End Property
    End Class

    ''' <summary>Deletes one entity, in one undo step.</summary>
    Public Class DeleteEntityCommand
        Inherits CommandBase

        Private ReadOnly m_Entity As CADEntity
        Private ReadOnly m_Text As String

        Public Sub New(ByVal entity As CADEntity, Optional ByVal text As String = "Delete")
            m_Entity = entity
            m_Text = text
        End Sub

        Public Overrides ReadOnly Property Text As String
            Get
                Return m_Text
            End Get
        End Property

        ''' <summary>Runnable while the entity is in a drawing.</summary>
        Public Overrides Function CanExecute() As Boolean
            Return m_Entity IsNot Nothing AndAlso m_Entity.ParentDrawing IsNot Nothing
        End Function

        Public Overrides Sub Execute()
            If Not CanExecute() Then Exit Sub
            App.AW.BeginTransaction(m_Text)
            m_Entity.Delete()
            App.AW.CommitTransaction()
            App.AW.SelectedEntities.Remove(m_Entity)
        End Sub
    End Class

    ''' <summary>Deletes the selected entities, in one undo step.</summary>
    Public Class DrawingDeleteCommand
        Inherits CommandBase

        Private ReadOnly m_Text As String

        Public Sub New(Optional ByVal text As String = "Delete")
            m_Text = text
        End Sub

        Public Overrides ReadOnly Property Text As String
            Get
                Return m_Text
            End Get
        End Property

        Public Overrides ReadOnly Property Shortcut As DevComponents.DotNetBar.eShortcut
            Get
                Return DevComponents.DotNetBar.eShortcut.Del
            End Get
        End Property

        Public Overrides Function CanExecute() As Boolean
            Return App.AW.SelectedEntities.Count > 0
        End Function

        Public Overrides Sub Execute()
            Dim entities = App.AW.SelectedEntities.Cast(Of CADEntity)().ToList()
            If entities.Count = 0 Then Exit Sub
            App.AW.BeginTransaction(m_Text)
            For Each entity In entities
                entity.Delete()
            Next
            App.AW.CommitTransaction()
            App.AW.SelectedEntities.Clear()
        End Sub
    End Class

    ''' <summary>
    ''' Shows the properties of an entity: in its own property control when the workspace has one
    ''' for its type, else in a property grid.
    ''' </summary>
    Public Class ShowEntityPropertiesCommand
        Inherits CommandBase

        Private ReadOnly m_Entity As CADEntity
        Private ReadOnly m_Text As String

        Public Sub New(ByVal entity As CADEntity, Optional ByVal text As String = "Properties...")
            m_Entity = entity
            m_Text = text
        End Sub

        Public Overrides ReadOnly Property Text As String
            Get
                Return m_Text
            End Get
        End Property

        Public Overrides Sub Execute()
            App.AW.HidePopup()
            If m_Entities IsNot Nothing AndAlso m_Entities.Count > 1 Then ShowAllProperties() : Exit Sub
            Using dialog As New EntityPropertiesDialog
                Dim control = App.AW.GetEntityPropertiesControl(m_Entity)
                If control IsNot Nothing Then
                    dialog.ShowDialog(control, m_Entity)
                Else
                    dialog.ShowDialog(New EntityCollection From {m_Entity})
                End If
            End Using
        End Sub
    End Class

    ''' <summary>Shows the properties of an entity (as ShowEntityPropertiesCommand).</summary>
    Public Class EntityPropertiesCommand
        Inherits ShowEntityPropertiesCommand

        Public Sub New(ByVal entity As CADEntity)
            MyBase.New(entity)
        End Sub
    End Class

    ''' <summary>
    ''' A solution of a design error that runs a command (delete the circuit, show the zones ...).
    ''' </summary>
    Public Class CommandDesignErrorSolution
        Implements IDesignErrorSolution

        Private ReadOnly m_Command As ICommand
        Private ReadOnly m_Name As String

        Public Sub New(ByVal command As ICommand, Optional ByVal name As String = Nothing)
            m_Command = command
            m_Name = If(name, command.Text)
        End Sub

        Public ReadOnly Property Name As String Implements IDesignErrorSolution.Name
            Get
                Return m_Name
            End Get
        End Property

        Public ReadOnly Property Description As String Implements IDesignErrorSolution.Description
            Get
                Return m_Command.ToolTipText
            End Get
        End Property

        ''' <summary>True while the command can run.</summary>
        Public ReadOnly Property IsExecutable As Boolean Implements IDesignErrorSolution.IsExecutable
            Get
                Return m_Command.CanExecute()
            End Get
        End Property

        Public Sub Execute() Implements IDesignErrorSolution.Execute
            If m_Command.CanExecute() Then m_Command.Execute()
        End Sub
    End Class

    ''' <summary>
    ''' Shows an entity property control, or a property grid of entities, with OK and Cancel; OK
    ''' writes the values in one undo step.
    ''' </summary>
    Public Class EntityPropertiesDialog
        Inherits System.Windows.Forms.Form

        Private ReadOnly m_Host As New Panel
        Private ReadOnly m_OK As New Button
        Private ReadOnly m_Cancel As New Button
        Private m_Control As IEntityPropertyControl
        Private m_Grid As PropertyGrid
        Private m_Entities As EntityCollection

        Public Sub New()
            Me.StartPosition = FormStartPosition.CenterParent
            Me.ClientSize = New Size(460, 420)
            Me.MinimizeBox = False
            Me.MaximizeBox = False
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
            m_OK.Text = "OK"
            m_OK.DialogResult = DialogResult.OK
            m_Cancel.Text = "Cancel"
            m_Cancel.DialogResult = DialogResult.Cancel
            buttons.Controls.AddRange(New Control() {m_Cancel, m_OK})
            m_Host.Dock = DockStyle.Fill
            Me.Controls.Add(m_Host)
            Me.Controls.Add(buttons)
            Me.AcceptButton = m_OK
            Me.CancelButton = m_Cancel
        End Sub

        ''' <summary>Shows control filled from entity; OK writes its values.</summary>
        Public Overloads Function ShowDialog(ByVal control As IEntityPropertyControl, ByVal entity As CADEntity) As DialogResult
            Return ShowControl(control, New EntityCollection From {entity})
        End Function

        ' Shows control filled from entities; OK writes its values into them.
        Private Function ShowControl(ByVal control As IEntityPropertyControl, ByVal entities As EntityCollection) As DialogResult
            m_Control = control
            m_Entities = entities
            Me.Text = control.Title
            Dim c = TryCast(control, Control)
            If c IsNot Nothing Then
                ' The dialog takes the control's own size above its buttons.
                Me.ClientSize = c.Size + (Me.ClientSize - m_Host.Size)
                c.Dock = DockStyle.Fill
                m_Host.Controls.Add(c)
            End If
            Return MyBase.ShowDialog()
        End Function

        ''' <summary>
        ''' Shows the property control of the entities' type filled from them all (the Glazing
        ''' step's selected windows); entities of several types, or of one with no control, in a
        ''' property grid. OK keeps the edits as one undo step.
        ''' </summary>
        Public Overloads Function ShowDialog(ByVal entities As EntityCollection) As DialogResult
            Dim control = App.AW.GetEntityPropertiesControl(entities)
            If control IsNot Nothing Then Return ShowControl(control, entities)
            m_Entities = entities
            m_Grid = New PropertyGrid With {.Dock = DockStyle.Fill}
            m_Grid.SelectedObjects = entities.Cast(Of Object)().ToArray()
            Me.Text = "Properties"
            m_Host.Controls.Add(m_Grid)
            ' The grid writes into the entities as it edits, so the transaction spans the dialog.
            Dim inTransaction = App.AW.CurrentDocument IsNot Nothing
            If inTransaction Then
                App.AW.BeginTransaction("Edit Properties")
                For Each e As CADEntity In entities
                    e.OpenForWrite()
                Next
            End If
            Dim result = MyBase.ShowDialog()
            If inTransaction Then
                If result = DialogResult.OK Then App.AW.CommitTransaction() Else App.AW.CancelTransaction()
            End If
            Return result
        End Function

        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            MyBase.OnFormClosing(e)
            If Me.DialogResult <> DialogResult.OK OrElse m_Control Is Nothing Then Exit Sub
            If App.AW.CurrentDocument IsNot Nothing Then App.AW.BeginTransaction(Me.Text)
            For Each entity As CADEntity In m_Entities
                entity.OpenForWrite()
            Next
            m_Control.DoUpdate()
            If App.AW.CurrentDocument IsNot Nothing Then App.AW.CommitTransaction()
        End Sub
    End Class

    Partial Public Class ApplicationWorkspaceClass

        Private ReadOnly m_SelectedEntities As New EntityCollection
        Private ReadOnly m_PropertyControls As New Dictionary(Of Type, Func(Of IEntityPropertyControl))
        Private m_LastMouseDownPoint As New PointG(0, 0)

        ''' <summary>The entities selected in the drawing: the current document's selection (none without a document).</summary>
        Public ReadOnly Property SelectedEntities As EntityCollection
            Get
                If m_CurrentDocument IsNot Nothing Then Return m_CurrentDocument.SelectedObjects
                m_SelectedEntities.Clear()
                Return m_SelectedEntities
            End Get
        End Property

        ''' <summary>The drawing point last pressed in the drawing view.</summary>
        Public Property LastMouseDownPoint As PointG
            Get
                Return m_LastMouseDownPoint
            End Get
            Set(ByVal value As PointG)
                m_LastMouseDownPoint = If(value, New PointG(0, 0))
            End Set
        End Property

        ''' <summary>Makes create give the property control of entities of entityType (and its subtypes).</summary>
        Public Sub RegisterEntityPropertyControl(ByVal entityType As Type, ByVal create As Func(Of IEntityPropertyControl))
            m_PropertyControls(entityType) = create
        End Sub

        ''' <summary>
        ''' A new property control for entity, filled from it: the one registered for its type or
        ''' its nearest base type; Nothing when none is.
        ''' </summary>
        Public Function GetEntityPropertiesControl(ByVal entity As CADEntity) As IEntityPropertyControl
            If entity Is Nothing Then Return Nothing
            Dim t = entity.GetType()
            While t IsNot Nothing
                Dim create As Func(Of IEntityPropertyControl) = Nothing
                If m_PropertyControls.TryGetValue(t, create) Then
                    Dim control = create()
                    control.Initialize(entity)
                    Return control
                End If
                t = t.BaseType
            End While
            Return Nothing
        End Function

        ''' <summary>
        ''' A new property control for entities all of one type, filled from them all (a control
        ''' edits several at once): the one registered for their type or its nearest base type;
        ''' Nothing for entities of several types, or when none is registered.
        ''' </summary>
        Public Function GetEntityPropertiesControl(ByVal entities As EntityCollection) As IEntityPropertyControl
            Dim types = entities.Cast(Of Object)().Select(Function(e) e.GetType()).Distinct().ToList()
            If types.Count <> 1 Then Return Nothing
            Dim t = types(0)
            While t IsNot Nothing AndAlso Not m_PropertyControls.ContainsKey(t)
                t = t.BaseType
            End While
            If t Is Nothing Then Return Nothing
            Dim control = m_PropertyControls(t)()
            control.Initialize(entities)
            Return control
        End Function
    End Class

End Namespace
