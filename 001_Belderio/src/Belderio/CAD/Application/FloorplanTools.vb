Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The palette of the floor plan step: the tools that draw the floorplan.
    ''' </summary>
    Public Class FloorplanTools
        Implements IToolPalette

#Region "Fields"
        Private ReadOnly m_Panel As New FlowLayoutPanel With {.FlowDirection = FlowDirection.TopDown}
        Private ReadOnly m_DrawRoomButton As New Button With {.Text = "Draw Room", .Width = 160}
        Private ReadOnly m_AddWindowButton As New Button With {.Text = "Add Window", .Width = 160}
        Private ReadOnly m_AddDoorButton As New Button With {.Text = "Add Door", .Width = 160}
#End Region

        ''' <summary>Makes the room tool that Draw Room starts (the program's step gives it).</summary>
        Public Property RoomTool As Func(Of DrawingOperationBase)

        Public Sub New()
            m_Panel.Controls.Add(m_DrawRoomButton)
            AddHandler m_DrawRoomButton.Click, Sub(s, e) App.AW.MainForm.StartDrawingOperation(RoomTool.Invoke())
            m_Panel.Controls.Add(m_AddWindowButton)
            m_Panel.Controls.Add(m_AddDoorButton)
            AddHandler m_AddWindowButton.Click, AddressOf AddWindow
            AddHandler m_AddDoorButton.Click, AddressOf AddDoor
        End Sub

        ' Add Window and Add Door place a window or a door of the first commit's sizes: it follows
        ' the pointer along the nearest wall and goes into that wall where clicked.
        Private Sub AddWindow(ByVal sender As Object, ByVal e As EventArgs)
            App.AW.MainForm.StartDrawingOperation(New DragEntityBase(New OpeningEditor(New Document.DrawingEntities.Window(48, 48)), Nothing))
        End Sub

        Private Sub AddDoor(ByVal sender As Object, ByVal e As EventArgs)
            App.AW.MainForm.StartDrawingOperation(New DragEntityBase(New OpeningEditor(New Document.DrawingEntities.Door(32, 72)), Nothing))
        End Sub

#Region "IToolPalette"
        Public ReadOnly Property Control As Control Implements IToolPalette.Control
            Get
                Return m_Panel
            End Get
        End Property

        Public ReadOnly Property DefaultWidth As Integer Implements IToolPalette.DefaultWidth
            Get
                Return 180
            End Get
        End Property

        Public ReadOnly Property ID As String Implements IToolPalette.ID
            Get
                Return "FLOORPLANTOOLS"
            End Get
        End Property

        Public ReadOnly Property Image As Image Implements IToolPalette.Image
            Get
                Return Nothing
            End Get
        End Property

        Public Property LayoutData As String = "" Implements IToolPalette.LayoutData

        Public ReadOnly Property Title As String Implements IToolPalette.Title
            Get
                Return "Floorplan"
            End Get
        End Property

        Public Sub Disable() Implements IToolPalette.Disable
            m_Panel.Enabled = False
        End Sub

        Public Sub Enable() Implements IToolPalette.Enable
            m_Panel.Enabled = True
        End Sub
#End Region

    End Class

End Namespace
