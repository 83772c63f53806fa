' A user control that edits how a quotation report shows prices. It copies a QuotationReportItem's
' price display option and multiplier flag into four pricing check boxes and a multiplier check
' box, and writes the user's choices back to that item. setItem must run before the control loads,
' because Load and every handler read reportItem. User clicks go through handleSettingsChanged,
' which updates the item, shows or hides the multiplier group and raises ReportOptionsChanged.
' SaveSettings and LoadSettings move the item's two values to or from program settings or the
' current document's storage, under a section named "ReportSettings." plus the item ID.
Imports Belderio.CAD.Application

Public Class QuoteReportOptionControl
    Inherits UserControl
    Implements IReportOptionControl

#Region "Methods"
    ''' <summary>
    ''' Stores the item that every other method reads and writes; if this is not called before Load,
    ''' reportItem is Nothing there.
    ''' </summary>
    Friend Sub setItem(quotationReportItem As Belderio.LoopCAD.QuotationReportItem)
        Me.reportItem = quotationReportItem
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub QuoteReportOptionControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Case Else falls back to item pricing, so an unrecognised option value still leaves one
        ' pricing box checked.
        Select Case reportItem.QuotePriceDisplayOption
            Case Belderio.LoopCAD.QuotationReportItem.QuoteDisplayOptionEnum.ShowAllItemPrices
                ItemPricingCheckBox.Checked = True
            Case Belderio.LoopCAD.QuotationReportItem.QuoteDisplayOptionEnum.ShowOnlyTotalPrices
                TotalPricingCheckBox.Checked = True
            Case Belderio.LoopCAD.QuotationReportItem.QuoteDisplayOptionEnum.ShowOnlySubTotalPrices
                SubTotalOnlyCheckBox.Checked = True
            Case Belderio.LoopCAD.QuotationReportItem.QuoteDisplayOptionEnum.ShowNone
                NoPricingCheckBox.Checked = True
            Case Else
                ItemPricingCheckBox.Checked = True
        End Select

        ' The handler is detached while the multiplier box is set from the item, so this
        ' programmatic change does not run handleSettingsChanged and raise ReportOptionsChanged
        ' during load; it is reattached right after.
        RemoveHandler chkboxShowMultiplier.CheckedChanged, AddressOf chkboxShowMultiplier_CheckedChanged
        chkboxShowMultiplier.Checked = reportItem.QuoteShowPriceMultiplier
        AddHandler chkboxShowMultiplier.CheckedChanged, AddressOf chkboxShowMultiplier_CheckedChanged
        ' Shows the multiplier option only when item pricing ended up checked; when shown, this
        ' also copies the box's state back into reportItem.
        handleQuotationMultiplierColumn(ItemPricingCheckBox.Checked)

    End Sub

    Public Sub ReportOptionsEnabled(val As Boolean) Implements IReportOptionControl.ReportOptionsEnabled
        Me.NoPricingCheckBox.Enabled = val
        Me.TotalPricingCheckBox.Enabled = val
        Me.ItemPricingCheckBox.Enabled = val
        Me.SubTotalOnlyCheckBox.Enabled = val
        ' Touches the multiplier box only while it is visible, so a hidden box stays disabled as
        ' handleQuotationMultiplierColumn left it.
        If chkboxShowMultiplier.Visible Then chkboxShowMultiplier.Enabled = val
        EditQuoteSettingBtn.Enabled = val
    End Sub

    Private Sub EditQuoteSettingBtn_Click(sender As Object, e As EventArgs) Handles EditQuoteSettingBtn.Click
        ' The dialog edits the current document's quote settings; only OK raises
        ' ReportOptionsChanged, so Cancel notifies nobody.
        Using dialog As New ProjQuoteSettingDialog(App.AW.CurrentDocument.Quotation.QuoteSettings)
            Dim res As DialogResult = dialog.ShowDialog()
            If res = DialogResult.OK Then
                RaiseEvent ReportOptionsChanged()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The first checked pricing box, tested in the order item, total, subtotal, none, decides the
    ''' display option; if none is checked the option is left as it was, but the event is still
    ''' raised.
    ''' </summary>
    Private Sub handleSettingsChanged()

        Dim isItemsVisible As Boolean = True
        Dim isTotalVisible As Boolean = True

        If ItemPricingCheckBox.Checked = isItemsVisible Then
            reportItem.QuotePriceDisplayOption = Belderio.LoopCAD.QuotationReportItem.QuoteDisplayOptionEnum.ShowAllItemPrices

            handleQuotationMultiplierColumn(isItemsVisible)

        ElseIf TotalPricingCheckBox.Checked = isTotalVisible Then
            reportItem.QuotePriceDisplayOption = Belderio.LoopCAD.QuotationReportItem.QuoteDisplayOptionEnum.ShowOnlyTotalPrices
            handleQuotationMultiplierColumn(False)
        ElseIf SubTotalOnlyCheckBox.Checked = isTotalVisible Then
            reportItem.QuotePriceDisplayOption = Belderio.LoopCAD.QuotationReportItem.QuoteDisplayOptionEnum.ShowOnlySubTotalPrices
            handleQuotationMultiplierColumn(False)
        ElseIf NoPricingCheckBox.Checked = isTotalVisible Then
            reportItem.QuotePriceDisplayOption = Belderio.LoopCAD.QuotationReportItem.QuoteDisplayOptionEnum.ShowNone
            handleQuotationMultiplierColumn(False)
        End If

        RaiseEvent ReportOptionsChanged()
    End Sub

    ''' <summary>
    ''' True shows and enables the multiplier box and GroupBox2, copies the box's Checked into the
    ''' item and puts the edit button at y 177; False hides both, forces the item's flag to False
    ''' and moves the button up to the group's Y, taking its place. The box keeps its Checked value
    ''' while hidden, so returning to item pricing restores it.
    ''' </summary>
    Private Sub handleQuotationMultiplierColumn(bool As Boolean)
        If bool Then
            chkboxShowMultiplier.Enabled = True
            chkboxShowMultiplier.Visible = True
            GroupBox2.Enabled = True
            GroupBox2.Visible = True
            reportItem.QuoteShowPriceMultiplier = chkboxShowMultiplier.Checked
            EditQuoteSettingBtn.Location = New System.Drawing.Point(3, 177)
        Else
            chkboxShowMultiplier.Enabled = False
            chkboxShowMultiplier.Visible = False
            GroupBox2.Enabled = False
            GroupBox2.Visible = False
            reportItem.QuoteShowPriceMultiplier = False
            EditQuoteSettingBtn.Location = New System.Drawing.Point(3, GroupBox2.Location.Y)

        End If
    End Sub

    ''' <summary>
    ''' Acts only when this box is the one reported as newly checked and the change did not come
    ''' from code, so the Checked assignments in Load do not trigger handleSettingsChanged.
    ''' </summary>
    Private Sub NoPricingCheckBox_CheckedChangedEx(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles NoPricingCheckBox.CheckedChangedEx
        If NoPricingCheckBox Is e.NewChecked And Not e.EventSource = DevComponents.DotNetBar.eEventSource.Code Then
            handleSettingsChanged()
        End If
    End Sub

    Private Sub TotalPricingCheckBox_CheckedChangedEx(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles TotalPricingCheckBox.CheckedChangedEx
        If TotalPricingCheckBox Is e.NewChecked And Not e.EventSource = DevComponents.DotNetBar.eEventSource.Code Then
            handleSettingsChanged()
        End If
    End Sub

    Private Sub ItemPricingCheckBox_CheckedChangedEx(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles ItemPricingCheckBox.CheckedChangedEx
        If ItemPricingCheckBox Is e.NewChecked And Not e.EventSource = DevComponents.DotNetBar.eEventSource.Code Then
            handleSettingsChanged()
        End If
    End Sub

    Private Sub SubTotalOnlyCheckBox_CheckedChangedEx(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles SubTotalOnlyCheckBox.CheckedChangedEx
        If SubTotalOnlyCheckBox Is e.NewChecked And Not e.EventSource = DevComponents.DotNetBar.eEventSource.Code Then
            handleSettingsChanged()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the pricing boxes there is no source filter here; during load the handler is detached
    ''' instead.
    ''' </summary>
    Private Sub chkboxShowMultiplier_CheckedChanged(sender As Object, e As EventArgs) Handles chkboxShowMultiplier.CheckedChanged
        handleSettingsChanged()
    End Sub

    ''' <summary>
    ''' Private, so outside code can subscribe only through IReportOptionControl.
    ''' </summary>
    Private Event ReportOptionsChanged() Implements IReportOptionControl.ReportOptionsChanged

    ''' <summary>
    ''' True writes the program-wide default and False writes to the current document; both use the
    ''' same section and two keys. Any exception is swallowed, so a failed write leaves no sign.
    ''' </summary>
    Public Sub SaveSettings(Optional saveProgramDefault As Boolean = False) Implements IReportOptionControl.SaveSettings
        Try

            If saveProgramDefault Then
                App.AW.Settings.Generic("ReportSettings." + reportItem.ID, "QuotePriceDisplayOption") = reportItem.QuotePriceDisplayOption
                App.AW.Settings.Generic("ReportSettings." + reportItem.ID, "ShowPriceMultiplier") = reportItem.QuoteShowPriceMultiplier
            Else
                App.AW.CurrentDocument.GenericStorage("ReportSettings." + reportItem.ID, "QuotePriceDisplayOption") = reportItem.QuotePriceDisplayOption
                App.AW.CurrentDocument.GenericStorage("ReportSettings." + reportItem.ID, "ShowPriceMultiplier") = reportItem.QuoteShowPriceMultiplier
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The program-default branch first checks for the dotted key
    ''' "ReportSettings.&lt;ID&gt;.&lt;name&gt;", so a missing default leaves the item's value
    ''' alone; the document branch passes the item's current value as the third argument. The check
    ''' boxes are not refreshed here, only in Load.
    ''' </summary>
    Public Sub LoadSettings(Optional loadProgramDefault As Boolean = False) Implements IReportOptionControl.LoadSettings
        Try
            If loadProgramDefault Then
                If App.AW.Settings.Generic.ContainsKey("ReportSettings." + reportItem.ID + ".QuotePriceDisplayOption") Then
                    reportItem.QuotePriceDisplayOption = App.AW.Settings.Generic("ReportSettings." + reportItem.ID, "QuotePriceDisplayOption", reportItem.QuotePriceDisplayOption)
                End If
                If App.AW.Settings.Generic.ContainsKey("ReportSettings." + reportItem.ID + ".ShowPriceMultiplier") Then
                    reportItem.QuoteShowPriceMultiplier = App.AW.Settings.Generic("ReportSettings." + reportItem.ID, "ShowPriceMultiplier", reportItem.QuoteShowPriceMultiplier)
                End If
            Else
                reportItem.QuotePriceDisplayOption = App.AW.CurrentDocument.GenericStorage("ReportSettings." + reportItem.ID, "QuotePriceDisplayOption", reportItem.QuotePriceDisplayOption)
                reportItem.QuoteShowPriceMultiplier = App.AW.CurrentDocument.GenericStorage("ReportSettings." + reportItem.ID, "ShowPriceMultiplier", reportItem.QuoteShowPriceMultiplier)
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region
#Region "Fields"
    ''' <summary>
    ''' Set by setItem and shared by every method of the control.
    ''' </summary>
    Private reportItem As Belderio.LoopCAD.QuotationReportItem
#End Region

End Class

''' <summary>
''' Holds a single option flag, False unless a caller sets it.
''' </summary>
Public Class QuoteReportOptions
    Inherits Object

    Public Property ShowAsListPricesWhenNoMultipliers As Boolean = False

End Class
