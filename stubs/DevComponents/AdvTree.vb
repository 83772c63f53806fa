' Stands in for DevComponents DotNetBar (no registry serves it): DevComponents.AdvTree, a tree of
' nodes with cells under column headers. The nodes are the model; a WinForms TreeView shows them,
' cells beyond the first are drawn under their columns, and selection, check boxes, clicks and
' drag-and-drop between trees raise the AdvTree events with the nodes concerned.
Imports System.ComponentModel
Imports DevComponents.DotNetBar

Namespace DevComponents.AdvTree

#Region "Event arguments"

    ''' <summary>Arguments of node events: the node and what caused the event.</summary>
    Public Class AdvTreeNodeEventArgs
        Inherits EventArgs

        Public Sub New(action As eTreeAction, node As Node)
            Me.Action = action
            Me.Node = node
        End Sub

        Public ReadOnly Property Action As eTreeAction
        Public ReadOnly Property Node As Node
    End Class

    ''' <summary>Arguments of cell events (AfterCheck): the cell and what caused the event.</summary>
    Public Class AdvTreeCellEventArgs
        Inherits EventArgs

        Public Sub New(action As eTreeAction, cell As Cell)
            Me.Action = action
            Me.Cell = cell
        End Sub

        Public ReadOnly Property Action As eTreeAction
        Public ReadOnly Property Cell As Cell
        Public ReadOnly Property EventSource As eEventSource
            Get
                Return If(Action = eTreeAction.Code, eEventSource.Code, If(Action = eTreeAction.Mouse, eEventSource.Mouse, eEventSource.Keyboard))
            End Get
        End Property
    End Class

    ''' <summary>Arguments of a mouse event on a node.</summary>
    Public Class TreeNodeMouseEventArgs
        Inherits MouseEventArgs

        Public Sub New(node As Node, button As MouseButtons, clicks As Integer, delta As Integer, x As Integer, y As Integer)
            MyBase.New(button, clicks, x, y, delta)
            Me.Node = node
        End Sub

        Public ReadOnly Property Node As Node
    End Class

    ''' <summary>Arguments of NodeDragFeedback: where the dragged node would go; AllowDrop refuses it.</summary>
    Public Class TreeDragFeedbackEventArgs
        Inherits EventArgs

        Public Sub New(parentNode As Node, dragNode As Node, insertPosition As eNodeInsertPosition, effect As DragDropEffects)
            Me.ParentNode = parentNode
            Me.DragNode = dragNode
            Me.InsertPosition = insertPosition
            Me.Effect = effect
        End Sub

        Public Property ParentNode As Node
        Public ReadOnly Property DragNode As Node
        Public Property InsertPosition As eNodeInsertPosition
        Public Property Effect As DragDropEffects
        Public Property AllowDrop As Boolean = True
    End Class

    ''' <summary>Arguments of BeforeNodeDrop and AfterNodeDrop: the nodes, old and new parents.</summary>
    Public Class TreeDragDropEventArgs
        Inherits CancelEventArgs

        Public Sub New(action As eTreeAction, nodes As Node(), oldParentNode As Node, newParentNode As Node, insertPosition As Integer)
            Me.Action = action
            Me.Nodes = nodes
            Me.OldParentNode = oldParentNode
            Me.NewParentNode = newParentNode
            Me.InsertPosition = insertPosition
        End Sub

        Public ReadOnly Property Action As eTreeAction
        Public ReadOnly Property Nodes As Node()
        Public Property OldParentNode As Node
        Public Property NewParentNode As Node
        Public Property InsertPosition As Integer
        Public Property IsCopy As Boolean

        ''' <summary>The first node dropped.</summary>
        Public ReadOnly Property Node As Node
            Get
                Return If(Nodes Is Nothing OrElse Nodes.Length = 0, Nothing, Nodes(0))
            End Get
        End Property
    End Class

    Public Delegate Sub AdvTreeNodeEventHandler(sender As Object, e As AdvTreeNodeEventArgs)
    Public Delegate Sub AdvTreeCellEventHandler(sender As Object, e As AdvTreeCellEventArgs)
    Public Delegate Sub TreeNodeMouseEventHandler(sender As Object, e As TreeNodeMouseEventArgs)
    Public Delegate Sub TreeDragFeedbackEventHander(sender As Object, e As TreeDragFeedbackEventArgs)
    Public Delegate Sub TreeDragDropEventHandler(sender As Object, e As TreeDragDropEventArgs)

#End Region

#Region "Columns"

    ''' <summary>Width of a column: absolute pixels, or when that is 0 a percentage of the tree width.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ColumnWidth
        Public Property Absolute As Integer = 100
        Public Property Relative As Integer
        ''' <summary>
        ''' AutoSize is only stored and GetWidth never reads it, so a column is not sized to its
        ''' content as it is in the library.
        ''' </summary>
        Public Property AutoSize As Boolean

        ''' <summary>Pixels of the column in a tree of a width.</summary>
        Public Function GetWidth(treeWidth As Integer) As Integer
            If Absolute > 0 Then Return Absolute
            Return Math.Max(10, treeWidth * Relative \ 100)
        End Function
    End Class

    ''' <summary>A column of an AdvTree.</summary>
    Public Class ColumnHeader
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        Public Property Text As String = ""
        Public Property Name As String = ""
        Public Property DataFieldName As String = ""
        Public Property Tag As Object
        Public Property Visible As Boolean = True
        Public Property Editable As Boolean = True
        Public Property SortingEnabled As Boolean = True
        Public Property StyleNormal As String = ""
        Public Property CellsBackColor As Color = Color.Empty

        ''' <summary>Width of the column.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Width As New ColumnWidth
    End Class

    ''' <summary>Columns of a tree or of the child nodes of a node.</summary>
    Public Class ColumnHeaderCollection
        Inherits CollectionBase

        Friend Owner As AdvTree

        ''' <summary>Adds a column.</summary>
        Public Function Add(column As ColumnHeader) As Integer
            Return List.Add(column)
        End Function

        ''' <summary>Adds columns in order.</summary>
        Public Sub AddRange(columns As ColumnHeader())
            For Each c In columns
                List.Add(c)
            Next
        End Sub

        ''' <summary>Inserts a column at an index.</summary>
        Public Sub Insert(index As Integer, column As ColumnHeader)
            List.Insert(index, column)
        End Sub

        ''' <summary>Removes a column.</summary>
        Public Sub Remove(column As ColumnHeader)
            List.Remove(column)
        End Sub

        ''' <summary>The column at an index.</summary>
        Default Public ReadOnly Property Item(index As Integer) As ColumnHeader
            Get
                Return CType(List(index), ColumnHeader)
            End Get
        End Property

        Protected Overrides Sub OnInsertComplete(index As Integer, value As Object)
            If Owner IsNot Nothing Then Owner.ColumnsChanged()
        End Sub

        Protected Overrides Sub OnRemoveComplete(index As Integer, value As Object)
            If Owner IsNot Nothing Then Owner.ColumnsChanged()
        End Sub

        Protected Overrides Sub OnClearComplete()
            If Owner IsNot Nothing Then Owner.ColumnsChanged()
        End Sub
    End Class

