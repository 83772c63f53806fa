' Shows the current document's Manual J load calculation as one HTML page of worksheets in a
' browser control, as an application view step. ShowStep runs the load calculation and fills the
' season list from its peak cooling season, then calls RefreshView. RefreshView calculates again
' and joins each worksheet's HTML for the selected season. Committing a new season in the list
' calls RefreshView again. The view is visible and enabled only while a document is open and the
' add-on is in Manual J mode.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.HeatLoss.ManualJ.Fenestration






Public Class MJDiagnosticsControl
	Implements IViewInterface

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

	Private JBldg As JBuilding


	Private ReadOnly Property Control As Control Implements IViewInterface.Control
		Get
			Return Me
		End Get
	End Property

	Private ReadOnly Property HelpTopicID As String Implements IViewInterface.HelpTopicID
		Get
			Return "/RadiantHeating/CAD_and_Data_Views.htm"
		End Get
	End Property

	Sub HideStep() Implements IViewInterface.HideStep
		Hide()
	End Sub

	Private ReadOnly Property ID As String Implements IViewInterface.ID
		Get
			Return "MJDIAGNOSTICS"
		End Get
	End Property

	Private ReadOnly Property Image() As Image Implements IViewInterface.Image
		Get
			Return ToolIcons.Table_32
		End Get
	End Property

	Private ReadOnly Property IsEnabled() As Boolean Implements IViewInterface.IsEnabled
		Get
			' Mirrors IsVisible, so the view is usable exactly when it is shown.
			Return IsVisible
		End Get
	End Property

	Private ReadOnly Property IsVisible() As Boolean Implements IViewInterface.IsVisible
		Get
			' Gives True only when both hold: a document is open and the add-on reports Manual J
			' mode.
			If App.AW.CurrentDocument IsNot Nothing Then
				If LoopCADAddOnBase.Instance.IsManualJ Then
					Return True
				Else
					Return False
				End If
			Else
				Return False
			End If
		End Get
	End Property


	Sub LeaveStep() Implements IViewInterface.LeaveStep


	End Sub


	Public Sub RefreshView() Implements IViewInterface.RefreshView
		' With no open document the browser keeps its last page; with any other heat loss method
		' the page is cleared.
		If App.AW.CurrentDocument IsNot Nothing Then

			If (App.AW.CurrentDocument.DesignSettings.HeatlossMethodID = ManualJHeatloss.MethodID) Then
				' Recalculated on every refresh, so the worksheets follow the latest design rather
				' than the building computed in ShowStep.
				JBldg = ManualJLoadCalculation.CalculateLoad(App.AW.CurrentDocument)
				' Reads the season chosen in the list filled by UpdateSeasonData. Every worksheet
				' below is built for that season (the peak one while no list shows: no cooling load).
				Dim season = DirectCast(If(cbSeason.SelectedItem, New KeyValuePair(Of CoolingSeason, String)(JBldg.ZoneLoad.PeakCoolingSeason, "")), KeyValuePair(Of CoolingSeason, String))
				Dim zone = season.Key


				Dim sHTML = "<p>" & Worksheets.Worksheets.SupportingDetails(JBldg, zone) & "</p>"


				sHTML += "<p><hr>" & Worksheets.FormJ1.BuildText(JBldg, JBldg.AllRooms, zone, False) & "</p>"

				sHTML += "<p><hr>" & Worksheets.Worksheets.WorkSheetA(JBldg, zone) & "</p>"

				sHTML += "<p><hr>" & Worksheets.Worksheets.WorksheetB(JBldg, zone) & "</p>"

				sHTML += "<p><hr>" & Worksheets.Worksheets.WorksheetC(JBldg, zone) & "</p>"

				sHTML += "<p><hr>" & Worksheets.Worksheets.WorksheetD(JBldg, zone) & "</p>"

				sHTML += "<p><hr>" & Worksheets.Worksheets.WorksheetERev2(JBldg, zone) & "</p>"

				sHTML += "<p><hr>" & Worksheets.Worksheets.WorksheetF(JBldg, zone) & "</p>"

				sHTML += "<p><hr>" & Worksheets.Worksheets.Soft1(JBldg, zone, True) & "</p>"

				sHTML += "<p><hr>" & Worksheets.Worksheets.WorksheetH(JBldg, zone) & "</p>"

				sHTML += "<p><hr>" & Worksheets.Worksheets.WorksheetI(JBldg, zone) & "</p>"

				sHTML += "<p><hr>" & Worksheets.Worksheets.AEDChart(JBldg, zone) & "</p>"

				sHTML += "<p><hr>" & Worksheets.Worksheets.RoomLoad(JBldg, zone) & "</p>"

				sHTML += "<p><hr>" & Worksheets.Worksheets.MJSummaryTable(JBldg.ZoneLoad, App.AW.MeasureDisplayTemplates.HeatlossTemplate, App.AW.MeasureDisplayTemplates.AreaTemplate) & "</p>"

				' The load method is switched to ASHRAE only after the earlier sections are
				' already in the string, so only the equipment selection section is built after
				' the change.
				Dim jload = JBldg.ZoneLoad
				jload.LoadMethod = JLoadMethod.ASHRAE
				sHTML += "<p><hr>" & Worksheets.Worksheets.EquipmentSelectionData(JBldg, zone) & "</p>"


				WebBrowser.DocumentText = Worksheets.Worksheets.GenerateHTML(sHTML)
			Else
				WebBrowser.DocumentText = String.Empty
			End If

		End If

	End Sub


	Sub ShowStep() Implements IViewInterface.ShowStep
		Show()
		' Calculated here before UpdateSeasonData, which reads PeakCoolingSeason from JBldg.
		JBldg = ManualJLoadCalculation.CalculateLoad(App.AW.CurrentDocument)
		UpdateSeasonData()
		RefreshView()
	End Sub

	Private ReadOnly Property Title() As String Implements IViewInterface.Title
		Get
			Return "Manual J Worksheets"
		End Get
	End Property

	Private ReadOnly Property ToolPalettes() As ToolPaletteCollection Implements IViewInterface.ToolPalettes
		Get
			Return New ToolPaletteCollection
		End Get
	End Property

	Function ValidateStep() As Boolean Implements IViewInterface.ValidateStep

	End Function

	''' <summary>
	''' Example: with a Summer peak, the list shows the Summer description plus " (Peak)" and the
	''' SelectedDate description unchanged, with Summer preselected. Without a cooling load, the
	''' list stays hidden and RefreshView uses the peak season.
	''' </summary>
	Private Sub UpdateSeasonData()
		If App.AW.CurrentDocument.DesignSettings.IncludeCoolingLoad Then
			lblSeason.Visible = True
			cbSeason.Visible = True
			Dim summer = EnumHelper.EnumHelper.GetDescription(CoolingSeason.Summer)
			Dim winter = EnumHelper.EnumHelper.GetDescription(CoolingSeason.SelectedDate)

			Dim seasons As New List(Of KeyValuePair(Of CoolingSeason, String))
			Select Case JBldg.ZoneLoad.PeakCoolingSeason
				Case CoolingSeason.SelectedDate
					winter &= " (Peak)"
				Case CoolingSeason.Summer
					summer &= " (Peak)"
			End Select

			seasons.Add(New KeyValuePair(Of CoolingSeason, String)(CoolingSeason.Summer, summer))
			seasons.Add(New KeyValuePair(Of CoolingSeason, String)(CoolingSeason.SelectedDate, winter))
			' SelectedValue is set last, after the binding and ValueMember, so it matches the Key
			' of one of the bound pairs.
			cbSeason.DataSource = seasons
			cbSeason.DisplayMember = "Value"
			cbSeason.ValueMember = "Key"
			cbSeason.SelectedValue = JBldg.ZoneLoad.PeakCoolingSeason
		Else
			lblSeason.Visible = False
			cbSeason.Visible = False
		End If

	End Sub


	''' <summary>
	''' SelectionChangeCommitted fires only for user choices, not when SelectedValue is set in code,
	''' so filling the list triggers no extra refresh.
	''' </summary>
	Private Sub cbSeason_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cbSeason.SelectionChangeCommitted
		RefreshView()
	End Sub

End Class
