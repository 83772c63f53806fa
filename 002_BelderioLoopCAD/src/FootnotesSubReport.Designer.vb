Partial Public Class FootnotesSubReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not disposing Then

        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: the following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FootnotesSubReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail
        Me.NotesLabel = New DataDynamics.ActiveReports.Label
        Me.NotesTextBox = New DataDynamics.ActiveReports.TextBox
        CType(Me.NotesLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NotesTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.NotesLabel, Me.NotesTextBox})
        Me.Detail1.Height = 0.4474998!
        Me.Detail1.Name = "Detail1"
        '
        'NotesLabel
        '
        Me.NotesLabel.Height = 0.25!
        Me.NotesLabel.HyperLink = Nothing
        Me.NotesLabel.Left = 0.0!
        Me.NotesLabel.Name = "NotesLabel"
        Me.NotesLabel.Style = "font-family: Arial; font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.NotesLabel.Text = "Notes"
        Me.NotesLabel.Top = 0.0!
        Me.NotesLabel.Width = 3.75!
        '
        'NotesTextBox
        '
        Me.NotesTextBox.Height = 0.1350001!
        Me.NotesTextBox.Left = 0.0!
        Me.NotesTextBox.Name = "NotesTextBox"
        Me.NotesTextBox.Style = "font-family: Arial; font-size: 8.25pt; ddo-char-set: 0"
        Me.NotesTextBox.Top = 0.2499998!
        Me.NotesTextBox.Width = 7.4375!
        '
        'FootnotesSubReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.489583!
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; f" & _
                    "ont-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: it" & _
                    "alic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.NotesLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NotesTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents NotesLabel As DataDynamics.ActiveReports.Label
    Private WithEvents NotesTextBox As DataDynamics.ActiveReports.TextBox
End Class
