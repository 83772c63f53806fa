' Builds a supply/return drawing palette with one pipe-drawing button per tube family, a matching
' auto-size command per family under the reset sizing button, and an inline valve button. A family
' button click goes to circuitToolClick, which reads the family ID back from the button's Tag and
' passes it to startDrawOperation, which hands a new pipe-drawing operation to the main form. A
' separate source button starts dragging a new source entity in the same way.
Imports Belderio.Radiant
Imports Belderio.CAD.Application
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.UI
Imports DevComponents.DotNetBar
Imports System.Windows.Forms

Public Class SupplyReturnToolsPalette
	Implements IToolPalette

	Public Sub New()
		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		m_App = AW
		CreatePlumbingButtonItems()
	End Sub

#Region "Public Methods"

	Private Sub CreatePlumbingButtonItems()
		' Clearing both containers first means a repeated call rebuilds the lists instead of
		' appending duplicate buttons.
		PipeToolContainer.SubItems.Clear()
		ResetSizingButton.SubItems.Clear()

		For Each tubeFam As TubeFamily In LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData.TubeTypes.TubeFamilies()
			Dim bi As ButtonItem = New ButtonItem(tubeFam.Name, tubeFam.Name)
			bi.Visible = True
			bi.ButtonStyle = eButtonStyle.ImageAndText
			bi.Image = Nothing
			bi.ImagePaddingHorizontal = 25
			PipeToolContainer.SubItems.Add(bi)
			' The Tag carries the family ID that circuitToolClick reads back when the button is
			' clicked.
			bi.Tag = tubeFam.ID
			bi.Image = ToolIcons.DrawCircuit
			AddHandler bi.Click, AddressOf circuitToolClick

			' Each command is inserted at index 0, so the submenu lists families in reverse order:
			' families A then B give B above A.
			ResetSizingButton.SubItems.Insert(0, New ButtonCommand(New SetAllPipeToAutoSizeCommand(tubeFam, ConnectorSystemDomain.SupplyReturn)).Control)
		Next
		' The valve button asks its command at the click (the palette is made before any drawing view shows).
		Dim valveCommand As New AddInlineValveCommand
		Dim valveButton As New ButtonItem("AddInlineValve", valveCommand.Text) With {.ButtonStyle = eButtonStyle.ImageAndText, .ImagePaddingHorizontal = 25}
		AddHandler valveButton.Click, Sub() If valveCommand.CanExecute() Then valveCommand.Execute()
		PipeToolContainer.SubItems.Add(valveButton)
	End Sub

	''' <summary>
	''' Gives the same per-family auto-size commands as the reset sizing submenu, as a new
	''' collection built from the current tube families.
	''' </summary>
	Public Function CreateTubeFamilyAutoSizeCommands() As MenuItemCollection
		Dim result As MenuItemCollection = New MenuItemCollection
		For Each tubeFam As TubeFamily In LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData.TubeTypes.TubeFamilies()
			result.Add(New SetAllPipeToAutoSizeCommand(tubeFam, ConnectorSystemDomain.SupplyReturn))
		Next
		Return result
	End Function

#End Region

#Region "Private Methods"

	Private Sub circuitToolClick(sender As Object, e As System.EventArgs)
		Try
			' A sender that is not a ButtonItem, or a Tag that cannot convert to String, throws
			' here, and the Catch still starts drawing with Nothing as the family ID.
			Dim bi As ButtonItem = CType(sender, ButtonItem)

			' A button with no Tag converts to Nothing without throwing.
			Dim selectedTubeID As String = CType(bi.Tag, String)

			startDrawOperation(selectedTubeID)
		Catch
			startDrawOperation(Nothing)
		End Try
	End Sub

	Private Sub startDrawOperation(Optional tubeFamilyID As String = "")

		Dim operation As DrawSnowMeltSupplyReturnPipeOperation = New DrawSnowMeltSupplyReturnPipeOperation(tubeFamilyID, String.Empty)
		AW.MainForm.StartDrawingOperation(operation)

	End Sub

#End Region

#Region "IToolPalette Members"

	''' <summary>
	''' Auto-implemented, so it only holds whatever layout text the host assigns and later reads
	''' back.
	''' </summary>
	Private Property LayoutData() As String Implements IToolPalette.LayoutData

	Private ReadOnly Property DefaultWidth() As Integer Implements IToolPalette.DefaultWidth
		Get
			' Reports the control's width at the moment the host asks, not a fixed value.
			Return Me.Width
		End Get
	End Property

	Private ReadOnly Property Image() As System.Drawing.Image Implements IToolPalette.Image
		Get
			Return Nothing
		End Get
	End Property

	Private ReadOnly Property ID() As String Implements IToolPalette.ID
		Get
			Return "SRDRAWINGTOOLS"
		End Get
	End Property

	Private ReadOnly Property Title() As String Implements IToolPalette.Title
		Get
			Return "S/R Tools"
		End Get
	End Property

	Private ReadOnly Property Control() As System.Windows.Forms.Control Implements IToolPalette.Control
		Get
			Return Me
		End Get
	End Property

#End Region

	Public Sub Disable() Implements IToolPalette.Disable

	End Sub

	Public Sub Enable() Implements IToolPalette.Enable

	End Sub

	Private WithEvents m_App As ApplicationWorkspaceClass 'Returns or sets the workspace associated with this instance
	Private Sub m_App_CurrentDrawingChanged(ByVal sender As Object, ByVal e As DocumentEventArgs) Handles m_App.CurrentDrawingChanged

	End Sub

	Private Sub m_App_DocumentClosed(ByVal sender As Object, ByVal e As DocumentEventArgs) Handles m_App.DocumentClosed

	End Sub

	Private Sub m_App_NewDocumentCreated(ByVal sender As Object, ByVal e As DocumentEventArgs) Handles m_App.NewDocumentCreated

	End Sub

	Private Sub AddSourceButton_Click(sender As Object, e As EventArgs) Handles AddSourceButton.Click
		' The new source entity is wrapped in its editor and given to a drag operation, so it is
		' placed by the user's drag.
		ApplicationWorkspace.MainForm.StartDrawingOperation(New DragEntityBase(New WaterSourceEditor(New PlumbingHydronicSourceEntity), Nothing))
	End Sub
End Class
