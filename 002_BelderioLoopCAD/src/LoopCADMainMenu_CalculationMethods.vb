Imports Belderio.CAD.UserControls
Imports DevComponents.DotNetBar
Imports Belderio.UI.Extensions
Imports Belderio.HeatLoss
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.Extensions
Imports Belderio.LoopCAD.Extensions.UI
Imports System.Text
Imports System.Web

''' <summary>
''' Main-menu panel listing the heat-loss calculation methods, each with a NOTICE link and an
''' enabled or upgrade status, above the ACCA message block.
''' </summary>
Public Class LoopCADMainMenu_CalculationMethods
    ''' <summary>
    ''' Construct Methods instance
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub LoopCADMainMenu_CalculationMethods_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Any failure here is swallowed so the menu still loads, possibly without method buttons.
        Try
            ' Save the control pixel location
            pntAccaHeading = accaHeading.Location
            pntAccaHeadingShadow = accaHeadingShadow.Location

            pntPoweredPanel = MJ8PoweredPanelEx.Location
            pntPoweredPanelShadow = MJ8PoweredPanelExShadow.Location
            ' This must be captured before PopulateCalculationMethods, because
            ' ConfigureAccaApprovedMessage moves the label back to pntPowered and would otherwise
            ' use (0,0).
            pntPowered = lblMJ8Powered.Location

            ' Configure this view
            PopulateCalculationMethods()
        Catch
        End Try

    End Sub