#End Region

#Region "Cells"

    ''' <summary>Images of a cell.</summary>
    Public Class CellImages
        Private ReadOnly m_Cell As Cell
        Private m_Image As Image

        Friend Sub New(cell As Cell)
            m_Cell = cell
        End Sub

        ''' <summary>
        ''' ImageIndex is only stored: the tree here has no ImageList property, so only Image is
        ''' drawn, whereas the library's tree also shows the image at ImageIndex from its image
        ''' list.
        ''' </summary>
        Public Property ImageIndex As Integer = -1

        ''' <summary>The image shown before the text.</summary>
        Public Property Image As Image
            Get
                Return m_Image
            End Get
            Set(value As Image)
                m_Image = value
                m_Cell.Changed()
            End Set
        End Property
    End Class

    ''' <summary>A cell of a node: the first is the node's own text, the others are shown under the columns.</summary>
    Public Class Cell
        Inherits Component

        Private m_Text As String = ""
        Private m_Checked As Boolean
        Private m_HostedControl As Control
        Friend m_Parent As Node

        Public Sub New()
            Images = New CellImages(Me)
        End Sub

        Public Sub New(text As String)
            Me.New()
            m_Text = If(text, "")
        End Sub

        Public Sub New(text As String, styleNormal As ElementStyle)
            Me.New(text)
            Me.StyleNormal = styleNormal
        End Sub

        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property Value As Object
        ''' <summary>
        ''' Editable, Enabled, StyleNormal, StyleSelected, TextDisplayFormat and Tooltip of a cell
        ''' are never read when drawing, and no in-place editor exists, so cells here cannot be
        ''' edited and show no style or tooltip.
        ''' </summary>
        Public Property Editable As Boolean = True
        Public Property Enabled As Boolean = True
        ''' <summary>
        ''' Only the first cell's check box appears, through the TreeView's check boxes; cells
        ''' beyond the first never draw one, unlike the library, which can show a check box in any
        ''' cell.
        ''' </summary>
        Public Property CheckBoxVisible As Boolean
        Public Property StyleNormal As ElementStyle
        Public Property StyleSelected As ElementStyle
        Public Property TextDisplayFormat As String = ""
        Public Property Tooltip As String = ""
        Public ReadOnly Property Images As CellImages

        ''' <summary>The node that holds the cell.</summary>
        Public ReadOnly Property Parent As Node
            Get
                Return m_Parent
            End Get
        End Property

        ''' <summary>Text shown.</summary>
        Public Property Text As String
            Get
                Return m_Text
            End Get
            Set(value As String)
                m_Text = If(value, "")
                Changed()
            End Set
        End Property

        ''' <summary>Check state.</summary>
        Public Property Checked As Boolean
            Get
                Return m_Checked
            End Get
            Set(value As Boolean)
                m_Checked = value
                Changed()
            End Set
        End Property

        ''' <summary>A control shown in the cell's place.</summary>
        Public Property HostedControl As Control
            Get
                Return m_HostedControl
            End Get
            Set(value As Control)
                If m_HostedControl IsNot Nothing AndAlso m_HostedControl.Parent IsNot Nothing Then m_HostedControl.Parent.Controls.Remove(m_HostedControl)
                m_HostedControl = value
                Changed()
            End Set
        End Property

        Friend Sub Changed()
            If m_Parent IsNot Nothing Then m_Parent.Changed()
        End Sub

        Public Overrides Function ToString() As String
            Return m_Text
        End Function
    End Class

    ''' <summary>The cells of a node.</summary>
    Public Class CellCollection
        Inherits CollectionBase

        Private ReadOnly m_Owner As Node

        Friend Sub New(owner As Node)
            m_Owner = owner
        End Sub

        ''' <summary>Adds a cell.</summary>
        Public Function Add(cell As Cell) As Integer
            Return List.Add(cell)
        End Function

        ''' <summary>Adds cells in order.</summary>
        Public Sub AddRange(cells As Cell())
            For Each c In cells
                List.Add(c)
            Next
        End Sub

        ''' <summary>Inserts a cell.</summary>
        Public Sub Insert(index As Integer, cell As Cell)
            List.Insert(index, cell)
        End Sub

        ''' <summary>Removes a cell.</summary>
        Public Sub Remove(cell As Cell)
            List.Remove(cell)
        End Sub

        ''' <summary>Index of a cell.</summary>
        Public Function IndexOf(cell As Cell) As Integer
            Return List.IndexOf(cell)
        End Function

        ''' <summary>The cell at an index.</summary>
        Default Public ReadOnly Property Item(index As Integer) As Cell
            Get
                Return CType(List(index), Cell)
            End Get
        End Property

        ''' <summary>The cell with a name, or Nothing.</summary>
        Default Public ReadOnly Property Item(name As String) As Cell
            Get
                Return InnerList.Cast(Of Cell)().FirstOrDefault(Function(c) c.Name = name)
            End Get
        End Property

        Protected Overrides Sub OnInsertComplete(index As Integer, value As Object)
            CType(value, Cell).m_Parent = m_Owner
            m_Owner.Changed()
        End Sub

        Protected Overrides Sub OnRemoveComplete(index As Integer, value As Object)
            CType(value, Cell).m_Parent = Nothing
            m_Owner.Changed()
        End Sub

        Protected Overrides Sub OnValidate(value As Object)
            If Not TypeOf value Is Cell Then Throw New ArgumentException("A cell is expected.")
        End Sub
    End Class

#End Region

