<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CSALoadSummaryReportOptionControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.chkboxShowRoomDetails = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.SuspendLayout()
        '
        'chkboxShowRoomDetails
        '
        Me.chkboxShowRoomDetails.BackgroundStyle.Class = ""
        Me.chkboxShowRoomDetails.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chkboxShowRoomDetails.Location = New System.Drawing.Point(6, 4)
        Me.chkboxShowRoomDetails.Name = "chkboxShowRoomDetails"
        Me.chkboxShowRoomDetails.Size = New System.Drawing.Size(126, 23)
        Me.chkboxShowRoomDetails.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.chkboxShowRoomDetails.TabIndex = 1
        Me.chkboxShowRoomDetails.Text = "Show Room Details"
        '
        'CSALoadSummaryReportOptionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkboxShowRoomDetails)
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "PrintingExporting/Quotation_Reports.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "CSALoadSummaryReportOptionControl"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(168, 30)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents chkboxShowRoomDetails As DevComponents.DotNetBar.Controls.CheckBoxX

End Class
