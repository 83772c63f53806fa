Imports Belderio.Quotation

''' <summary>
''' Edits the terms and comments a project's quote is printed with. The settings passed in are
''' changed only when the dialog closes with OK; Cancel leaves them as they were. The maker's
''' comments are shown but can't be edited.
''' </summary>
Public Class ProjQuoteSettingDialog

#Region " Fields "
    Private m_Settings As QuoteSettings
#End Region

#Region " Constructors "
    ''' <summary>A dialog showing settings, which it writes back on OK.</summary>
    Public Sub New(ByVal settings As QuoteSettings)
        InitializeComponent()
        m_Settings = settings
        TermsTextBox.Text = settings.Terms
        ValidForTextBox.Text = settings.ValidFor
        DeliveryTextBox.Text = settings.Delivery
        FOBTextBox.Text = settings.FOB
        TaxesTextBox.Text = settings.Taxes
        CommentsTextBox.Text = settings.Comments
        OEMCommentsTextBox.Text = settings.ReadOnlyOEMComments
        ' The maker's comments take no room when there are none.
        OEMCommentsLabel.Visible = settings.ReadOnlyOEMComments <> String.Empty
        OEMCommentsTextBox.Visible = OEMCommentsLabel.Visible
    End Sub
#End Region

#Region " Methods "
    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        m_Settings.Terms = TermsTextBox.Text
        m_Settings.ValidFor = ValidForTextBox.Text
        m_Settings.Delivery = DeliveryTextBox.Text
        m_Settings.FOB = FOBTextBox.Text
        m_Settings.Taxes = TaxesTextBox.Text
        m_Settings.Comments = CommentsTextBox.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
#End Region

End Class
