''' <summary>
''' Prints a building's flags under a bold "Warnings" heading on a portrait letter page. The
''' constructor stores the building, and Detail1_Format reads its flags as the section formats,
''' joining their descriptions into one string for the 7pt text box. The detail section holds the
''' title, the text box and a page-break control at its top, and is kept together.
''' </summary>
Public Class WarningsFooterPortrait
    Inherits DataDynamics.ActiveReports.ActiveReport

#Region " Public Constructors "
    Public Sub New(ByVal building As HeatLoss.ManualJ.JBuilding)
        MyBase.New()

        '
        ' Required for ActiveReports Designer support
        '
        InitializeComponent()

		' Detail1_Format reads this field without a Nothing check, so a building must be supplied
		' here before the report runs.
		Me.m_building = building
    End Sub

#End Region

#Region " Event Handlers "
	''' <summary>
	''' Errors are listed ahead of all other flags, so the flags are walked twice. With no flags the
	''' text box keeps its designer text of Nothing.
	''' </summary>
	Private Sub Detail1_Format(ByVal sender As System.Object, ByVal eArgs As System.EventArgs) Handles Detail1.Format
		If Me.m_building.Flags.Count > 0 Then
			Dim errors As String = String.Empty
			For Each flag As HeatLoss.ManualJ.JFlag In Me.m_building.Flags
				If flag.Severity = Library.ErrorSeverity.Err Then
                    ' Each entry is followed by a blank line so that flags stay visually separate
                    ' in the 7pt text box.
                    errors += "*Error* " + flag.Description + ControlChars.CrLf + ControlChars.CrLf
				End If
			Next

			For Each flag As HeatLoss.ManualJ.JFlag In Me.m_building.Flags
				' This pass takes every severity other than Err, so each flag appears exactly
				' once.
				If flag.Severity <> Library.ErrorSeverity.Err Then
                    errors += flag.Description + ControlChars.CrLf + ControlChars.CrLf
				End If
			Next

			' For example, an Err flag "A" and a warning "B" give "*Error* A", two CrLf, "B", two
			' CrLf, so the text ends with a blank line.
			Me.WarningsTextBox.Text = errors
		End If
	End Sub
#End Region

#Region " Dispose "
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
		End If
		MyBase.Dispose(disposing)
	End Sub
#End Region

#Region " Designer "
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As New System.Resources.ResourceManager(GetType(WarningsFooterPortrait))
		Me.Detail1 = New DataDynamics.ActiveReports.Detail()
		Me.lblTitle = New DataDynamics.ActiveReports.Label()
		Me.WarningsTextBox = New DataDynamics.ActiveReports.TextBox()
		Me.PageBreak1 = New DataDynamics.ActiveReports.PageBreak()
		CType(Me.lblTitle, System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.WarningsTextBox, System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me, System.ComponentModel.ISupportInitialize).BeginInit
		'
		'Detail1
		'
		Me.Detail1.ColumnSpacing = 0!
		Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblTitle, Me.WarningsTextBox, Me.PageBreak1})
		Me.Detail1.Height = 0.45!
		Me.Detail1.KeepTogether = true
		Me.Detail1.Name = "Detail1"
		'
		'lblTitle
		'
		Me.lblTitle.Height = 0.25!
		Me.lblTitle.HyperLink = Nothing
		Me.lblTitle.Left = 0!
		Me.lblTitle.Name = "lblTitle"
		Me.lblTitle.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
		Me.lblTitle.Text = "Warnings"
		Me.lblTitle.Top = 0!
		Me.lblTitle.Width = 3.75!
		'
		'WarningsTextBox
		'
		Me.WarningsTextBox.Height = 0.2!
		Me.WarningsTextBox.Left = 0!
		Me.WarningsTextBox.Name = "WarningsTextBox"
		Me.WarningsTextBox.Style = "font-family: Arial; font-size: 7pt; ddo-char-set: 1"
		Me.WarningsTextBox.Text = Nothing
		Me.WarningsTextBox.Top = 0.25!
		Me.WarningsTextBox.Width = 7.437!
		'
		'PageBreak1
		'
		Me.PageBreak1.Height = 0.2!
		Me.PageBreak1.Left = 0!
		Me.PageBreak1.Name = "PageBreak1"
		Me.PageBreak1.Size = New System.Drawing.SizeF(6.5!, 0.2!)
		Me.PageBreak1.Top = 0!
		Me.PageBreak1.Width = 6.5!
		'
		'WarningsFooterPortrait
		'
		Me.MasterReport = false
		Me.PageSettings.Margins.Bottom = 0.5!
		Me.PageSettings.Margins.Left = 0!
		Me.PageSettings.Margins.Right = 0!
		Me.PageSettings.Margins.Top = 0!
		Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Portrait
		Me.PageSettings.PaperHeight = 11!
		Me.PageSettings.PaperWidth = 8.5!
		Me.PrintWidth = 7.5!
		Me.ScriptLanguage = "VB.NET"
		Me.Sections.Add(Me.Detail1)
		Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; f"& _ 
			"ont-size: 10pt; color: Black; ddo-char-set: 186", "Normal"))
		CType(Me.lblTitle, System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.WarningsTextBox, System.ComponentModel.ISupportInitialize).EndInit
		CType(Me, System.ComponentModel.ISupportInitialize).EndInit

	End Sub
#End Region

#Region " Private Variables "
	Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
	Private WithEvents lblTitle As DataDynamics.ActiveReports.Label
	Private WithEvents WarningsTextBox As DataDynamics.ActiveReports.TextBox
	Private WithEvents PageBreak1 As DataDynamics.ActiveReports.PageBreak

	Private m_building As HeatLoss.ManualJ.JBuilding
    Private m_document As CAD.Document.CADDocument
#End Region

End Class