#Region "Constants"
    ''' <summary>
    ''' None adds no flag to the activation URL; Renew and Upgrade each append their own query flag.
    ''' </summary>
    Private Enum WebsiteActivationURLType
        None = 0
        Renew = 1
        Upgrade = 2
    End Enum

#End Region

#Region "Variables"
    Private customExpand As Integer = -2
    Private pntAccaHeading As Point
    Private pntAccaHeadingShadow As Point
    Private pntPoweredPanel As Point
    Private pntPoweredPanelShadow As Point
    Private pntLogo As Point
    Private pntPowered As Point
    Private pntHeatlossMethodsPanel As Point
    Private pntHeatlossMethodsPanelShadow As Point
    Private pntMethodsContainer As Point

#End Region

#Region "Methods"
    ''' <summary>
    ''' Populates the Calculation Method buttons
    ''' </summary>
    Protected Sub PopulateCalculationMethods()

        Try
            ' do the main menu
            Me.ConfigureAccaApprovedMessage()

            ' Manual methods are skipped, so they never get a button.
            For Each method As IHeatlossMethod In LoopCADAddOnBase.HeatlossMethods(False)
                ' Starts enabled and the rules below can only turn it off, so the Standard edition
                ' disables every method, Manual J included.
                Dim calculationEnabled As Boolean = True
                If method.IsManual Then
                    Continue For
                End If

                'LC-4699 "Enable or disable Manual J depending on the entered licences"
                If Not LoopCADAddOnBase.Instance().IsManualJEnabled _
                    And method.ID = ManualJ.ManualJ.MethodID Then
                    calculationEnabled = False
                End If

                'LC-4780 Disable Standard 
                If LoopCADAddOnBase.Instance.Edition = LoopCADEditions.Standard Then
                    calculationEnabled = False
                End If

                ' The method ID becomes the NOTICE link href and is looked up again when the link
                ' is clicked.
                Me.HeatlossMethodsPanel.Items.Add(CreateCalculationMethodButton(method.Logo, method.ID, calculationEnabled))


            Next

            ' artificially set the cs height so that the graphic can scale the control border appropriately
            Dim pHeight As Integer = CType(HeatlossMethodsPanel.Items(0).SubItems(0), DevComponents.DotNetBar.LabelItem).Height + 1 'height of one item plus the top border
            ' With 70-pixel labels each row is 71 high, so three methods give 213. If no method
            ' was added, Items(0) throws and the shadow keeps its designer height of 111.
            Me.HeatlossMethodsPanelShadow.Height = pHeight * HeatlossMethodsPanel.Items.Count

            ' move the shadow into position
            HeatlossMethodsPanel.RecalcLayout()

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Configure the HVAC method message.
    ''' </summary>
    Protected Sub ConfigureAccaApprovedMessage()
        ' When enabled, the logo shows beside a label at 60% width. Otherwise the logo is hidden
        ' and the label widens and moves left into its space.
        If LoopCADAddOnBase.Instance.IsManualJEnabled Then
            ' MJ8 available
            Me.lblMJ8Powered.Text = MJ8EnabledText
            Me.lblMJ8Powered.Location = pntPowered

            ' With the panel 420 wide this gives 252; the 0.9 branch gives 378.
            Me.lblMJ8Powered.Width = Me.MJ8PoweredPanelEx.Width * 0.6
            Me.PoweredACCALogo.Visible = True
            Me.accaHeading.Text = "ACCA® Approved"

        Else
            ' show upgrade message
            Me.lblMJ8Powered.Text = MJ8UpgradeText
            Me.PoweredACCALogo.Visible = False
            Me.lblMJ8Powered.Width = Me.MJ8PoweredPanelEx.Width * 0.9
            Me.lblMJ8Powered.Location = New Point(16, 0)
            Me.accaHeading.Text = "ACCA® Approved MJ8 Version Available"

        End If
    End Sub

    ''' <summary>
    ''' Creates the button container for a calculation method.
    ''' </summary>
    Protected Function CreateCalculationMethodButton(ByVal img As Image, _
                                                     ByVal heatlossMethodID As String, _
                                                     ByVal calculationEnabled As Boolean) As DevComponents.DotNetBar.ItemContainer

        ' create a container to hold the text and arrow
        Dim ic As New ItemContainer With {
            .Orientation = DevComponents.DotNetBar.eOrientation.Horizontal
        }
        ' This one-pixel bottom border is the +1 counted per row in the height calculation.
        ic.BackgroundStyle.BorderBottom = eStyleBorderType.Solid
        ic.BackgroundStyle.BorderBottomWidth = 1
        ic.BackgroundStyle.BorderBottomColor = Color.FromArgb(231, 227, 231)

        ' With the panel 444 wide the logo area is 219, leaving exactly 225 for the 125-wide
        ' notice and the 100-wide status.
        Dim labelItem As New LabelItem With
            {
                .Text = "",
                .Width = Me.HeatlossMethodsPanel.Width - 225,
                .Height = 70,
                .Image = img
            }
        ' Padding only accepts integers
        labelItem.PaddingLeft = 23
        labelItem.PaddingBottom = 23
        labelItem.PaddingTop = 23

        ' notice link
        Dim standardUpgradeLinkLabel As New LabelItem With
            {
                .Text = "<div><a href='" & heatlossMethodID & "'><font color='#284a6c'>NOTICE</font></a></div>",
                .TextAlignment = Drawing.StringAlignment.Near,
                .Width = 125
            }

        ' Disabled methods still get a row and a working NOTICE link; only the status text and
        ' icon differ.
        Dim statusLabelItem As New LabelItem With
            {
                .Text = IIf(calculationEnabled, "", "Upgrade Required"),
                .TextLineAlignment = StringAlignment.Near,
                .TextAlignment = StringAlignment.Center,
                .Font = New Drawing.Font("Segoe UI", 7, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte)),
                .Image = New Bitmap(CType(IIf(calculationEnabled, My.Resources.GreenCheckNew, My.Resources.RedCrossNew), Image), 30, 30),
                .ImagePosition = eImagePosition.Top,
                .Height = 40,
                .Width = 100,
                .PaddingTop = 20
            }

        ' labelItem has no markup text, so in practice only the NOTICE link raises this handler.
        AddHandler labelItem.MarkupLinkClick, AddressOf LabelDefaultMethodNotice_MarkupLinkClick
        AddHandler standardUpgradeLinkLabel.MarkupLinkClick, AddressOf LabelDefaultMethodNotice_MarkupLinkClick

        ic.SubItems.Add(labelItem)
        ic.SubItems.Add(standardUpgradeLinkLabel)
        ic.SubItems.Add(statusLabelItem)

        Return ic

    End Function

    ''' <summary>
    ''' Display the calculation method disclaimer when clicked
    ''' </summary>
    ''' <param name="sender">Markuplink</param>
    ''' <param name="e">Link click args</param>
    Private Sub LabelDefaultMethodNotice_MarkupLinkClick(sender As Object, e As MarkupLinkClickEventArgs)

        Dim heatlossMethods As HeatlossMethodCollection = LoopCADAddOnBase.HeatlossMethods(False)

        ' An href that is not a known method ID is ignored, and no message box is shown.
        If heatlossMethods.Contains(e.HRef) Then

            Dim heatlossMethod As IHeatlossMethod = heatlossMethods.Item(e.HRef)

            MsgBox(heatlossMethod.Disclaimer, MsgBoxStyle.Information, heatlossMethod.Name)

        End If

    End Sub

    ''' <summary>
    ''' Display the MJ8 link when clicked
    ''' </summary>
    ''' <param name="sender">Markuplink</param>
    ''' <param name="e">Link click args</param>
    Private Sub MJ8ModelLink_MarkupLinkClick(sender As Object, e As MarkupLinkClickEventArgs) Handles lblMJ8Powered.MarkupLinkClick
        ' Any other href does nothing.
        Select Case e.HRef
            Case "UPGRADE"
                Belderio.UI.ExternalURI.OpenURI(GetActivationURL(WebsiteActivationURLType.Upgrade))
            Case "WEBSITE"
                Belderio.UI.ExternalURI.OpenURI(BelderioWebsiteRoot)
            Case "MANUALJ"
                Belderio.UI.ExternalURI.OpenURI(ManualJWebsiteLink)
        End Select
    End Sub

    ''' <summary>
    ''' Generate the activation URL
    ''' </summary>
    ''' <param name="websiteActivationURLType">Kind of activation request</param>
    ''' <returns>The activation URL</returns>
    Private Function GetActivationURL(websiteActivationURLType As WebsiteActivationURLType) As String

        Dim activationLink As New StringBuilder
        ' The query keys are always added in this order. A renewal or upgrade flag, if any, comes
        ' last.
        activationLink.Append(BelderioWebsiteRoot + "/ActivationLanding/?")
        activationLink.Append("ProductLineID=" & App.AW.MainAddOn.Info.ProductLineID)
        activationLink.Append("&InstallID=" & App.AW.Info.InstallID)
        activationLink.Append("&ActivationCode=" & App.AW.Info.ActivationCode)
        activationLink.Append("&OEMID=" & App.AW.MainAddOn.Info.OEMID)
        activationLink.Append("&Version=" & App.AW.MainAddOn.Info.Version)
        ' The edition text is URL-encoded so spaces or reserved characters cannot break the query
        ' string.
        activationLink.Append("&Edition=" & HttpUtility.UrlEncode(App.AW.Info.AppInfo))

        ' For renewal and upgrades. LC-1200
        Select Case websiteActivationURLType
            Case WebsiteActivationURLType.Upgrade
                activationLink.Append("&UpgradeLicense=1")
            Case WebsiteActivationURLType.Renew
                activationLink.Append("&Renew=1")
        End Select

        Return activationLink.ToString

    End Function

    ''' <summary>
    ''' The user account website root
    ''' </summary>
    ''' <returns>The website root URL</returns>
    Friend Shared ReadOnly Property BelderioWebsiteRoot() As String
        Get
            ' This is also the prefix of the activation URL and the target of the WEBSITE link.
            Return "http://www.cadvendor.example"
        End Get
    End Property

#End Region

End Class
