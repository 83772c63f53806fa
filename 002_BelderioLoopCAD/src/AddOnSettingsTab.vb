' Shows the main add-on's logo, subtitle, version, website and price-file version on a settings
' tab, and lets the user import or remove a price file from a drop-down menu. ReadProperties fills
' every label from AW.MainAddOn. The two price-file menu items run commands, and only a successful
' import updates the pricing label directly. Apply, Clear and validation do nothing beyond
' returning.
Imports Belderio.CAD.Application
Imports Belderio.CAD
Imports Belderio.Library

Imports Belderio.Library.EnumInfoProvider
Public Class AddOnSettingsTab
    Implements ISettingsTab

    Private _caption As String

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Chains to the designer constructor first so the controls exist before the caption, which
    ''' later feeds Description and TabName, is stored.
    ''' </summary>
    Public Sub New(ByVal caption As String)
        Me.New()
        _caption = caption
    End Sub

    Public Overridable Sub ApplyProperties() Implements ISettingsTab.ApplyProperties

    End Sub

    Public ReadOnly Property Description As String Implements ISettingsTab.Description
        Get
            Return _caption
        End Get
    End Property

    Public ReadOnly Property ID As String Implements ISettingsTab.ID
        Get
            Return "LOOPCADADDON"
        End Get
    End Property

    Public Overridable Sub ReadProperties() Implements ISettingsTab.ReadProperties


        ' The same add-on object is later viewed as IMaterialsList, so it must implement both
        ' interfaces.
        Dim mainaddon As ILoopCADAddOn = AW.MainAddOn

        LogoPicture.Image = mainaddon.ReportLogo

        AddOnTitleLabel.Text = mainaddon.Info.SubTitle
        VersionLabel.Text = "Version:" & mainaddon.Version
        ' Wrapping the site in anchor markup makes the label raise MarkupLinkClick, handled below.
        WebSiteLabel.Text = "<a>" & mainaddon.Info.OEMWebSite & "</a>"


        Dim ml As IMaterialsList = mainaddon
        ' With no current pricing version the label is hidden rather than left with stale or empty
        ' text.
        If Not ml.ComponentData.CurrentPricingVersion Is Nothing Then
            PriceFileVersionLabelX.Text = "Pricing Version: " & ml.ComponentData.CurrentPricingVersion.ToString

            PriceFileVersionLabelX.Visible = True
        Else
            PriceFileVersionLabelX.Visible = False
        End If



    End Sub

    Public ReadOnly Property TabEnabled As Boolean Implements ISettingsTab.TabEnabled
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property TabName As String Implements ISettingsTab.TabName
        Get
            ' VB string comparison treats Nothing as empty, so the parameterless constructor also
            ' falls back to the default name.
            If _caption <> String.Empty Then
                Return _caption
            Else
                Return "Add-on Information"
            End If
        End Get
    End Property

    Public Function ValidateTab() As Boolean Implements ISettingsTab.ValidateTab
        Return True
    End Function

    Private Sub LabelX4_MarkupLinkClick(ByVal sender As System.Object, ByVal e As DevComponents.DotNetBar.MarkupLinkClickEventArgs) Handles WebSiteLabel.MarkupLinkClick
        Dim mainaddon As ILoopCADAddOn = AW.MainAddOn

        Belderio.UI.ExternalURI.OpenURI("http://" & mainaddon.Info.OEMWebSite)
    End Sub

    Public Sub Clear() Implements ISettingsTab.Clear

    End Sub

    Private Sub MoreButton_Click(sender As Object, e As EventArgs) Handles MoreButton.Click

        Dim ml As IMaterialsList = AW.MainAddOn
        ' Enablement is recomputed on every open by asking a fresh command; the menu appears just
        ' below the button.
        RemoveImportedPriceFileToolStripMenuItem.Enabled = New ClearPriceListFileCommand().CanExecute
        MoreContextMenuStrip.Show(MoreButton, 0, MoreButton.Height)

    End Sub

    Private Sub ImportPriceFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportPriceFileToolStripMenuItem.Click

        Dim cmd As New ImportPriceListCommand
        cmd.Execute()
        ' An empty result leaves the label untouched.
        If Not String.IsNullOrEmpty(cmd.ResultPricingVersion) Then
            PriceFileVersionLabelX.Text = "Pricing Version: " & cmd.ResultPricingVersion
            PriceFileVersionLabelX.Visible = True
        End If
    End Sub

    Private Sub RemoveImportedPriceFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveImportedPriceFileToolStripMenuItem.Click
        Dim cmd As New ClearPriceListFileCommand
        cmd.Execute()
    End Sub
End Class