#Region "Nodes"

    ''' <summary>Child nodes of a node or the top nodes of a tree.</summary>
    Public Class NodeCollection
        Inherits CollectionBase

        Private ReadOnly m_OwnerNode As Node
        Private ReadOnly m_OwnerTree As AdvTree
        Private ReadOnly m_Owning As Boolean

        ''' <summary>A plain list of nodes that does not own them (selections and the like).</summary>
        Public Sub New()
        End Sub

        Friend Sub New(owner As Node)
            m_OwnerNode = owner
            m_Owning = True
        End Sub

        Friend Sub New(owner As AdvTree)
            m_OwnerTree = owner
            m_Owning = True
        End Sub

        ''' <summary>Adds a node.</summary>
        Public Function Add(node As Node) As Integer
            Return List.Add(node)
        End Function

        ''' <summary>Adds nodes in order.</summary>
        Public Sub AddRange(nodes As Node())
            For Each n In nodes
                List.Add(n)
            Next
        End Sub

        ''' <summary>Inserts a node at an index.</summary>
        Public Sub Insert(index As Integer, node As Node)
            List.Insert(index, node)
        End Sub

        ''' <summary>Removes a node.</summary>
        Public Sub Remove(node As Node)
            If List.Contains(node) Then List.Remove(node)
        End Sub

        ''' <summary>True when the node is held.</summary>
        Public Function Contains(node As Node) As Boolean
            Return List.Contains(node)
        End Function

        ''' <summary>Index of a node, -1 if absent.</summary>
        Public Function IndexOf(node As Node) As Integer
            Return List.IndexOf(node)
        End Function

        ''' <summary>The node at an index.</summary>
        Default Public ReadOnly Property Item(index As Integer) As Node
            Get
                Return CType(List(index), Node)
            End Get
        End Property

        ''' <summary>The node with a name, or Nothing.</summary>
        Default Public ReadOnly Property Item(name As String) As Node
            Get
                Return InnerList.Cast(Of Node)().FirstOrDefault(Function(n) n.Name = name)
            End Get
        End Property

        ''' <summary>The nodes with a name, searched through child nodes too when searchAllChildren.</summary>
        Public Function Find(name As String, searchAllChildren As Boolean) As Node()
            Dim result As New List(Of Node)
            For Each n As Node In InnerList
                If n.Name = name Then result.Add(n)
                If searchAllChildren Then result.AddRange(n.Nodes.Find(name, True))
            Next
            Return result.ToArray()
        End Function

        ''' <summary>The nodes as an array.</summary>
        Public Function ToArray() As Node()
            Return InnerList.Cast(Of Node)().ToArray()
        End Function

        Friend ReadOnly Property Tree As AdvTree
            Get
                If m_OwnerTree IsNot Nothing Then Return m_OwnerTree
                If m_OwnerNode IsNot Nothing Then Return m_OwnerNode.TreeControl
                Return Nothing
            End Get
        End Property

        Protected Overrides Sub OnInsert(index As Integer, value As Object)
            If Not m_Owning Then Return
            Dim n = CType(value, Node)
            ' A node belongs to one collection: it leaves the one it was in.
            If n.m_Collection IsNot Nothing AndAlso n.m_Collection IsNot Me Then n.m_Collection.Remove(n)
        End Sub

        Protected Overrides Sub OnInsertComplete(index As Integer, value As Object)
            If Not m_Owning Then Return
            Dim n = CType(value, Node)
            n.m_Parent = m_OwnerNode
            n.m_Tree = m_OwnerTree
            n.m_Collection = Me
            Dim t = Tree
            If t IsNot Nothing Then t.NodesChanged()
        End Sub

        Protected Overrides Sub OnRemoveComplete(index As Integer, value As Object)
            If Not m_Owning Then Return
            Dim n = CType(value, Node)
            Dim t = Tree
            n.m_Parent = Nothing
            n.m_Tree = Nothing
            n.m_Collection = Nothing
            If t IsNot Nothing Then
                If t.SelectedNodeInternal Is n OrElse (t.SelectedNodeInternal IsNot Nothing AndAlso t.SelectedNodeInternal.IsChildOf(n)) Then t.SelectedNode = Nothing
                t.NodesChanged()
            End If
        End Sub

        Protected Overrides Sub OnClear()
            If Not m_Owning Then Return
            For Each n As Node In InnerList
                n.m_Parent = Nothing
                n.m_Tree = Nothing
                n.m_Collection = Nothing
            Next
        End Sub

        Protected Overrides Sub OnClearComplete()
            If Not m_Owning Then Return
            Dim t = Tree
            If t IsNot Nothing Then
                t.SelectedNode = Nothing
                t.NodesChanged()
            End If
        End Sub
    End Class

    ''' <summary>A node of an AdvTree: cells, child nodes, check box, image and state.</summary>
    Public Class Node
        Inherits Component

#Region "Fields"
        Friend m_Parent As Node
        Friend m_Tree As AdvTree
        Friend m_Collection As NodeCollection
        Friend m_View As TreeNode
        Private ReadOnly m_Nodes As NodeCollection
        Private ReadOnly m_Cells As CellCollection
        Private m_Expanded As Boolean
        Private m_Visible As Boolean = True
#End Region

        Public Sub New()
            m_Nodes = New NodeCollection(Me)
            m_Cells = New CellCollection(Me)
            m_Cells.Add(New Cell())
        End Sub

        Public Sub New(text As String)
            Me.New()
            Me.Text = text
        End Sub

        Public Sub New(text As String, style As ElementStyle)
            Me.New(text)
            Me.Style = style
        End Sub

        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property DataKey As Object
        Public Property Editable As Boolean = True
        Public Property Enabled As Boolean = True
        ''' <summary>
        ''' Selectable is stored but never consulted: SelectNode and the TreeView select such a node
        ''' anyway, whereas the library's tree refuses to select a node whose Selectable is False.
        ''' </summary>
        Public Property Selectable As Boolean = True
        Public Property DragDropEnabled As Boolean = True
        Public Property FullRowBackground As Boolean
        ''' <summary>
        ''' ExpandVisibility is only stored; the TreeView shows an expand button exactly when a node
        ''' has visible child nodes, while the library applies the chosen setting.
        ''' </summary>
        Public Property ExpandVisibility As eNodeExpandVisibility
        Public Property Style As ElementStyle
        Public Property StyleSelected As ElementStyle
        Public Property Tooltip As String = ""
        ''' <summary>
        ''' ImageExpanded and StyleSelected are never read, so an expanded or selected node keeps
        ''' its ordinary image and style here.
        ''' </summary>
        Public Property ImageExpanded As Image
        ''' <summary>Columns of the child nodes.</summary>
        Public ReadOnly Property NodesColumns As New ColumnHeaderCollection
        Public Property NodesColumnsHeaderVisible As Boolean = True

        ''' <summary>The child nodes.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Nodes As NodeCollection
            Get
                Return m_Nodes
            End Get
        End Property

        ''' <summary>The cells; the first holds the node's text.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Cells As CellCollection
            Get
                Return m_Cells
            End Get
        End Property

        ''' <summary>Text of the first cell.</summary>
        Public Property Text As String
            Get
                Return If(m_Cells.Count > 0, m_Cells(0).Text, "")
            End Get
            Set(value As String)
                If m_Cells.Count = 0 Then m_Cells.Add(New Cell)
                m_Cells(0).Text = value
            End Set
        End Property

        ''' <summary>Image of the first cell.</summary>
        Public Property Image As Image
            Get
                Return If(m_Cells.Count > 0, m_Cells(0).Images.Image, Nothing)
            End Get
            Set(value As Image)
                m_Cells(0).Images.Image = value
            End Set
        End Property

        ''' <summary>Check state of the first cell.</summary>
        Public Property Checked As Boolean
            Get
                Return m_Cells(0).Checked
            End Get
            Set(value As Boolean)
                m_Cells(0).Checked = value
            End Set
        End Property

        ''' <summary>Whether the first cell shows a check box.</summary>
        Public Property CheckBoxVisible As Boolean
            Get
                Return m_Cells(0).CheckBoxVisible
            End Get
            Set(value As Boolean)
                m_Cells(0).CheckBoxVisible = value
                NodesChangedInTree()
            End Set
        End Property

        ''' <summary>Whether the child nodes are shown.</summary>
        Public Property Expanded As Boolean
            Get
                Return m_Expanded
            End Get
            Set(value As Boolean)
                If value = m_Expanded Then Return
                m_Expanded = value
                If m_View IsNot Nothing Then
                    If value Then m_View.Expand() Else m_View.Collapse()
                End If
            End Set
        End Property

        ''' <summary>Whether the node is shown.</summary>
        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                If value = m_Visible Then Return
                m_Visible = value
                NodesChangedInTree()
            End Set
        End Property

        ''' <summary>The parent node, Nothing for a top node.</summary>
        Public ReadOnly Property Parent As Node
            Get
                Return m_Parent
            End Get
        End Property

        ''' <summary>The tree that shows the node.</summary>
        Public ReadOnly Property TreeControl As AdvTree
            Get
                Dim n = Me
                Do While n.m_Parent IsNot Nothing
                    n = n.m_Parent
                Loop
                Return n.m_Tree
            End Get
        End Property

        ''' <summary>Depth: 0 for a top node.</summary>
        Public ReadOnly Property Level As Integer
            Get
                Dim l = 0, n = m_Parent
                Do While n IsNot Nothing
                    l += 1
                    n = n.m_Parent
                Loop
                Return l
            End Get
        End Property

        ''' <summary>Index in the collection that holds the node.</summary>
        Public ReadOnly Property Index As Integer
            Get
                Return If(m_Collection Is Nothing, -1, m_Collection.IndexOf(Me))
            End Get
        End Property

        ''' <summary>True when the node has child nodes.</summary>
        Public ReadOnly Property HasChildNodes As Boolean
            Get
                Return m_Nodes.Count > 0
            End Get
        End Property

        ''' <summary>The next node of the same parent, or Nothing.</summary>
        Public ReadOnly Property NextNode As Node
            Get
                Dim i = Index
                Return If(i < 0 OrElse i + 1 >= m_Collection.Count, Nothing, m_Collection(i + 1))
            End Get
        End Property

        ''' <summary>The previous node of the same parent, or Nothing.</summary>
        Public ReadOnly Property PrevNode As Node
            Get
                Dim i = Index
                Return If(i <= 0, Nothing, m_Collection(i - 1))
            End Get
        End Property

        ''' <summary>True when the node is the tree's selected node or among its selected nodes.</summary>
        Public ReadOnly Property IsSelected As Boolean
            Get
                Dim t = TreeControl
                Return t IsNot Nothing AndAlso t.SelectedNodes.Contains(Me)
            End Get
        End Property

        ''' <summary>True when this node is below another.</summary>
        Public Function IsChildOf(node As Node) As Boolean
            Dim n = m_Parent
            Do While n IsNot Nothing
                If n Is node Then Return True
                n = n.m_Parent
            Loop
            Return False
        End Function

        ''' <summary>Removes the node from its parent or tree.</summary>
        Public Sub Remove()
            If m_Collection IsNot Nothing Then m_Collection.Remove(Me)
        End Sub

        ''' <summary>Shows the child nodes.</summary>
        Public Sub Expand()
            Expanded = True
        End Sub

        ''' <summary>Hides the child nodes.</summary>
        Public Sub Collapse()
            Expanded = False
        End Sub

        ''' <summary>Expands this node and every node below.</summary>
        Public Sub ExpandAll()
            Expanded = True
            For Each n As Node In m_Nodes
                n.ExpandAll()
            Next
        End Sub

        ''' <summary>Collapses this node and every node below.</summary>
        Public Sub CollapseAll()
            For Each n As Node In m_Nodes
                n.CollapseAll()
            Next
            Expanded = False
        End Sub

        ''' <summary>Expands the parents and scrolls the node into view.</summary>
        Public Sub EnsureVisible()
            Dim p = m_Parent
            Do While p IsNot Nothing
                p.Expanded = True
                p = p.m_Parent
            Loop
            If m_View IsNot Nothing Then m_View.EnsureVisible()
        End Sub

        ''' <summary>A copy of the node and its cells, without child nodes.</summary>
        Public Function Copy() As Node
            Dim c As New Node With {.Name = Name, .Tag = Tag, .DataKey = DataKey, .Style = Style, .Tooltip = Tooltip, .Editable = Editable, .Enabled = Enabled, .DragDropEnabled = DragDropEnabled, .ExpandVisibility = ExpandVisibility}
            c.Cells.Clear()
            For Each cell As Cell In m_Cells
                Dim cc As New Cell(cell.Text) With {.Name = cell.Name, .Tag = cell.Tag, .Value = cell.Value, .CheckBoxVisible = cell.CheckBoxVisible, .Checked = cell.Checked, .StyleNormal = cell.StyleNormal}
                cc.Images.Image = cell.Images.Image
                c.Cells.Add(cc)
            Next
            Return c
        End Function

        ''' <summary>A copy of the node with copies of all nodes below.</summary>
        Public Function DeepCopy() As Node
            Dim c = Copy()
            For Each n As Node In m_Nodes
                c.Nodes.Add(n.DeepCopy())
            Next
            Return c
        End Function

        Friend Sub Changed()
            Dim t = TreeControl
            If t IsNot Nothing Then t.NodeChanged(Me)
        End Sub

        Private Sub NodesChangedInTree()
            Dim t = TreeControl
            If t IsNot Nothing Then t.NodesChanged()
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    ''' <summary>The lines that connect nodes.</summary>
    Public Class NodeConnector
        Inherits Component
        Public Property LineColor As Color = SystemColors.ControlDark
        Public Property LineWidth As Integer = 1
        Public Property DashStyle As Drawing2D.DashStyle
    End Class

