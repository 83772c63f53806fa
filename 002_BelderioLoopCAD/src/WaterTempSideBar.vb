' Compiled only when CADAPP is "Belderio.HeatCAD". It hosts a WaterTempTreeControl as a tool
' palette and turns a pick in that tree into the document's selection. The host reads the
' IToolPalette properties for identity, title and width, and switches the palette with Enable and
' Disable. UpdateTree simply passes through to the tree.
#If CADAPP = "Belderio.HeatCAD" Then
Imports Belderio.CAD.Application

Public Class WaterTempSideBar
    Implements IToolPalette

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub UpdateTree()
        WaterTempTreeControl1.UpdateTree()
    End Sub

    Private Sub WaterTempTreeControl1_NodeSelected(ByVal sender As Object, ByVal e As EventArgs) Handles WaterTempTreeControl1.NodeSelected
        ' Only picks that are CADEntity objects reach the selection; supplies or other non-entity
        ' tags leave the document selection as it was.
        If TypeOf WaterTempTreeControl1.SelectedItem Is CAD.Document.DrawingEntities.CADEntity Then
            Dim ent As CAD.Document.DrawingEntities.CADEntity = WaterTempTreeControl1.SelectedItem
            If TypeOf ent Is CAD.Document.DrawingEntities.CADEntity Then
                ' Clearing first makes the picked entity the only selected object, and the view is
                ' redrawn so its highlight shows.
                App.AW.CurrentDocument.SelectedObjects.Clear()
                App.AW.CurrentDocument.SelectedObjects.Add(ent)
                App.AW.MainForm.CurrentView.RefreshView()
            End If
        End If
    End Sub

    Private ReadOnly Property Control As Control Implements IToolPalette.Control
        Get
            Return Me
        End Get
    End Property

    Private ReadOnly Property DefaultWidth As Integer Implements IToolPalette.DefaultWidth
        Get
            ' Reports the palette's current width, so the default follows whatever size the
            ' control has at the time it is asked.
            Return Me.Width
        End Get
    End Property

    Public Sub Disable() Implements IToolPalette.Disable
        Me.Enabled = False
    End Sub

    Public Sub Enable() Implements IToolPalette.Enable
        Me.Enabled = True
        ' Docking is set again on each enable so the tree fills the whole palette.
        WaterTempTreeControl1.Dock = DockStyle.Fill
    End Sub

    Private ReadOnly Property ID As String Implements IToolPalette.ID
        Get
            Return "WATERTEMPS"
        End Get
    End Property

    Private ReadOnly Property Image As Image Implements IToolPalette.Image
        Get
            Return Nothing
        End Get
    End Property

    Private Property LayoutData As String Implements IToolPalette.LayoutData

    Private ReadOnly Property Title As String Implements IToolPalette.Title
        Get
            Return "Water Temperatures"
        End Get
    End Property
End Class

#End If
