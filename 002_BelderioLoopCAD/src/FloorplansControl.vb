' Shows one FloorplanSettingsControl2 per floorplan of the current document in a flow panel.
' ReadProperties rebuilds the panel from the document and wires each child's three events back to
' apply, refresh, or apply-then-refresh. ApplyProperties writes the children's edits inside a
' single transaction, and only when at least one child reports a change. The two add buttons
' create a floorplan inside a transaction and then apply and rebuild the panel, so the new
' floorplan gets an entry. Child handlers are detached before the old children are disposed during
' each rebuild.
Imports Belderio.UI

Partial Public Class FloorplansControl
	Inherits UserControl
	Implements CAD.Application.ISettingsTab


	Public Sub New()
		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.

	End Sub

    ''' <summary>
    ''' The first pass only decides whether any child changed, so an untouched tab opens no
    ''' transaction. The second pass lets every child apply, changed or not, within one "Edit
    ''' Floorplans" transaction.
    ''' </summary>
    Public Sub ApplyProperties() Implements CAD.Application.ISettingsTab.ApplyProperties

        Dim settingsChanged As Boolean = False
        ' The cast holds because ReadProperties puts nothing but FloorplanSettingsControl2
        ' instances in the panel.
        For Each floorplanControl As FloorplanSettingsControl2 In FlowLayoutPanel.Controls
            If floorplanControl.IsChanged Then settingsChanged = True
        Next

        If settingsChanged Then
            CAD.Application.App.AW.BeginTransaction("Edit Floorplans")

            For Each floorplanControl As FloorplanSettingsControl2 In FlowLayoutPanel.Controls
                floorplanControl.ApplyChanges()
            Next
            CAD.Application.App.AW.CommitTransaction()
        End If

	End Sub

	''' <summary>
	''' Applying before reading matters because ReadProperties disposes the children and rebuilds
	''' them from the document; reversed, edits still held in the children would be discarded.
	''' </summary>
	Private Sub ApplyAndReadProperties()
		ApplyProperties()
		ReadProperties()
	End Sub

    ReadOnly Property ID As String Implements CAD.Application.ISettingsTab.ID
        Get
			Return "FLOORPLANS"
		End Get
	End Property

	''' <summary>
	''' The controls are copied to a list before Clear so that they can still be disposed after the
	''' collection has been emptied; Clear alone only detaches them.
	''' </summary>
	Private Sub ClearFloorplanPanel(controlCollection As ControlCollection)
        'remove controls from flowlayoutpanel
        Dim collection As New List(Of Control)
        For Each ctl As Control In controlCollection
            collection.Add(ctl)
        Next

        'clear
        controlCollection.Clear()

        'dispose
        Try
            For Each item As Control In collection
                item.Dispose()
            Next

        Catch
            'don't care about exceptions here (possibly highly likely)
        End Try
    End Sub

    Public Sub ReadProperties() Implements CAD.Application.ISettingsTab.ReadProperties
        ' Handlers are removed from the old children before they are disposed, so they can no
        ' longer call back into this tab; any failure is swallowed so the rebuild continues.
        Try
            For Each floorplanControl As FloorplanSettingsControl2 In FlowLayoutPanel.Controls
                RemoveHandler floorplanControl.ApplyAllFloorplans, AddressOf ApplyAllChanges
                RemoveHandler floorplanControl.RefreshFloorplans, AddressOf RefreshFloorplans
                RemoveHandler floorplanControl.ApplyAndRefresh, AddressOf ApplyAndRefresh
            Next
        Catch
        End Try

        ' Drawing and layout stay suspended while the panel is rebuilt, so it is not redrawn for
        ' every child added; both are resumed at the end.
        Me.SuspendDrawing()

        FlowLayoutPanel.SuspendLayout()

        ClearFloorplanPanel(FlowLayoutPanel.Controls)

        CAD.Application.App.AW.CurrentDocument.Floorplans.SortByElevation()
        'add controls for each floorplan
        For i = CAD.Application.App.AW.CurrentDocument.Floorplans.Count - 1 To 0 Step -1

            Dim floorplan As CAD.Document.FloorplanDrawing = CAD.Application.App.AW.CurrentDocument.Floorplans(i)

            Dim floorplanControl As New FloorplanSettingsControl2
            ' Each child takes the tab's background colour so the list blends with the tab.
            floorplanControl.BackColor = Me.BackColor
            AddHandler floorplanControl.ApplyAllFloorplans, AddressOf ApplyAllChanges
            AddHandler floorplanControl.RefreshFloorplans, AddressOf RefreshFloorplans
            AddHandler floorplanControl.ApplyAndRefresh, AddressOf ApplyAndRefresh
            floorplanControl.Init(floorplan)

            FlowLayoutPanel.Controls.Add(floorplanControl)
        Next

        FlowLayoutPanel.ResumeLayout(True)

        Me.ResumeDrawing()

    End Sub


    ReadOnly Property TabEnabled As Boolean Implements CAD.Application.ISettingsTab.TabEnabled
        Get
            If CAD.Application.App.AW.CurrentDocument Is Nothing Then Return False


            Dim isSnowMeltOnlyDesign As Boolean = (CAD.Application.App.AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.SNOWMELTDOC)
            ' Unlike the design settings tab, this tab is also disabled when the project defaults
            ' are flagged as snow melt, not only for the snow-melt document type.
            Return (Not CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject) And Not isSnowMeltOnlyDesign
        End Get
    End Property

    ReadOnly Property TabName As String Implements CAD.Application.ISettingsTab.TabName
        Get
            Return "Floorplans"
        End Get
    End Property

    Public Function ValidateTab() As Boolean Implements CAD.Application.ISettingsTab.ValidateTab

        If Me.Validate() Then
            ApplyProperties()
            Return True
        Else
            Return False
        End If

    End Function

    Private Sub AddFloorplanButton_Click(sender As Object, e As EventArgs) Handles AddFloorplanButton.Click
        'add new one to document
        CAD.Application.App.AW.BeginTransaction("Add Floorplan")

        ' A new above-grade floorplan is stacked by setting its FloorplanBelow to the collection's
        ' HighestFloorplan.
        Dim floorplan As CAD.Document.FloorplanDrawing = CAD.Application.App.AW.CurrentDocument.Floorplans.CreateFloorplan("New Floorplan", HeatLoss.FloorplanStructureType.Above_Grade)
        floorplan.FloorplanBelow = CAD.Application.App.AW.CurrentDocument.Floorplans.HighestFloorplan

        'add new control to floorplans panel
        Dim floorplanControl As New FloorplanSettingsControl2

        AddHandler floorplanControl.ApplyAllFloorplans, AddressOf ApplyAllChanges
        AddHandler floorplanControl.RefreshFloorplans, AddressOf RefreshFloorplans
        AddHandler floorplanControl.ApplyAndRefresh, AddressOf ApplyAndRefresh
        floorplanControl.Init(floorplan)

        ' Runs before CommitTransaction, so pending child edits and the new floorplan end in the
        ' same transaction, and the rebuild creates the new floorplan's entry from the document.
        ApplyAndReadProperties()

        CAD.Application.App.AW.CommitTransaction()

    End Sub

	''' <summary>
	''' Raised by a child to write all floorplans' edits, not just its own.
	''' </summary>
	Private Sub ApplyAllChanges(sender As Object, e As EventArgs)
		ApplyProperties()
	End Sub

	''' <summary>
	''' Raised by a child to rebuild the whole panel from the document.
	''' </summary>
	Private Sub RefreshFloorplans(sender As Object, e As EventArgs)
		ReadProperties()
	End Sub

	Private Sub ApplyAndRefresh(sender As Object, e As EventArgs)
		ApplyAndReadProperties()
	End Sub

    Private Sub AddSnowMeltButton_Click(sender As Object, e As EventArgs) Handles AddSnowMeltButton.Click
        'add new one to document
        CAD.Application.App.AW.BeginTransaction("Add Snow Melt")

        ' A snow-melt floorplan is not stacked, so it gets no floorplan below.
        Dim floorplan As CAD.Document.FloorplanDrawing = CAD.Application.App.AW.CurrentDocument.Floorplans.CreateFloorplan("Snow Melt", HeatLoss.FloorplanStructureType.Snow_Melt)
        floorplan.FloorplanBelow = Nothing

        'add new control to floorplans panel
        Dim floorplanControl As New FloorplanSettingsControl2

        AddHandler floorplanControl.ApplyAllFloorplans, AddressOf ApplyAllChanges
        AddHandler floorplanControl.RefreshFloorplans, AddressOf RefreshFloorplans
        AddHandler floorplanControl.ApplyAndRefresh, AddressOf ApplyAndRefresh
        floorplanControl.Init(floorplan)

        ApplyAndReadProperties()

        CAD.Application.App.AW.CommitTransaction()
    End Sub

    ''' <summary>
    ''' The panel is fully rebuilt by ReadProperties, so this method has nothing to clear.
    ''' </summary>
    Public Sub Clear() Implements CAD.Application.ISettingsTab.Clear

    End Sub

    ReadOnly Property Description As String Implements CAD.Application.ISettingsTab.Description
        Get
            Return ""
        End Get
    End Property
End Class