#End Region

    ''' <summary>The tree: nodes with cells under columns, shown on a WinForms TreeView.</summary>
    Public Class AdvTree
        Inherits Control
        Implements ISupportInitialize

#Region "Fields"
        Private ReadOnly m_Nodes As NodeCollection
        Private ReadOnly m_Columns As New ColumnHeaderCollection
        ''' <summary>
        ''' Unlike the library's tree, which paints its nodes itself, this stub shows them through a
        ''' standard TreeView. Row height, indentation, expand buttons and keyboard handling
        ''' therefore come from the TreeView.
        ''' </summary>
        Private ReadOnly m_View As New TreeView
        Private ReadOnly m_Header As New Panel
        Private ReadOnly m_Images As New ImageList With {.ColorDepth = ColorDepth.Depth32Bit, .ImageSize = New Size(16, 16)}
        Private ReadOnly m_SelectedNodes As New NodeCollection
        Private m_SelectedNode As Node
        Private m_UpdateCount As Integer
        Private m_Dirty As Boolean
        Private m_Posted As Boolean
        Private m_Building As Boolean
        Private m_ColumnsVisible As Boolean = True
        Private m_DragDropEnabled As Boolean = True
        Private Const DragFormat As String = "DevComponents.AdvTree.Nodes"
#End Region

