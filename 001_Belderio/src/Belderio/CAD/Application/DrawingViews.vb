Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' A step that shows the drawing: a drawing viewport with the step's tool palettes, render views
    ''' and advanced commands. Shown, it puts its advanced commands on the Advanced menu and sets the
    ''' layers it shows; left, it takes them off and ends the running operation.
    ''' </summary>
    Public MustInherit Class DrawingViewBase
        Inherits DrawingForm
        Implements IViewInterface

#Region "Fields"
        ''' <summary>The palettes of the step.</summary>
        Protected m_ToolPalettes As New ToolPaletteCollection
        ''' <summary>The render views the step offers.</summary>
        Protected m_RenderViews As New RenderViewCollection
        ''' <summary>The render views the step offers for snow melt projects.</summary>
        Protected m_SnowMeltViews As New RenderViewCollection
        ''' <summary>The commands the step puts on the Advanced menu.</summary>
        Protected m_AdvancedTools As New CommandCollection
        Private m_ActiveRenderingViews As New RenderViewCollection
        Private m_HelpTopic As String = ""
#End Region

#Region "IViewInterface"
        Public MustOverride ReadOnly Property ID As String Implements IViewInterface.ID

        Public Overridable ReadOnly Property Title As String Implements IViewInterface.Title
            Get
                Return ID
            End Get
        End Property

        Public Overridable ReadOnly Property Image As Image Implements IViewInterface.Image
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>The help page set by SetHelpTopic.</summary>
        Public Overridable ReadOnly Property HelpTopicID As String Implements IViewInterface.HelpTopicID
            Get
                Return m_HelpTopic
            End Get
        End Property

        ''' <summary>Sets the help page of the step.</summary>
        Protected Sub SetHelpTopic(ByVal topic As String)
            m_HelpTopic = If(topic, "")
        End Sub

        Public ReadOnly Property Control As Control Implements IViewInterface.Control
            Get
                Return Me
            End Get
        End Property

        ''' <summary>Enabled while a document with a floorplan is open.</summary>
        Public Overridable ReadOnly Property IsEnabled As Boolean Implements IViewInterface.IsEnabled
            Get
                Return App.AW.CurrentDocument IsNot Nothing AndAlso App.AW.CurrentDocument.CurrentFloorplan IsNot Nothing
            End Get
        End Property

        Public Overridable ReadOnly Property IsVisible As Boolean Implements IViewInterface.IsVisible
            Get
                Return True
            End Get
        End Property

        Public Overridable ReadOnly Property ToolPalettes As ToolPaletteCollection Implements IViewInterface.ToolPalettes
            Get
                Return m_ToolPalettes
            End Get
        End Property

        ''' <summary>
        ''' Puts the advanced commands on the menu, sets the layers, starts the editor and the
        ''' Properties bar of the selection (made in another step, or none in a project just made
        ''' or opened) and draws.
        ''' </summary>
        Public Overridable Sub ShowStep() Implements IViewInterface.ShowStep
            If App.AW.MainForm IsNot Nothing Then App.AW.MainForm.MenuSites.AdvancedMenu.AddCommands(m_AdvancedTools)
            SetLayerState()
            Controller.FollowSelection(True)
            RefreshView()
        End Sub

        ''' <summary>Ends the running operation and takes the advanced commands off the menu.</summary>
        Public Overridable Sub LeaveStep() Implements IViewInterface.LeaveStep
            CancelDrawingOperation()
            StartEntityEditor(Nothing)
            If App.AW.MainForm IsNot Nothing Then App.AW.MainForm.MenuSites.AdvancedMenu.RemoveCommands(m_AdvancedTools)
        End Sub

        Public Overridable Sub HideStep() Implements IViewInterface.HideStep
            LeaveStep()
        End Sub

        ''' <summary>
        ''' Fills the floor plan tabs, labels the entities of the current floorplan for the step, gives the drawing control
        ''' the floorplan's render list through the active render views (empty without a
        ''' floorplan) and redraws.
        ''' </summary>
        Public Overridable Sub RefreshView() Implements IViewInterface.RefreshView
            Dim floorplan = App.AW.CurrentDocument?.CurrentFloorplan
            RefreshFloorplanTabs()
            If floorplan IsNot Nothing Then
                For Each entity As CADEntity In floorplan.Entities
                    PreRenderEntity(entity)
                Next
                Me.CADTool.Entities = DrawingRenderList.Build(floorplan, m_ActiveRenderingViews)
            Else
                Me.CADTool.Entities = Nothing
            End If
            MyBase.Refresh()
        End Sub

        ''' <summary>Builds the render list again through the active render views and redraws (RefreshView).</summary>
        Public Overrides Sub Refresh()
            RefreshView()
        End Sub

        Private Sub CADTool_BeforeRender(ByVal sender As Object, ByVal e As ViewRenderEventArgs) Handles CADTool.BeforeRender
            For Each view As IRenderView In m_ActiveRenderingViews
                view.BeforePaint(e.Renderer)
            Next
        End Sub

        Private Sub CADTool_AfterRender(ByVal sender As Object, ByVal e As ViewRenderEventArgs) Handles CADTool.AfterRender
            For Each view As IRenderView In m_ActiveRenderingViews
                view.AfterPaint(e.Renderer)
            Next
        End Sub

        Public Overridable Function ValidateStep() As Boolean Implements IViewInterface.ValidateStep
            Return True
        End Function
#End Region

#Region "Drawing"
        ''' <summary>Shows and hides the layers the step works on; unless overridden, every layer is shown and enabled (a step before may have greyed some).</summary>
        Protected Overridable Sub SetLayerState()
            App.AW.CurrentDocument?.CurrentFloorplan?.Layers.SetLayerState(True, True, EnititySelectionMode.Default)
        End Sub

        ''' <summary>Sets up entity before it is drawn (its label text ...); nothing unless overridden.</summary>
        Public Overridable Sub PreRenderEntity(ByVal entity As CADEntity)
        End Sub

        ''' <summary>The render views the step offers.</summary>
        Public Overridable ReadOnly Property RenderingViews As RenderViewCollection
            Get
                Return m_RenderViews
            End Get
        End Property

        ''' <summary>The render views applied now.</summary>
        Public Property ActiveRenderingViews As RenderViewCollection
            Get
                Return m_ActiveRenderingViews
            End Get
            Set(value As RenderViewCollection)
                m_ActiveRenderingViews = value
            End Set
        End Property

        ''' <summary>A key pressed in the drawing; Escape cancels the running operation.</summary>
        Public Overridable Shadows Sub KeyDown(ByVal keyCode As Keys, ByVal shift As Integer)
            If keyCode = Keys.Escape Then CancelDrawingOperation()
        End Sub

        ''' <summary>
        ''' The popup for the selected entities: delete and show or hide their labels; steps add
        ''' their own commands.
        ''' </summary>
        Public Overridable Function CustomPopupCommands(ByVal selectedEntities As EntityCollection) As MenuItemCollection
            Dim items As New MenuItemCollection
            If selectedEntities Is Nothing OrElse selectedEntities.Count = 0 Then Return items
            items.Add(New DrawingDeleteCommand)
            items.AddSeparator()
            items.Add(New EntityShowLabelCommand)
            items.Add(New EntityHideLabelCommand)
            Return items
        End Function

        ''' <summary>Called with the popup's items before it is shown, to add or take out items.</summary>
        Protected Overridable Sub BeforeShowContext(ByVal selectedItem As EntityCollection, ByVal items As MenuItemCollection)
        End Sub

        ''' <summary>Shows the popup for the selected entities at point (screen).</summary>
        Public Sub ShowContextMenu(ByVal selectedItem As EntityCollection, ByVal point As Point)
            Dim items = ContextMenuItems(selectedItem)
            If items.Count > 0 Then App.AW.ShowPopup(items, point)
        End Sub

        ''' <summary>The popup's items for the selected entities (as ShowContextMenu shows them).</summary>
        Public Function ContextMenuItems(ByVal selectedItem As EntityCollection) As MenuItemCollection
            Dim items = CustomPopupCommands(selectedItem)
            BeforeShowContext(selectedItem, items)
            Return items
        End Function

        ''' <summary>The entities that stay selected after a pick; all of them unless overridden.</summary>
        Public Overridable Function PostProcessEntitySelection(ByVal selectedObjects As EntityCollection) As EntityCollection
            Return selectedObjects
        End Function
#End Region

    End Class

    ''' <summary>The step that draws the floorplans (walls, rooms, doors and windows).</summary>
    Public MustInherit Class FloorplanStep
        Inherits DrawingViewBase

        Public Sub New()
            m_ToolPalettes.Add(New FloorplanTools)
        End Sub

        Public Overrides ReadOnly Property ID As String
            Get
                Return "FLOORPLAN"
            End Get
        End Property

        Public Overrides ReadOnly Property Title As String
            Get
                Return "Draw Floorplan"
            End Get
        End Property

        ''' <summary>Enabled while a document is open (a floorplan is drawn here).</summary>
        Public Overrides ReadOnly Property IsEnabled As Boolean
            Get
                Return App.AW.CurrentDocument IsNot Nothing
            End Get
        End Property
    End Class

End Namespace
