Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The drawing viewport: the drawing control with the floorplan tabs, error list and side bars.
    ''' Its controller hands the drawing control's mouse and keys to the running operation or the
    ''' current editor and draws them over the drawing.
    ''' </summary>
    Partial Public Class DrawingForm
        Implements IOperationHost

#Region "Designer fields"
        Private components As System.ComponentModel.IContainer
        Friend WithEvents DotNetBarManager1 As DevComponents.DotNetBar.DotNetBarManager
        Friend WithEvents DockSite4 As DevComponents.DotNetBar.DockSite
        Friend WithEvents ErrorsBar As DevComponents.DotNetBar.Bar
        Friend WithEvents PanelDockContainer2 As DevComponents.DotNetBar.PanelDockContainer
        Friend WithEvents ErrorListView As DevComponents.DotNetBar.Controls.ListViewEx
        Friend WithEvents ErrorNameColumnHeader As System.Windows.Forms.ColumnHeader
        Friend WithEvents NameColumnHeader As System.Windows.Forms.ColumnHeader
        Friend WithEvents FloorplanColumnHeader As System.Windows.Forms.ColumnHeader
        Friend WithEvents DescriptionColumnHeader As System.Windows.Forms.ColumnHeader
        Friend WithEvents ErrorImageList As System.Windows.Forms.ImageList
        Friend WithEvents DockContainerItem2 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockSite9 As DevComponents.DotNetBar.DockSite
        Friend WithEvents Bar4 As DevComponents.DotNetBar.Bar
        Friend WithEvents PanelDockContainer4 As DevComponents.DotNetBar.PanelDockContainer
        Friend WithEvents Panel1 As System.Windows.Forms.Panel
        Friend WithEvents InstructionPanel As DevComponents.DotNetBar.PanelEx
        Friend WithEvents WarningPanel As DevComponents.DotNetBar.PanelEx
        Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
        Friend WithEvents FloorplanTabStrip As DevComponents.DotNetBar.TabStrip
        Friend WithEvents TabItem1 As DevComponents.DotNetBar.TabItem
        Friend WithEvents TabItem2 As DevComponents.DotNetBar.TabItem
        Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
        Friend WithEvents CADTool As Belderio.CAD.Application.CADViewer2
        Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
        Friend WithEvents DockContainerItem4 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockSiteLeft As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite2 As DevComponents.DotNetBar.DockSite
        Friend WithEvents View3DBar As DevComponents.DotNetBar.Bar
        Friend WithEvents PanelDockContainer3 As DevComponents.DotNetBar.PanelDockContainer
        Friend WithEvents GlView1 As Belderio.OpenGL.OpenGLViewer
        Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
        Friend WithEvents Button2 As System.Windows.Forms.Button
        Friend WithEvents DockContainerItem3 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents CADSettingsBar As DevComponents.DotNetBar.Bar
        Friend WithEvents CADSettingsDockContainer As DevComponents.DotNetBar.PanelDockContainer
        Friend WithEvents CadSettings1 As Belderio.CAD.Application.CADSettings
        Friend WithEvents DockContainerItem1 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents PropertiesBar As DevComponents.DotNetBar.Bar
        Friend WithEvents PropertiesDockContainer As DevComponents.DotNetBar.PanelDockContainer
        Friend WithEvents DockContainerItem5 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockSite8 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite5 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite6 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite7 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite3 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockContainerItem6 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
        Friend WithEvents ComboItem5 As DevComponents.Editors.ComboItem
        Friend WithEvents ComboItem6 As DevComponents.Editors.ComboItem
        Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
        Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
        Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
        Friend WithEvents BaseItemTooltip As DevComponents.DotNetBar.SuperTooltip
        Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
        Friend WithEvents BalloonTip1 As DevComponents.DotNetBar.BalloonTip
        Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
        Friend WithEvents Tooltip As DevComponents.DotNetBar.SuperTooltip
        Friend WithEvents Timer1 As System.Windows.Forms.Timer
        Friend WithEvents NorthIndicatorControl1 As Belderio.CAD.Application.NorthIndicatorControl
#End Region

#Region "Fields"
        Private m_Controller As DrawingViewportController
#End Region

#Region "Construction"
        Public Sub New()
            InitializeComponent()
            m_Controller = New DrawingViewportController(Me.CADTool)
            AddHandler m_Controller.InstructionChanged, AddressOf Controller_InstructionChanged
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing AndAlso components IsNot Nothing Then components.Dispose()
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub
#End Region

#Region "Viewport"
        ''' <summary>Runs the operations and editors of this viewport.</summary>
        Public ReadOnly Property Controller As DrawingViewportController
            Get
                Return m_Controller
            End Get
        End Property

        ''' <summary>The drawing point of the last mouse press.</summary>
        Public ReadOnly Property LastMouseDownPoint As PointG
            Get
                Return m_Controller.LastMouseDownPoint
            End Get
        End Property

        ''' <summary>The length in drawing units of pixels screen pixels at the present zoom.</summary>
        Public Function LenghtInWorld(ByVal pixels As Double) As Double
            Return m_Controller.LengthInWorld(pixels)
        End Function

        ''' <summary>The drawing point under the pixel x, y of the drawing control.</summary>
        Public Function ScreenToWorld(ByVal x As Double, ByVal y As Double) As PointG
            Return New PointG(Me.CADTool.ScreenToWorld(x, y))
        End Function

        ''' <summary>Redraws the drawing.</summary>
        Public Overrides Sub Refresh()
            MyBase.Refresh()
            Me.CADTool.Invalidate()
        End Sub

        ''' <summary>
        ''' The drawing control fills the panel up to its scroll bars (the designer anchors only
        ''' them), so the whole view takes the mouse.
        ''' </summary>
        Private Sub Panel1_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Panel1.Resize
            Me.CADTool.Bounds = Rectangle.FromLTRB(Me.CADTool.Left, Me.CADTool.Top, Me.VScrollBar1.Left, Me.HScrollBar1.Top)
        End Sub

        Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
            m_Controller.Pulse()
        End Sub

        Private Sub Controller_InstructionChanged(ByVal sender As Object, ByVal text As String)
            Me.InstructionPanel.Text = text
            Me.InstructionPanel.Visible = Not String.IsNullOrEmpty(text)
        End Sub
#End Region

#Region "Operations"
        ''' <summary>The operation running, or Nothing.</summary>
        Public ReadOnly Property CurrentOperation As DrawingOperationBase
            Get
                Return m_Controller.CurrentOperation
            End Get
        End Property

        ''' <summary>The editor of the selected entity, or Nothing.</summary>
        Public ReadOnly Property CurrentEditor As EntityEditor
            Get
                Return m_Controller.CurrentEditor
            End Get
        End Property

        Public Sub StartDrawingOperation(ByVal operation As DrawingOperationBase) Implements IOperationHost.StartDrawingOperation
            m_Controller.StartDrawingOperation(operation)
        End Sub

        Public Sub StartSubDrawingOperation(ByVal operation As DrawingOperationBase) Implements IOperationHost.StartSubDrawingOperation
            m_Controller.StartSubDrawingOperation(operation)
        End Sub

        Public Sub CancelDrawingOperation() Implements IOperationHost.CancelDrawingOperation
            m_Controller.CancelDrawingOperation()
        End Sub

        Public Sub StartEntityEditor(ByVal editor As EntityEditor) Implements IOperationHost.StartEntityEditor
            m_Controller.StartEntityEditor(editor)
        End Sub
#End Region

    End Class

End Namespace
