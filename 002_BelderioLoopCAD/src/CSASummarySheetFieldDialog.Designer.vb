<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CSASummarySheetFieldDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.tbName = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.tbModel = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.tbAddress = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.tbCityProv = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.tbSite = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.tbLot = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.tbPostalCode = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.tbDimInfoBased = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.tbFrontFacing = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.tbAttachedDocs = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.tbNotes = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cbAssumed = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.tbCalcEmail = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.tbCalcFax = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.tbCalcTelephone = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX15 = New DevComponents.DotNetBar.LabelX()
        Me.tbCalcProvState = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.tbCalcAddress = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX()
        Me.tbCalcCompany = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX()
        Me.tbCalcName = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX20 = New DevComponents.DotNetBar.LabelX()
        Me.tbCalcPostalCode = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX21 = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(14, 51)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.PaddingRight = 5
        Me.LabelX1.Size = New System.Drawing.Size(143, 23)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "Client Name:"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'tbName
        '
        '
        '
        '
        Me.tbName.Border.Class = "TextBoxBorder"
        Me.tbName.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbName.Location = New System.Drawing.Point(163, 51)
        Me.tbName.Name = "tbName"
        Me.tbName.Size = New System.Drawing.Size(181, 20)
        Me.tbName.TabIndex = 1
        '
        'tbModel
        '
        '
        '
        '
        Me.tbModel.Border.Class = "TextBoxBorder"
        Me.tbModel.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbModel.Location = New System.Drawing.Point(163, 74)
        Me.tbModel.Name = "tbModel"
        Me.tbModel.Size = New System.Drawing.Size(181, 20)
        Me.tbModel.TabIndex = 2
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(14, 74)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.PaddingRight = 5
        Me.LabelX2.Size = New System.Drawing.Size(143, 23)
        Me.LabelX2.TabIndex = 2
        Me.LabelX2.Text = "Model:"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'tbAddress
        '
        '
        '
        '
        Me.tbAddress.Border.Class = "TextBoxBorder"
        Me.tbAddress.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbAddress.Location = New System.Drawing.Point(163, 97)
        Me.tbAddress.Name = "tbAddress"
        Me.tbAddress.Size = New System.Drawing.Size(181, 20)
        Me.tbAddress.TabIndex = 3
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(14, 97)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.PaddingRight = 5
        Me.LabelX3.Size = New System.Drawing.Size(143, 23)
        Me.LabelX3.TabIndex = 4
        Me.LabelX3.Text = "Address:"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'tbCityProv
        '
        '
        '
        '
        Me.tbCityProv.Border.Class = "TextBoxBorder"
        Me.tbCityProv.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbCityProv.Location = New System.Drawing.Point(163, 120)
        Me.tbCityProv.Name = "tbCityProv"
        Me.tbCityProv.Size = New System.Drawing.Size(181, 20)
        Me.tbCityProv.TabIndex = 4
        '
        'LabelX4
        '
        '
        '
        '
        Me.LabelX4.BackgroundStyle.Class = ""
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Location = New System.Drawing.Point(14, 120)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.PaddingRight = 5
        Me.LabelX4.Size = New System.Drawing.Size(143, 23)
        Me.LabelX4.TabIndex = 6
        Me.LabelX4.Text = "City and Province:"
        Me.LabelX4.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'tbSite
        '
        '
        '
        '
        Me.tbSite.Border.Class = "TextBoxBorder"
        Me.tbSite.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbSite.Location = New System.Drawing.Point(163, 143)
        Me.tbSite.Name = "tbSite"
        Me.tbSite.Size = New System.Drawing.Size(181, 20)
        Me.tbSite.TabIndex = 5
        '
        'LabelX5
        '
        '
        '
        '
        Me.LabelX5.BackgroundStyle.Class = ""
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Location = New System.Drawing.Point(14, 143)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.PaddingRight = 5
        Me.LabelX5.Size = New System.Drawing.Size(143, 23)
        Me.LabelX5.TabIndex = 8
        Me.LabelX5.Text = "Site:"
        Me.LabelX5.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'tbLot
        '
        '
        '
        '
        Me.tbLot.Border.Class = "TextBoxBorder"
        Me.tbLot.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbLot.Location = New System.Drawing.Point(163, 166)
        Me.tbLot.Name = "tbLot"
        Me.tbLot.Size = New System.Drawing.Size(181, 20)
        Me.tbLot.TabIndex = 6
        '
        'LabelX6
        '
        '
        '
        '
        Me.LabelX6.BackgroundStyle.Class = ""
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Location = New System.Drawing.Point(14, 166)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.PaddingRight = 5
        Me.LabelX6.Size = New System.Drawing.Size(143, 23)
        Me.LabelX6.TabIndex = 10
        Me.LabelX6.Text = "Lot:"
        Me.LabelX6.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'tbPostalCode
        '
        '
        '
        '
        Me.tbPostalCode.Border.Class = "TextBoxBorder"
        Me.tbPostalCode.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbPostalCode.Location = New System.Drawing.Point(163, 189)
        Me.tbPostalCode.Name = "tbPostalCode"
        Me.tbPostalCode.Size = New System.Drawing.Size(181, 20)
        Me.tbPostalCode.TabIndex = 7
        '
        'LabelX7
        '
        '
        '
        '
        Me.LabelX7.BackgroundStyle.Class = ""
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Location = New System.Drawing.Point(14, 189)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.PaddingRight = 5
        Me.LabelX7.Size = New System.Drawing.Size(143, 23)
        Me.LabelX7.TabIndex = 12
        Me.LabelX7.Text = "Postal Code:"
        Me.LabelX7.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'tbDimInfoBased
        '
        '
        '
        '
        Me.tbDimInfoBased.Border.Class = "TextBoxBorder"
        Me.tbDimInfoBased.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbDimInfoBased.Location = New System.Drawing.Point(163, 212)
        Me.tbDimInfoBased.Name = "tbDimInfoBased"
        Me.tbDimInfoBased.Size = New System.Drawing.Size(181, 20)
        Me.tbDimInfoBased.TabIndex = 8
        '
        'LabelX8
        '
        '
        '
        '
        Me.LabelX8.BackgroundStyle.Class = ""
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Location = New System.Drawing.Point(14, 212)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.PaddingRight = 5
        Me.LabelX8.Size = New System.Drawing.Size(143, 23)
        Me.LabelX8.TabIndex = 14
        Me.LabelX8.Text = "Dimensional Info Based On:"
        Me.LabelX8.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'tbFrontFacing
        '
        '
        '
        '
        Me.tbFrontFacing.Border.Class = "TextBoxBorder"
        Me.tbFrontFacing.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbFrontFacing.Location = New System.Drawing.Point(163, 235)
        Me.tbFrontFacing.Name = "tbFrontFacing"
        Me.tbFrontFacing.Size = New System.Drawing.Size(107, 20)
        Me.tbFrontFacing.TabIndex = 9
        '
        'LabelX9
        '
        '
        '
        '
        Me.LabelX9.BackgroundStyle.Class = ""
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Location = New System.Drawing.Point(14, 235)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.PaddingRight = 5
        Me.LabelX9.Size = New System.Drawing.Size(143, 23)
        Me.LabelX9.TabIndex = 16
        Me.LabelX9.Text = "Front Facing:"
        Me.LabelX9.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'tbAttachedDocs
        '
        '
        '
        '
        Me.tbAttachedDocs.Border.Class = "TextBoxBorder"
        Me.tbAttachedDocs.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbAttachedDocs.Location = New System.Drawing.Point(163, 258)
        Me.tbAttachedDocs.Name = "tbAttachedDocs"
        Me.tbAttachedDocs.Size = New System.Drawing.Size(181, 20)
        Me.tbAttachedDocs.TabIndex = 11
        '
        'LabelX11
        '
        '
        '
        '
        Me.LabelX11.BackgroundStyle.Class = ""
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Location = New System.Drawing.Point(14, 258)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.PaddingRight = 5
        Me.LabelX11.Size = New System.Drawing.Size(143, 23)
        Me.LabelX11.TabIndex = 20
        Me.LabelX11.Text = "Attached Documents:"
        Me.LabelX11.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'tbNotes
        '
        '
        '
        '
        Me.tbNotes.Border.Class = "TextBoxBorder"
        Me.tbNotes.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbNotes.Location = New System.Drawing.Point(163, 281)
        Me.tbNotes.Multiline = True
        Me.tbNotes.Name = "tbNotes"
        Me.tbNotes.Size = New System.Drawing.Size(181, 85)
        Me.tbNotes.TabIndex = 12
        '
        'LabelX12
        '
        '
        '
        '
        Me.LabelX12.BackgroundStyle.Class = ""
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.Location = New System.Drawing.Point(14, 281)
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.PaddingRight = 5
        Me.LabelX12.Size = New System.Drawing.Size(143, 23)
        Me.LabelX12.TabIndex = 22
        Me.LabelX12.Text = "Notes:"
        Me.LabelX12.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX17
        '
        '
        '
        '
        Me.LabelX17.BackgroundStyle.Class = ""
        Me.LabelX17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX17.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX17.Location = New System.Drawing.Point(12, 12)
        Me.LabelX17.Name = "LabelX17"
        Me.LabelX17.Size = New System.Drawing.Size(303, 23)
        Me.LabelX17.TabIndex = 32
        Me.LabelX17.Text = "CSA Summary Sheet Information"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(523, 355)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(67, 23)
        Me.btnOK.TabIndex = 21
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(596, 355)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(67, 23)
        Me.btnCancel.TabIndex = 22
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cbAssumed
        '
        '
        '
        '
        Me.cbAssumed.BackgroundStyle.Class = ""
        Me.cbAssumed.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.cbAssumed.Location = New System.Drawing.Point(276, 235)
        Me.cbAssumed.Name = "cbAssumed"
        Me.cbAssumed.Size = New System.Drawing.Size(77, 23)
        Me.cbAssumed.Style = CType(8, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.cbAssumed.TabIndex = 10
        Me.cbAssumed.Text = "Assumed"
        '
        'LabelX10
        '
        '
        '
        '
        Me.LabelX10.BackgroundStyle.Class = ""
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX10.Location = New System.Drawing.Point(378, 45)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(303, 23)
        Me.LabelX10.TabIndex = 38
        Me.LabelX10.Text = "Calculations Performed By"
        '
        'tbCalcEmail
        '
        '
        '
        '
        Me.tbCalcEmail.Border.Class = "TextBoxBorder"
        Me.tbCalcEmail.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbCalcEmail.Location = New System.Drawing.Point(482, 235)
        Me.tbCalcEmail.Name = "tbCalcEmail"
        Me.tbCalcEmail.Size = New System.Drawing.Size(181, 20)
        Me.tbCalcEmail.TabIndex = 20
        '
        'LabelX13
        '
        '
        '
        '
        Me.LabelX13.BackgroundStyle.Class = ""
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.Location = New System.Drawing.Point(383, 235)
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.Size = New System.Drawing.Size(93, 23)
        Me.LabelX13.TabIndex = 51
        Me.LabelX13.Text = "Email:"
        Me.LabelX13.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'tbCalcFax
        '
        '
        '
        '
        Me.tbCalcFax.Border.Class = "TextBoxBorder"
        Me.tbCalcFax.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbCalcFax.Location = New System.Drawing.Point(482, 212)
        Me.tbCalcFax.Name = "tbCalcFax"
        Me.tbCalcFax.Size = New System.Drawing.Size(181, 20)
        Me.tbCalcFax.TabIndex = 19
        '
        'LabelX14
        '
        '
        '
        '
        Me.LabelX14.BackgroundStyle.Class = ""
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX14.Location = New System.Drawing.Point(383, 212)
        Me.LabelX14.Name = "LabelX14"
        Me.LabelX14.Size = New System.Drawing.Size(93, 23)
        Me.LabelX14.TabIndex = 49
        Me.LabelX14.Text = "Fax:"
        Me.LabelX14.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'tbCalcTelephone
        '
        '
        '
        '
        Me.tbCalcTelephone.Border.Class = "TextBoxBorder"
        Me.tbCalcTelephone.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbCalcTelephone.Location = New System.Drawing.Point(482, 189)
        Me.tbCalcTelephone.Name = "tbCalcTelephone"
        Me.tbCalcTelephone.Size = New System.Drawing.Size(181, 20)
        Me.tbCalcTelephone.TabIndex = 18
        '
        'LabelX15
        '
        '
        '
        '
        Me.LabelX15.BackgroundStyle.Class = ""
        Me.LabelX15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX15.Location = New System.Drawing.Point(383, 189)
        Me.LabelX15.Name = "LabelX15"
        Me.LabelX15.Size = New System.Drawing.Size(93, 23)
        Me.LabelX15.TabIndex = 47
        Me.LabelX15.Text = "Telephone:"
        Me.LabelX15.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'tbCalcProvState
        '
        '
        '
        '
        Me.tbCalcProvState.Border.Class = "TextBoxBorder"
        Me.tbCalcProvState.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbCalcProvState.Location = New System.Drawing.Point(482, 143)
        Me.tbCalcProvState.Name = "tbCalcProvState"
        Me.tbCalcProvState.Size = New System.Drawing.Size(181, 20)
        Me.tbCalcProvState.TabIndex = 16
        '
        'LabelX16
        '
        '
        '
        '
        Me.LabelX16.BackgroundStyle.Class = ""
        Me.LabelX16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX16.Location = New System.Drawing.Point(383, 143)
        Me.LabelX16.Name = "LabelX16"
        Me.LabelX16.Size = New System.Drawing.Size(93, 23)
        Me.LabelX16.TabIndex = 45
        Me.LabelX16.Text = "City and Province:"
        Me.LabelX16.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'tbCalcAddress
        '
        '
        '
        '
        Me.tbCalcAddress.Border.Class = "TextBoxBorder"
        Me.tbCalcAddress.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbCalcAddress.Location = New System.Drawing.Point(482, 120)
        Me.tbCalcAddress.Name = "tbCalcAddress"
        Me.tbCalcAddress.Size = New System.Drawing.Size(181, 20)
        Me.tbCalcAddress.TabIndex = 15
        '
        'LabelX18
        '
        '
        '
        '
        Me.LabelX18.BackgroundStyle.Class = ""
        Me.LabelX18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX18.Location = New System.Drawing.Point(383, 120)
        Me.LabelX18.Name = "LabelX18"
        Me.LabelX18.Size = New System.Drawing.Size(93, 23)
        Me.LabelX18.TabIndex = 43
        Me.LabelX18.Text = "Address:"
        Me.LabelX18.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'tbCalcCompany
        '
        '
        '
        '
        Me.tbCalcCompany.Border.Class = "TextBoxBorder"
        Me.tbCalcCompany.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbCalcCompany.Location = New System.Drawing.Point(482, 97)
        Me.tbCalcCompany.Name = "tbCalcCompany"
        Me.tbCalcCompany.Size = New System.Drawing.Size(181, 20)
        Me.tbCalcCompany.TabIndex = 14
        '
        'LabelX19
        '
        '
        '
        '
        Me.LabelX19.BackgroundStyle.Class = ""
        Me.LabelX19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX19.Location = New System.Drawing.Point(383, 97)
        Me.LabelX19.Name = "LabelX19"
        Me.LabelX19.Size = New System.Drawing.Size(93, 23)
        Me.LabelX19.TabIndex = 41
        Me.LabelX19.Text = "Company:"
        Me.LabelX19.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'tbCalcName
        '
        '
        '
        '
        Me.tbCalcName.Border.Class = "TextBoxBorder"
        Me.tbCalcName.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbCalcName.Location = New System.Drawing.Point(482, 74)
        Me.tbCalcName.Name = "tbCalcName"
        Me.tbCalcName.Size = New System.Drawing.Size(181, 20)
        Me.tbCalcName.TabIndex = 13
        '
        'LabelX20
        '
        '
        '
        '
        Me.LabelX20.BackgroundStyle.Class = ""
        Me.LabelX20.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX20.Location = New System.Drawing.Point(383, 74)
        Me.LabelX20.Name = "LabelX20"
        Me.LabelX20.Size = New System.Drawing.Size(93, 23)
        Me.LabelX20.TabIndex = 39
        Me.LabelX20.Text = "Name:"
        Me.LabelX20.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'tbCalcPostalCode
        '
        '
        '
        '
        Me.tbCalcPostalCode.Border.Class = "TextBoxBorder"
        Me.tbCalcPostalCode.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbCalcPostalCode.Location = New System.Drawing.Point(482, 166)
        Me.tbCalcPostalCode.Name = "tbCalcPostalCode"
        Me.tbCalcPostalCode.Size = New System.Drawing.Size(181, 20)
        Me.tbCalcPostalCode.TabIndex = 17
        '
        'LabelX21
        '
        '
        '
        '
        Me.LabelX21.BackgroundStyle.Class = ""
        Me.LabelX21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX21.Location = New System.Drawing.Point(383, 166)
        Me.LabelX21.Name = "LabelX21"
        Me.LabelX21.Size = New System.Drawing.Size(93, 23)
        Me.LabelX21.TabIndex = 53
        Me.LabelX21.Text = "Postal Code:"
        Me.LabelX21.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CSASummarySheetFieldDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(682, 390)
        Me.Controls.Add(Me.tbCalcPostalCode)
        Me.Controls.Add(Me.LabelX21)
        Me.Controls.Add(Me.tbCalcEmail)
        Me.Controls.Add(Me.LabelX13)
        Me.Controls.Add(Me.tbCalcFax)
        Me.Controls.Add(Me.LabelX14)
        Me.Controls.Add(Me.tbCalcTelephone)
        Me.Controls.Add(Me.LabelX15)
        Me.Controls.Add(Me.tbCalcProvState)
        Me.Controls.Add(Me.LabelX16)
        Me.Controls.Add(Me.tbCalcAddress)
        Me.Controls.Add(Me.LabelX18)
        Me.Controls.Add(Me.tbCalcCompany)
        Me.Controls.Add(Me.LabelX19)
        Me.Controls.Add(Me.tbCalcName)
        Me.Controls.Add(Me.LabelX20)
        Me.Controls.Add(Me.LabelX10)
        Me.Controls.Add(Me.cbAssumed)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.LabelX17)
        Me.Controls.Add(Me.tbNotes)
        Me.Controls.Add(Me.LabelX12)
        Me.Controls.Add(Me.tbAttachedDocs)
        Me.Controls.Add(Me.LabelX11)
        Me.Controls.Add(Me.tbFrontFacing)
        Me.Controls.Add(Me.LabelX9)
        Me.Controls.Add(Me.tbDimInfoBased)
        Me.Controls.Add(Me.LabelX8)
        Me.Controls.Add(Me.tbPostalCode)
        Me.Controls.Add(Me.LabelX7)
        Me.Controls.Add(Me.tbLot)
        Me.Controls.Add(Me.LabelX6)
        Me.Controls.Add(Me.tbSite)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.tbCityProv)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.tbAddress)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.tbModel)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.tbName)
        Me.Controls.Add(Me.LabelX1)
        Me.Name = "CSASummarySheetFieldDialog"
        Me.ShowIcon = False
        Me.Text = "CSA Summary Sheet Information"
        Me.ResumeLayout(False)

End Sub
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tbName As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents tbModel As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tbAddress As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tbCityProv As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tbSite As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tbLot As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tbPostalCode As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tbDimInfoBased As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tbFrontFacing As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tbAttachedDocs As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tbNotes As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cbAssumed As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents tbCalcEmail As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents tbCalcFax As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents tbCalcTelephone As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents tbCalcProvState As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents tbCalcAddress As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents tbCalcCompany As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents tbCalcName As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX20 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tbCalcPostalCode As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX21 As DevComponents.DotNetBar.LabelX
End Class