#Region "Events"
        ''' <summary>Raised after a node was selected.</summary>
        Public Event AfterNodeSelect As AdvTreeNodeEventHandler
        ''' <summary>Raised after a node's check box changed.</summary>
        Public Event AfterCheck As AdvTreeCellEventHandler
        ''' <summary>Raised when a node is clicked.</summary>
        Public Event NodeClick As TreeNodeMouseEventHandler
        ''' <summary>Raised when a node is double-clicked.</summary>
        Public Event NodeDoubleClick As TreeNodeMouseEventHandler
        ''' <summary>Raised after a node was expanded.</summary>
        Public Event AfterExpand As AdvTreeNodeEventHandler
        ''' <summary>Raised after a node was collapsed.</summary>
        Public Event AfterCollapse As AdvTreeNodeEventHandler
        ''' <summary>Raised when the user starts to drag a node.</summary>
        Public Event NodeDragStart As EventHandler
        ''' <summary>Raised while a node is dragged over the tree; AllowDrop = False refuses the place.</summary>
        Public Event NodeDragFeedback As TreeDragFeedbackEventHander
        ''' <summary>Raised before dropped nodes are moved; Cancel keeps them.</summary>
        Public Event BeforeNodeDrop As TreeDragDropEventHandler
        ''' <summary>Raised after dropped nodes were moved.</summary>
        Public Event AfterNodeDrop As TreeDragDropEventHandler
#End Region

        Public Sub New()
            m_Nodes = New NodeCollection(Me)
            m_Columns.Owner = Me
            m_View.Dock = DockStyle.Fill
            m_View.HideSelection = False
            m_View.DrawMode = TreeViewDrawMode.OwnerDrawText
            m_View.BorderStyle = BorderStyle.FixedSingle
            m_Header.Dock = DockStyle.Top
            m_Header.Height = 20
            m_Header.Visible = False
            Controls.Add(m_View)
            Controls.Add(m_Header)
            AddHandler m_Header.Paint, AddressOf Header_Paint
            AddHandler m_View.DrawNode, AddressOf View_DrawNode
            AddHandler m_View.AfterSelect, AddressOf View_AfterSelect
            AddHandler m_View.BeforeSelect, AddressOf View_BeforeSelect
            AddHandler m_View.AfterCheck, AddressOf View_AfterCheck
            AddHandler m_View.AfterExpand, Sub(s, e) ViewExpanded(e.Node, True)
            AddHandler m_View.AfterCollapse, Sub(s, e) ViewExpanded(e.Node, False)
            AddHandler m_View.NodeMouseClick, AddressOf View_NodeMouseClick
            AddHandler m_View.NodeMouseDoubleClick, Sub(s, e) RaiseEvent NodeDoubleClick(Me, New TreeNodeMouseEventArgs(ModelOf(e.Node), e.Button, e.Clicks, e.Delta, e.X, e.Y))
            AddHandler m_View.ItemDrag, AddressOf View_ItemDrag
            AddHandler m_View.DragOver, AddressOf View_DragOver
            AddHandler m_View.DragDrop, AddressOf View_DragDrop
            AddHandler m_View.MouseClick, Sub(s, e) OnMouseClick(e)
            AddHandler m_View.MouseDown, Sub(s, e) OnMouseDown(e)
            AddHandler m_View.MouseUp, Sub(s, e) OnMouseUp(e)
            AddHandler m_View.KeyUp, Sub(s, e) OnKeyUp(e)
            AddHandler m_View.KeyDown, Sub(s, e) OnKeyDown(e)
            AddHandler m_View.DoubleClick, Sub(s, e) OnDoubleClick(e)
            AddHandler m_View.Resize, Sub() m_View.Invalidate()
        End Sub

