' Shows a Manual J load review as generated HTML in an embedded web browser, with a season
' selector when cooling loads are included. ShowStep recalculates the building load into _heatLoss
' first, then SetSeasonUI builds the season list from that result, then RefreshView renders the
' HTML for the chosen season. That order matters because SetSeasonUI reads the peak cooling season
' from _heatLoss. Links in the page that contain "step:" are not followed; they switch the main
' form to another view instead.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Quotation.Extensions
Imports Belderio.HeatLoss.ManualJ

Public Class ReviewStep
    Implements IViewInterface

    Public Sub HideStep() Implements IViewInterface.HideStep
        Me.Hide()
    End Sub

    Private Sub WebBrowser1_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating
        Try
            If e.Url IsNot Nothing AndAlso e.Url.ToString.Contains("step:") Then
                ' Drops the first five characters, so "step:DESIGN" becomes "DESIGN". This assumes
                ' the marker starts the URL.
                Dim window = e.Url.ToString.Remove(0, 5)
                ' Cancelling keeps the browser on the generated review page while the main form
                ' changes view.
                e.Cancel = True
                App.AW.MainForm.ShowViewByName(window)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Holds the most recent load result from ShowStep. SetSeasonUI reads its peak cooling season.
    ''' </summary>
    Private _heatLoss As JBuilding

    Private Sub SetSeasonUI()
        If (App.AW.CurrentDocument.DesignSettings.IncludeCoolingLoad = True) Then
            Me.lblSeason.Visible = True
            Me.cbSeason.Visible = True

            ' Both seasons are always offered. Whichever season the calculation reports as peak
            ' gets " (Peak)" added to its description.
            Dim winter = EnumHelper.EnumHelper.GetDescription(Fenestration.CoolingSeason.Winter)
            Dim summer = EnumHelper.EnumHelper.GetDescription(Fenestration.CoolingSeason.Summer)

            Dim comboSource As New List(Of KeyValuePair(Of Fenestration.CoolingSeason, String))()
            Select Case _heatLoss.ZoneLoad.PeakCoolingSeason
                Case Fenestration.CoolingSeason.Winter
                    winter = winter & " (Peak)"
                Case Fenestration.CoolingSeason.Summer
                    summer = summer & " (Peak)"
            End Select
            comboSource.Add(New KeyValuePair(Of Fenestration.CoolingSeason, String)(Fenestration.CoolingSeason.Winter, winter))
            comboSource.Add(New KeyValuePair(Of Fenestration.CoolingSeason, String)(Fenestration.CoolingSeason.Summer, summer))

            Me.cbSeason.DataSource = comboSource
            ' The list holds KeyValuePair items, so binding Value for display and Key for value
            ' makes SelectedValue compare against the season enum.
            Me.cbSeason.DisplayMember = "Value"
            Me.cbSeason.ValueMember = "Key"
            ' Preselects the peak season, so the first render after ShowStep shows the peak case.
            Me.cbSeason.SelectedValue = _heatLoss.ZoneLoad.PeakCoolingSeason
        Else
            Me.lblSeason.Visible = False
            Me.cbSeason.Visible = False
        End If
    End Sub

    Private Sub SeasonChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSeason.SelectionChangeCommitted
        ' Uses SelectionChangeCommitted, which fires only on user choice, so the programmatic
        ' selection in SetSeasonUI does not trigger an extra render.
        Me.RefreshView()
    End Sub

    Public Sub ShowStep() Implements IViewInterface.ShowStep
        Me.Show()
        _heatLoss = ManualJLoadCalculation.CalculateLoad(App.AW.CurrentDocument)
        SetSeasonUI()
        Me.RefreshView()
    End Sub

    Public Sub LeaveStep() Implements IViewInterface.LeaveStep

    End Sub


    Public Function ValidateStep() As Boolean Implements IViewInterface.ValidateStep
        Return False
    End Function

    Public Sub RefreshView() Implements IViewInterface.RefreshView
        ' When cooling is off, the combo has no data source and SelectedItem is Nothing. CType
        ' then yields a default pair, so season takes the enum's zero value.
        Dim kvp = CType(Me.cbSeason.SelectedItem, KeyValuePair(Of Fenestration.CoolingSeason, String))
        Dim season = kvp.Key
        Me.WebBrowser1.DocumentText = ReviewHTML.HTML(App.AW.CurrentDocument, season)
    End Sub

    Public ReadOnly Property [ID] As String Implements IViewInterface.ID
        Get
            Return "REVIEW"
        End Get
    End Property

    Public ReadOnly Property [Control] As System.Windows.Forms.Control Implements IViewInterface.[Control]
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property IsEnabled As Boolean Implements IViewInterface.IsEnabled
        Get
            ' The step is usable only when the add-on runs in Manual J mode. IsVisible follows the
            ' same flag.
            Return LoopCADAddOnBase.Instance.IsManualJ
        End Get
    End Property

    Public ReadOnly Property IsVisible() As Boolean Implements IViewInterface.IsVisible
        Get
            Return Me.IsEnabled
        End Get
    End Property

    Public ReadOnly Property Image() As System.Drawing.Image Implements IViewInterface.Image
        Get
            Return ToolIcons.base_checkmark_32
        End Get
    End Property

    Public ReadOnly Property Title() As String Implements IViewInterface.Title
        Get
            Return "Review"
        End Get
    End Property

    Public ReadOnly Property ToolPalettes() As ToolPaletteCollection Implements IViewInterface.ToolPalettes
        Get
            Return New ToolPaletteCollection
        End Get
    End Property

    Public ReadOnly Property HelpTopicID() As String Implements IViewInterface.HelpTopicID
        Get
            Return "/RadiantHeating/Heatloss/Overview_Heat_Loss.htm"
        End Get
    End Property

End Class
