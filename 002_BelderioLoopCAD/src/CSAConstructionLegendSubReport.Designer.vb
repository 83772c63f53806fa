<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class CSAConstructionLegendSubReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    'ActiveReports Designer generated code
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
        End If

        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents Details As DataDynamics.ActiveReports.Detail

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSAConstructionLegendSubReport))
        Me.Details = New DataDynamics.ActiveReports.Detail()
        Me.picture = New DataDynamics.ActiveReports.Picture()
        Me.description = New DataDynamics.ActiveReports.Label()
        Me.options = New DataDynamics.ActiveReports.Label()
        Me.constructioncode = New DataDynamics.ActiveReports.Label()
        Me.lblDesc = New DataDynamics.ActiveReports.Label()
        Me.lblOptions = New DataDynamics.ActiveReports.Label()
        CType(Me.picture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.description, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.options, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.constructioncode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Details
        '
        Me.Details.ColumnSpacing = 0!
        Me.Details.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.picture, Me.description, Me.options, Me.constructioncode, Me.lblDesc, Me.lblOptions})
        Me.Details.Height = 1.2635!
        Me.Details.KeepTogether = True
        Me.Details.Name = "Details"
        '
        'picture
        '
        Me.picture.Height = 0.9060001!
        Me.picture.ImageData = Nothing
        Me.picture.Left = 0!
        Me.picture.Name = "picture"
        Me.picture.SizeMode = DataDynamics.ActiveReports.SizeModes.Stretch
        Me.picture.Top = 0.063!
        Me.picture.Width = 1.0!
        '
        'description
        '
        Me.description.Height = 0.771!
        Me.description.HyperLink = Nothing
        Me.description.Left = 1.179!
        Me.description.Name = "description"
        Me.description.Style = "font-size: 8.25pt; ddo-char-set: 0"
        Me.description.Text = "description"
        Me.description.Top = 0.342!
        Me.description.Width = 4.979001!
        '
        'options
        '
        Me.options.Height = 0.771!
        Me.options.HyperLink = Nothing
        Me.options.Left = 6.323001!
        Me.options.Name = "options"
        Me.options.Style = "font-size: 8.25pt; ddo-char-set: 0"
        Me.options.Text = "options"
        Me.options.Top = 0.342!
        Me.options.Width = 3.458001!
        '
        'constructioncode
        '
        Me.constructioncode.Height = 0.1979167!
        Me.constructioncode.HyperLink = Nothing
        Me.constructioncode.Left = 0!
        Me.constructioncode.Name = "constructioncode"
        Me.constructioncode.Style = "font-size: 9pt; font-weight: bold; ddo-char-set: 0"
        Me.constructioncode.Text = "code"
        Me.constructioncode.Top = 0.969!
        Me.constructioncode.Width = 1.0!
        '
        'lblDesc
        '
        Me.lblDesc.Height = 0.1979167!
        Me.lblDesc.HyperLink = Nothing
        Me.lblDesc.Left = 1.179!
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Style = "font-size: 9pt; font-weight: bold; ddo-char-set: 0"
        Me.lblDesc.Text = "Description"
        Me.lblDesc.Top = 0.1129999!
        Me.lblDesc.Width = 4.979001!
        '
        'lblOptions
        '
        Me.lblOptions.Height = 0.1979167!
        Me.lblOptions.HyperLink = Nothing
        Me.lblOptions.Left = 6.323001!
        Me.lblOptions.Name = "lblOptions"
        Me.lblOptions.Style = "font-size: 9pt; font-weight: bold; ddo-char-set: 0"
        Me.lblOptions.Text = "Options"
        Me.lblOptions.Top = 0.113!
        Me.lblOptions.Width = 3.458001!
        '
        'CSAConstructionLegendSubReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.Sections.Add(Me.Details)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: itali" &
            "c", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.picture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.description, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.options, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.constructioncode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents picture As DataDynamics.ActiveReports.Picture
    Private WithEvents description As DataDynamics.ActiveReports.Label
    Private WithEvents options As DataDynamics.ActiveReports.Label
    Private WithEvents constructioncode As DataDynamics.ActiveReports.Label
    Private WithEvents lblDesc As DataDynamics.ActiveReports.Label
    Private WithEvents lblOptions As DataDynamics.ActiveReports.Label
End Class