#Region "Properties"
        ''' <summary>
        ''' LicenseKey, AlternateRowColor, BackgroundStyle, ExpandButtonType, GridColumnLines,
        ''' GridLinesColor, MultiNodeDragCountVisible, NodeStyle, NodeStyleSelected, NodesConnector,
        ''' PathSeparator, SelectionBox, SelectionPerCell, ColumnsBackgroundStyle and Styles are
        ''' only stored and never read. Alternate rows, grid lines, connector lines and tree-wide
        ''' styles are therefore not drawn here.
        ''' </summary>
        Public Property LicenseKey As String = ""
        Public Property AlternateRowColor As Color = Color.Empty
        Public Property BackgroundStyle As New ElementStyle
        Public Property DragDropNodeCopyEnabled As Boolean = True
        Public Property ExpandButtonType As Integer
        Public Property GridColumnLines As Boolean = True
        Public Property GridLinesColor As Color = Color.Empty
        Public Property MultiNodeDragCountVisible As Boolean = True
        ''' <summary>
        ''' MultiNodeDragDropAllowed is not read: View_ItemDrag drags every selected node whenever
        ''' MultiSelect is on and the dragged node is among them.
        ''' </summary>
        Public Property MultiNodeDragDropAllowed As Boolean = True
        Public Property MultiSelect As Boolean
        Public Property MultiSelectRule As eMultiSelectRule
        Public Property NodeStyle As ElementStyle
        Public Property NodeStyleSelected As ElementStyle
        Public Property NodesConnector As NodeConnector
        Public Property PathSeparator As String = ";"
        Public Property SelectionBox As Boolean = True
        Public Property SelectionPerCell As Boolean
        ''' <summary>
        ''' CellEdit and AllowUserToResizeColumns are only stored: this stub has no cell editor, and
        ''' its header panel takes no mouse input, so columns cannot be resized by dragging as they
        ''' can in the library.
        ''' </summary>
        Public Property CellEdit As Boolean
        Public Property AllowUserToResizeColumns As Boolean = True
        Public Property ColumnsBackgroundStyle As New ElementStyle
        Public ReadOnly Property Styles As New ElementStyleCollection

        ''' <summary>The top nodes.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Nodes As NodeCollection
            Get
                Return m_Nodes
            End Get
        End Property

        ''' <summary>The columns; cell i of a node is shown under column i.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Columns As ColumnHeaderCollection
            Get
                Return m_Columns
            End Get
        End Property

        ''' <summary>Whether the column headers are shown.</summary>
        Public Property ColumnsVisible As Boolean
            Get
                Return m_ColumnsVisible
            End Get
            Set(value As Boolean)
                m_ColumnsVisible = value
                ColumnsChanged()
            End Set
        End Property

        ''' <summary>Whether nodes can be dragged.</summary>
        Public Property DragDropEnabled As Boolean
            Get
                Return m_DragDropEnabled
            End Get
            Set(value As Boolean)
                m_DragDropEnabled = value
                m_View.AllowDrop = value OrElse AllowDrop
            End Set
        End Property

        Public Overrides Property AllowDrop As Boolean
            Get
                Return MyBase.AllowDrop
            End Get
            Set(value As Boolean)
                MyBase.AllowDrop = value
                m_View.AllowDrop = value OrElse m_DragDropEnabled
            End Set
        End Property

        ''' <summary>Whether the whole row is highlighted when selected.</summary>
        Public Property FullRowSelect As Boolean
            Get
                Return m_View.FullRowSelect
            End Get
            Set(value As Boolean)
                m_View.FullRowSelect = value
            End Set
        End Property

        ''' <summary>While True the tree is not redrawn.</summary>
        Public Property SuspendPaint As Boolean
            Get
                Return m_UpdateCount > 0
            End Get
            Set(value As Boolean)
                If value Then BeginUpdate() Else EndUpdate()
            End Set
        End Property

        ''' <summary>The selected node, Nothing when none.</summary>
        Public Property SelectedNode As Node
            Get
                Return m_SelectedNode
            End Get
            Set(value As Node)
                SelectNode(value, eTreeAction.Code)
            End Set
        End Property

        Friend ReadOnly Property SelectedNodeInternal As Node
            Get
                Return m_SelectedNode
            End Get
        End Property

        ''' <summary>The selected nodes.</summary>
        Public ReadOnly Property SelectedNodes As NodeCollection
            Get
                Return m_SelectedNodes
            End Get
        End Property

        ''' <summary>Index of the selected node among the top nodes.</summary>
        Public Property SelectedIndex As Integer
            Get
                Return If(m_SelectedNode Is Nothing, -1, m_Nodes.IndexOf(m_SelectedNode))
            End Get
            Set(value As Integer)
                SelectedNode = If(value >= 0 AndAlso value < m_Nodes.Count, m_Nodes(value), Nothing)
            End Set
        End Property

        Public Overrides Property BackColor As Color
            Get
                Return m_View.BackColor
            End Get
            Set(value As Color)
                m_View.BackColor = value
                MyBase.BackColor = value
            End Set
        End Property
#End Region

#Region "Methods"
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub

        ''' <summary>Stops showing changes until EndUpdate.</summary>
        Public Sub BeginUpdate()
            m_UpdateCount += 1
        End Sub

        ''' <summary>Shows the changes made since BeginUpdate.</summary>
        Public Sub EndUpdate()
            m_UpdateCount = Math.Max(0, m_UpdateCount - 1)
            If m_UpdateCount = 0 Then RefreshItems()
        End Sub

        ''' <summary>Shows the changes made since BeginUpdate.</summary>
        Public Sub EndUpdate(performLayoutAndRefresh As Boolean)
            ' The argument is ignored: the nodes are rebuilt whenever the update count drops to
            ' zero, unlike the library, where False skips the layout and refresh.
            EndUpdate()
        End Sub

        ''' <summary>Shows the nodes again.</summary>
        Public Sub RefreshItems()
            m_Dirty = True
            Rebuild()
        End Sub

        ''' <summary>Shows the nodes again.</summary>
        Public Overrides Sub Refresh()
            RefreshItems()
            MyBase.Refresh()
        End Sub

        ''' <summary>Lays out and shows the nodes again.</summary>
        Public Sub RecalcLayout()
            RefreshItems()
        End Sub

        ''' <summary>Expands every node.</summary>
        Public Sub ExpandAll()
            For Each n As Node In m_Nodes
                n.ExpandAll()
            Next
        End Sub

        ''' <summary>Collapses every node.</summary>
        Public Sub CollapseAll()
            For Each n As Node In m_Nodes
                n.CollapseAll()
            Next
        End Sub

        ''' <summary>The node at a point of the tree, or Nothing.</summary>
        Public Function GetNodeAt(x As Integer, y As Integer) As Node
            Dim p = m_View.PointToClient(PointToScreen(New Point(x, y)))
            Return ModelOf(m_View.GetNodeAt(p))
        End Function

        ''' <summary>The node at a point of the tree, or Nothing.</summary>
        Public Function GetNodeAt(p As Point) As Node
            Return GetNodeAt(p.X, p.Y)
        End Function

        ''' <summary>The first node with a name, searched through all levels, or Nothing.</summary>
        Public Function FindNodeByName(name As String) As Node
            Return m_Nodes.Find(name, True).FirstOrDefault()
        End Function

        ''' <summary>The first node whose Tag is the object, or Nothing.</summary>
        Public Function FindNodeByDataKey(key As Object) As Node
            Return AllNodes(m_Nodes).FirstOrDefault(Function(n) Object.Equals(n.DataKey, key))
        End Function

        Private Shared Iterator Function AllNodes(nodes As NodeCollection) As IEnumerable(Of Node)
            For Each n As Node In nodes
                Yield n
                For Each c In AllNodes(n.Nodes)
                    Yield c
                Next
            Next
        End Function
#End Region

#Region "Model to view"
        Friend Sub NodesChanged()
            m_Dirty = True
            If m_UpdateCount > 0 OrElse m_Building Then Return
            If IsHandleCreated Then
                If Not m_Posted Then
                    m_Posted = True
                    BeginInvoke(New MethodInvoker(AddressOf Rebuild))
                End If
            End If
        End Sub

        Friend Sub NodeChanged(n As Node)
            If m_Building Then Return
            If n.m_View Is Nothing OrElse m_UpdateCount > 0 Then
                NodesChanged()
                Return
            End If
            ApplyNode(n, n.m_View)
            m_View.Invalidate()
        End Sub

        Friend Sub ColumnsChanged()
            m_Header.Visible = m_ColumnsVisible AndAlso m_Columns.Count > 0
            m_Header.Invalidate()
            m_View.Invalidate()
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            Rebuild()
        End Sub

        Private Function ImageKey(img As Image) As String
            If img Is Nothing Then Return "."
            Dim key = "i" & Runtime.CompilerServices.RuntimeHelpers.GetHashCode(img).ToString()
            If Not m_Images.Images.ContainsKey(key) Then m_Images.Images.Add(key, img)
            Return key
        End Function

        Private Sub ApplyNode(n As Node, v As TreeNode)
            v.Text = n.Text
            v.Name = n.Name
            ' The TreeView shows ToolTipText only when ShowNodeToolTips is True, and this stub
            ' never sets it, so node tooltips do not appear as they do in the library's tree.
            v.ToolTipText = n.Tooltip
            v.Checked = n.Checked
            Dim key = ImageKey(n.Image)
            v.ImageKey = key
            v.SelectedImageKey = key
            ' Only the TextColor of the node's Style reaches the view: its font, background and
            ' the cells' styles are not applied, while the library draws the full style.
            If n.Style IsNot Nothing AndAlso Not n.Style.TextColor.IsEmpty Then v.ForeColor = n.Style.TextColor Else v.ForeColor = Color.Empty
            If Not n.Enabled Then v.ForeColor = SystemColors.GrayText
        End Sub

        Private Sub Build(nodes As NodeCollection, target As TreeNodeCollection)
            For Each n As Node In nodes
                n.m_View = Nothing
                If Not n.Visible Then Continue For
                Dim v As New TreeNode With {.Tag = n}
                ApplyNode(n, v)
                n.m_View = v
                target.Add(v)
                Build(n.Nodes, v.Nodes)
            Next
        End Sub

        Private Sub ApplyExpansion(nodes As NodeCollection)
            For Each n As Node In nodes
                If n.m_View Is Nothing Then Continue For
                ApplyExpansion(n.Nodes)
                If n.Expanded Then n.m_View.Expand() Else n.m_View.Collapse()
            Next
        End Sub

        ''' <summary>Builds the TreeView from the nodes.</summary>
        Private Sub Rebuild()
            m_Posted = False
            If m_UpdateCount > 0 OrElse Not m_Dirty Then Return
            m_Dirty = False
            m_Building = True
            Try
                m_View.BeginUpdate()
                m_View.Nodes.Clear()
                m_Images.Images.Clear()
                Using blank As New Bitmap(16, 16)
                    m_Images.Images.Add(".", CType(blank.Clone(), Image))
                End Using
                Build(m_Nodes, m_View.Nodes)
                m_View.ImageList = If(m_Images.Images.Count > 1, m_Images, Nothing)
                ' TreeView.CheckBoxes applies to the whole tree, so as soon as one node has
                ' CheckBoxVisible every node shows a check box, whereas the library shows one only
                ' on the nodes that ask for it.
                m_View.CheckBoxes = AllNodes(m_Nodes).Any(Function(n) n.CheckBoxVisible)
                ApplyExpansion(m_Nodes)
                m_View.SelectedNode = If(m_SelectedNode IsNot Nothing, m_SelectedNode.m_View, Nothing)
                For Each c As Control In m_View.Controls.Cast(Of Control)().ToList()
                    c.Visible = False
                Next
            Finally
                m_View.EndUpdate()
                m_Building = False
            End Try
            ColumnsChanged()
        End Sub

        Private Function ModelOf(v As TreeNode) As Node
            Return If(v Is Nothing, Nothing, TryCast(v.Tag, Node))
        End Function
