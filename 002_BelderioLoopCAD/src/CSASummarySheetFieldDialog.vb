' A Windows Forms dialog for editing the title and calculator contact fields of the current
' document's CSA summary sheet report. On construction it copies any stored field info from the
' document's CSA settings into the controls, or starts a blank object when none is stored. OK
' copies every control back and stores the object in the settings; Cancel closes without writing
' anything.
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss

Public Class CSASummarySheetFieldDialog

    ''' <summary>
    ''' Set once in Init and never replaced, so FieldInfo returns the object that OK wrote to the
    ''' settings.
    ''' </summary>
    Private m_FieldInfo As CSASummarySheetFieldInfo
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Init must follow InitializeComponent because it writes into the controls that call
        ' creates.
        Init()

    End Sub

    Public ReadOnly Property FieldInfo As CSASummarySheetFieldInfo
        Get
            Return m_FieldInfo
        End Get
    End Property

    Private Sub Init()
        ' When nothing is stored, the controls keep their designer defaults and the new blank
        ' object reaches the settings only if OK is pressed.
        If Not App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo Is Nothing Then

            m_FieldInfo = App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo
            tbName.Text = m_FieldInfo.Name
            tbModel.Text = m_FieldInfo.Model
            tbAddress.Text = m_FieldInfo.Address
            tbCityProv.Text = m_FieldInfo.CityProv
            tbSite.Text = m_FieldInfo.Site
            tbLot.Text = m_FieldInfo.Lot
            tbPostalCode.Text = m_FieldInfo.PostalCode
            tbDimInfoBased.Text = m_FieldInfo.DimInfoBased
            tbFrontFacing.Text = m_FieldInfo.FrontFacing
            tbAttachedDocs.Text = m_FieldInfo.AttachedDocuments
            tbNotes.Text = m_FieldInfo.Notes
            cbAssumed.Checked = m_FieldInfo.Assumed


            tbCalcName.Text = m_FieldInfo.CalcName
            tbCalcAddress.Text = m_FieldInfo.CalcAddress
            tbCalcCompany.Text = m_FieldInfo.CalcCompany
            ' CalcCityProv is shown in and read back from the box named tbCalcProvState.
            tbCalcProvState.Text = m_FieldInfo.CalcCityProv
            tbCalcPostalCode.Text = m_FieldInfo.CalcPostalCode
            tbCalcTelephone.Text = m_FieldInfo.CalcTelephone
            tbCalcFax.Text = m_FieldInfo.CalcFax
            tbCalcEmail.Text = m_FieldInfo.CalcEmail

        Else
            m_FieldInfo = New CSASummarySheetFieldInfo
        End If
    End Sub

    Private Sub UpdateTitleInfo()
        m_FieldInfo.Name = tbName.Text
        m_FieldInfo.Model = tbModel.Text
        m_FieldInfo.Address = tbAddress.Text
        m_FieldInfo.CityProv = tbCityProv.Text
        m_FieldInfo.Site = tbSite.Text
        m_FieldInfo.Lot = tbLot.Text
        m_FieldInfo.PostalCode = tbPostalCode.Text
        m_FieldInfo.DimInfoBased = tbDimInfoBased.Text
        m_FieldInfo.FrontFacing = tbFrontFacing.Text
        m_FieldInfo.AttachedDocuments = tbAttachedDocs.Text
        m_FieldInfo.Notes = tbNotes.Text

        m_FieldInfo.CalcName = tbCalcName.Text
        m_FieldInfo.CalcCompany = tbCalcCompany.Text
        m_FieldInfo.CalcAddress = tbCalcAddress.Text
        m_FieldInfo.CalcCityProv = tbCalcProvState.Text
        m_FieldInfo.CalcPostalCode = tbCalcPostalCode.Text
        m_FieldInfo.CalcTelephone = tbCalcTelephone.Text
        m_FieldInfo.CalcFax = tbCalcFax.Text
        m_FieldInfo.CalcEmail = tbCalcEmail.Text

        m_FieldInfo.Assumed = cbAssumed.Checked
        ' Any OK marks the info as non-default, even when no box was changed.
        m_FieldInfo.IsDefault = False

        ' This assignment is what puts a newly created object into the settings.
        App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo = m_FieldInfo

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        UpdateTitleInfo()
        ' DialogResult lets a ShowDialog caller tell OK from Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
