Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' Draws a room on the current floorplan: a polygon of its inside corners, closed on the first
    ''' corner, Enter or Finish; snaps as a room object does. The room is added in one undo step.
    ''' </summary>
    Public Class DrawRoom
        Inherits DrawRoomObject

        Public Overrides ReadOnly Property OperationText As String
            Get
                Return "Draw Room"
            End Get
        End Property

        ''' <summary>Adds the polygon drawn as a room, named after the rooms the floorplan holds.</summary>
        Protected Overrides Sub Finish()
            Dim polygon = DefinedPolygon
            If polygon Is Nothing OrElse polygon.Points.Count < 3 OrElse polygon.Area <= 0 Then Exit Sub
            Dim floorplan = App.AW.CurrentDocument.CurrentFloorplan
            App.AW.BeginTransaction(OperationText)
            floorplan.Entities.Add(New Room("Room " & (floorplan.Rooms.Count + 1), polygon))
            App.AW.CommitTransaction()
        End Sub
    End Class

    ''' <summary>
    ''' The palette of the floor plan step: the tools that draw the floorplan.
    ''' </summary>
    Public Class FloorplanTools
        Implements IToolPalette

#Region "Fields"
        Private ReadOnly m_Panel As New FlowLayoutPanel With {.FlowDirection = FlowDirection.TopDown}
        Private ReadOnly m_DrawRoomButton As New Button With {.Text = "Draw Room", .Width = 160}
#End Region

        Public Sub New()
            m_Panel.Controls.Add(m_DrawRoomButton)
            AddHandler m_DrawRoomButton.Click, Sub(s, e) App.AW.MainForm.StartDrawingOperation(New DrawRoom)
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