#End Region

#Region "Drawing"
        ''' <summary>Left edge and width of each column.</summary>
        Private Function ColumnBounds() As List(Of Rectangle)
            Dim result As New List(Of Rectangle)
            Dim x = 0, w = m_View.ClientSize.Width
            For Each c As ColumnHeader In m_Columns
                Dim cw = If(c.Visible, c.Width.GetWidth(w), 0)
                result.Add(New Rectangle(x, 0, cw, 0))
                x += cw
            Next
            Return result
        End Function

        ''' <summary>
        ''' Headers are only painted here: clicking one does not sort, since SortingEnabled is never
        ''' read, unlike the library, where clicking a sortable header sorts the nodes.
        ''' </summary>
        Private Sub Header_Paint(sender As Object, e As PaintEventArgs)
            e.Graphics.Clear(SystemColors.Control)
            Dim cols = ColumnBounds()
            For i = 0 To m_Columns.Count - 1
                Dim r As New Rectangle(cols(i).X, 0, cols(i).Width, m_Header.Height - 1)
                TextRenderer.DrawText(e.Graphics, m_Columns(i).Text, Font, r, SystemColors.ControlText, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.Left)
                e.Graphics.DrawLine(SystemPens.ControlDark, r.Right - 1, 2, r.Right - 1, r.Bottom - 2)
            Next
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, m_Header.Height - 1, m_Header.Width, m_Header.Height - 1)
        End Sub

        Private Sub View_DrawNode(sender As Object, e As DrawTreeNodeEventArgs)
            Dim n = ModelOf(e.Node)
            If n Is Nothing OrElse e.Bounds.IsEmpty Then
                e.DrawDefault = True
                Return
            End If
            Dim selected = (e.State And TreeNodeStates.Selected) <> 0
            Dim fore = If(selected AndAlso m_View.Focused, SystemColors.HighlightText, If(e.Node.ForeColor.IsEmpty, m_View.ForeColor, e.Node.ForeColor))
            Dim cols = ColumnBounds()
            Dim firstRight = If(cols.Count > 1, cols(1).X, m_View.ClientSize.Width)
            Dim r0 As New Rectangle(e.Bounds.X, e.Bounds.Y, Math.Max(e.Bounds.Width, firstRight - e.Bounds.X), e.Bounds.Height)
            If selected Then e.Graphics.FillRectangle(If(m_View.Focused, SystemBrushes.Highlight, SystemBrushes.Control), New Rectangle(r0.X, r0.Y, If(FullRowSelect, m_View.ClientSize.Width, r0.Width), r0.Height))
            TextRenderer.DrawText(e.Graphics, Markup.PlainText(n.Text), If(e.Node.NodeFont, m_View.Font), r0, fore, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix)
            For i = 1 To Math.Min(n.Cells.Count, cols.Count) - 1
                Dim cell = n.Cells(i)
                Dim r As New Rectangle(cols(i).X + 2, e.Bounds.Y, cols(i).Width - 4, e.Bounds.Height)
                If cell.HostedControl IsNot Nothing Then
                    ' The cell places its control: a docked one would fill the tree instead.
                    cell.HostedControl.Dock = DockStyle.None
                    If cell.HostedControl.Parent IsNot m_View Then m_View.Controls.Add(cell.HostedControl)
                    If cell.HostedControl.Bounds <> r Then cell.HostedControl.Bounds = r
                    cell.HostedControl.Visible = True
                    Continue For
                End If
                Dim x = r.X
                If cell.Images.Image IsNot Nothing Then
                    e.Graphics.DrawImage(cell.Images.Image, x, r.Y + (r.Height - 16) \ 2, 16, 16)
                    x += 18
                End If
                TextRenderer.DrawText(e.Graphics, Markup.PlainText(cell.Text), m_View.Font, New Rectangle(x, r.Y, r.Right - x, r.Height), fore, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix)
            Next
        End Sub
#End Region

#Region "User actions"
        Private Sub SelectNode(value As Node, action As eTreeAction)
            If value Is m_SelectedNode Then Return
            m_SelectedNode = value
            For Each old As Node In m_SelectedNodes
                If old.m_View IsNot Nothing Then old.m_View.BackColor = Color.Empty
            Next
            m_SelectedNodes.Clear()
            If value IsNot Nothing Then m_SelectedNodes.Add(value)
            If Not m_Building Then
                m_Building = True
                Try
                    m_View.SelectedNode = If(value IsNot Nothing, value.m_View, Nothing)
                Finally
                    m_Building = False
                End Try
            End If
            RaiseEvent AfterNodeSelect(Me, New AdvTreeNodeEventArgs(action, value))
        End Sub

        Private Sub View_AfterSelect(sender As Object, e As TreeViewEventArgs)
            If m_Building Then Return
            SelectNode(ModelOf(e.Node), If(e.Action = TreeViewAction.ByKeyboard, eTreeAction.Keyboard, If(e.Action = TreeViewAction.ByMouse, eTreeAction.Mouse, eTreeAction.Code)))
        End Sub

        ''' <summary>Ctrl+click with MultiSelect adds a node to (or takes it out of) the selection.</summary>
        Private Sub View_BeforeSelect(sender As Object, e As TreeViewCancelEventArgs)
            If m_Building OrElse Not MultiSelect OrElse e.Action <> TreeViewAction.ByMouse OrElse (ModifierKeys And Keys.Control) <> Keys.Control Then Return
            Dim n = ModelOf(e.Node)
            If n Is Nothing OrElse m_SelectedNode Is Nothing OrElse n Is m_SelectedNode Then Return
            e.Cancel = True
            If m_SelectedNodes.Contains(n) Then
                m_SelectedNodes.Remove(n)
            ElseIf MultiSelectRule = eMultiSelectRule.AnyNode OrElse n.Parent Is m_SelectedNode.Parent Then
                m_SelectedNodes.Add(n)
            End If
            e.Node.BackColor = If(m_SelectedNodes.Contains(n), SystemColors.GradientInactiveCaption, Color.Empty)
            RaiseEvent AfterNodeSelect(Me, New AdvTreeNodeEventArgs(eTreeAction.Mouse, n))
        End Sub

        Private Sub View_AfterCheck(sender As Object, e As TreeViewEventArgs)
            If m_Building Then Return
            Dim n = ModelOf(e.Node)
            If n Is Nothing Then Return
            m_Building = True
            n.Cells(0).Checked = e.Node.Checked
            m_Building = False
            RaiseEvent AfterCheck(Me, New AdvTreeCellEventArgs(If(e.Action = TreeViewAction.ByKeyboard, eTreeAction.Keyboard, If(e.Action = TreeViewAction.ByMouse, eTreeAction.Mouse, eTreeAction.Code)), n.Cells(0)))
        End Sub

        Private Sub ViewExpanded(v As TreeNode, expanded As Boolean)
            Dim n = ModelOf(v)
            If n Is Nothing OrElse m_Building Then Return
            n.Expanded = expanded
            If expanded Then
                RaiseEvent AfterExpand(Me, New AdvTreeNodeEventArgs(eTreeAction.Mouse, n))
            Else
                RaiseEvent AfterCollapse(Me, New AdvTreeNodeEventArgs(eTreeAction.Mouse, n))
            End If
            m_View.Invalidate()
        End Sub

        Private Sub View_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs)
            Dim n = ModelOf(e.Node)
            If n Is Nothing Then Return
            If e.Button = MouseButtons.Right AndAlso Not m_SelectedNodes.Contains(n) Then SelectNode(n, eTreeAction.Mouse)
            RaiseEvent NodeClick(Me, New TreeNodeMouseEventArgs(n, e.Button, e.Clicks, e.Delta, e.X, e.Y))
        End Sub

        Private Sub View_ItemDrag(sender As Object, e As ItemDragEventArgs)
            Dim n = ModelOf(TryCast(e.Item, TreeNode))
            If n Is Nothing OrElse Not m_DragDropEnabled OrElse Not n.DragDropEnabled Then Return
            RaiseEvent NodeDragStart(Me, EventArgs.Empty)
            Dim nodes = If(MultiSelect AndAlso m_SelectedNodes.Contains(n), m_SelectedNodes.ToArray(), {n})
            Dim data As New DataObject(DragFormat, nodes)
            m_View.DoDragDrop(data, DragDropEffects.Move Or DragDropEffects.Copy)
        End Sub

        Private Shared Function DraggedNodes(e As DragEventArgs) As Node()
            If e.Data Is Nothing OrElse Not e.Data.GetDataPresent(DragFormat) Then Return Nothing
            Return TryCast(e.Data.GetData(DragFormat), Node())
        End Function

        ''' <summary>The node a drop at the mouse would go under, and whether that place is allowed.</summary>
        Private Function DropTarget(e As DragEventArgs, nodes As Node(), ByRef parent As Node) As Boolean
            Dim p = m_View.PointToClient(New Point(e.X, e.Y))
            parent = ModelOf(m_View.GetNodeAt(p))
            For Each n In nodes
                If parent Is n OrElse (parent IsNot Nothing AndAlso parent.IsChildOf(n)) Then Return False
            Next
            Dim copy = DragDropNodeCopyEnabled AndAlso (e.KeyState And 8) = 8
            ' A drop always goes as a child of the node under the mouse, or to the top level over
            ' empty space, and is appended at the end. The library can also insert before or after
            ' the node under the mouse.
            Dim fe As New TreeDragFeedbackEventArgs(parent, nodes(0), If(parent Is Nothing, eNodeInsertPosition.None, eNodeInsertPosition.Child), If(copy, DragDropEffects.Copy, DragDropEffects.Move))
            RaiseEvent NodeDragFeedback(Me, fe)
            ' Of the handler's changes only ParentNode and AllowDrop are read back; an
            ' InsertPosition or Effect set in NodeDragFeedback has no effect on the drop.
            parent = fe.ParentNode
            Return fe.AllowDrop
        End Function

        Private Sub View_DragOver(sender As Object, e As DragEventArgs)
            Dim nodes = DraggedNodes(e)
            If nodes Is Nothing OrElse nodes.Length = 0 Then
                OnDragOver(e)
                Return
            End If
            Dim parent As Node = Nothing
            Dim copy = DragDropNodeCopyEnabled AndAlso (e.KeyState And 8) = 8
            e.Effect = If(DropTarget(e, nodes, parent), If(copy, DragDropEffects.Copy, DragDropEffects.Move), DragDropEffects.None)
        End Sub

        Private Sub View_DragDrop(sender As Object, e As DragEventArgs)
            Dim nodes = DraggedNodes(e)
            If nodes Is Nothing OrElse nodes.Length = 0 Then
                OnDragDrop(e)
                Return
            End If
            Dim parent As Node = Nothing
            If Not DropTarget(e, nodes, parent) Then Return
            Dim isCopy = DragDropNodeCopyEnabled AndAlso (e.KeyState And 8) = 8
            Dim oldParent = nodes(0).Parent
            Dim target = If(parent Is Nothing, m_Nodes, parent.Nodes)
            Dim args As New TreeDragDropEventArgs(eTreeAction.Mouse, nodes, oldParent, parent, target.Count) With {.IsCopy = isCopy}
            RaiseEvent BeforeNodeDrop(Me, args)
            If args.Cancel Then Return
            Dim moved As New List(Of Node)
            BeginUpdate()
            Try
                For Each n In nodes
                    Dim m = If(isCopy, n.DeepCopy(), n)
                    If Not isCopy Then n.Remove()
                    target.Add(m)
                    moved.Add(m)
                Next
                If parent IsNot Nothing Then parent.Expanded = True
            Finally
                EndUpdate()
            End Try
            Dim after As New TreeDragDropEventArgs(eTreeAction.Mouse, moved.ToArray(), oldParent, parent, target.Count) With {.IsCopy = isCopy}
            RaiseEvent AfterNodeDrop(Me, after)
            Dim source = If(oldParent IsNot Nothing, oldParent.TreeControl, Nothing)
            If source IsNot Nothing AndAlso source IsNot Me Then source.RefreshItems()
        End Sub
#End Region

    End Class

End Namespace
