Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The Help menu's Tutorial, What's New, Program Activation, Print License Information and Send
    ''' Diagnostics Report: the help file's tutorial, the program's and its maker's web sites, the
    ''' licensing with this installation's key and state, and a report with the program's log.
    ''' </summary>
    Partial Public Class Desktop

#Region "Tutorial and What's New"
        Private Sub Tutorial_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TutorialButton.Click
            App.AW.ShowHelpTopic("/Tutorial.htm")
        End Sub

        Private Sub WhatsNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles WhatsNewButton.Click, WhatsNewOEMButton.Click
            ShowWhatsNew(sender Is Me.WhatsNewOEMButton)
        End Sub

        ''' <summary>
        ''' Opens the web site with the news of the program, or of its maker (the OEM) when oem is
        ''' set; says so when there is none.
        ''' </summary>
        Public Sub ShowWhatsNew(ByVal oem As Boolean)
            Dim address = WhatsNewAddress(oem)
            If String.IsNullOrEmpty(address) Then
                ShowMessage("No web site is known for " & If(oem, "the maker of ", "") & App.AW.AppName & ".", MessageBoxIcon.Information)
            ElseIf Not Belderio.UI.ExternalURI.OpenURI(address) Then
                ShowMessage("The web site " & address & " could not be opened.", MessageBoxIcon.Warning)
            End If
        End Sub

        ''' <summary>
        ''' The web address of the program's news (oem False) or of its maker's: the main add-on's
        ''' OEM web site. A program names its own site by overriding this.
        ''' </summary>
        Protected Overridable Function WhatsNewAddress(ByVal oem As Boolean) As String
            If Not oem OrElse App.AW.MainAddOn Is Nothing OrElse String.IsNullOrEmpty(App.AW.MainAddOn.Info.OEMWebSite) Then Return ""
            Return "http://" & App.AW.MainAddOn.Info.OEMWebSite
        End Function
#End Region

#Region "Licence"
        ''' <summary>The licence state in words, as the licensing reports it.</summary>
        Private Shared Function LicenseStatusText() As String
            If App.AW.Info.IsValid Then Return "Licensed"
            If App.AW.Info.IsTrialExpired Then Return "Trial Expired"
            If App.AW.Info.IsTrial Then Return "Trial"
            Return "Not Licensed"
        End Function

        ''' <summary>The program and edition, this installation's key, its activation code and the licence state.</summary>
        Public Shared Function LicenseInformation() As String()
            Return {App.AW.Info.AppInfo,
                    "Install ID: " & App.AW.Info.InstallID,
                    "Activation code: " & App.AW.Info.ActivationCode,
                    "License status: " & LicenseStatusText()}
        End Function

        Private Sub Activation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ActivationButton.Click
            Dim code = AskActivationCode()
            If Not String.IsNullOrWhiteSpace(code) Then ActivateProgram(code.Trim())
        End Sub

        ''' <summary>The activation code, asked of the user with this installation's key shown; Nothing when cancelled.</summary>
        Protected Overridable Function AskActivationCode() As String
            Using dialog As New Form With {.Text = "Program Activation", .StartPosition = FormStartPosition.CenterParent, .ClientSize = New Size(420, 110), .FormBorderStyle = FormBorderStyle.FixedDialog, .MinimizeBox = False, .MaximizeBox = False}
                Dim code As New TextBox With {.Dock = DockStyle.Top, .Text = App.AW.Info.ActivationCode}
                Dim ok As New Button With {.Text = "Activate", .Dock = DockStyle.Right, .DialogResult = DialogResult.OK}
                Dim cancel As New Button With {.Text = "Cancel", .Dock = DockStyle.Right, .DialogResult = DialogResult.Cancel}
                Dim buttons As New Panel With {.Dock = DockStyle.Bottom, .Height = 32}
                buttons.Controls.AddRange(New Control() {ok, cancel})
                dialog.Controls.Add(code)
                dialog.Controls.Add(New Label With {.Dock = DockStyle.Top, .Height = 44, .Text = "Install ID: " & App.AW.Info.InstallID & vbCrLf & "Activation code:"})
                dialog.Controls.Add(buttons)
                dialog.AcceptButton = ok
                dialog.CancelButton = cancel
                If dialog.ShowDialog(Me) = DialogResult.OK Then Return code.Text
            End Using
            Return Nothing
        End Function

        ''' <summary>
        ''' Hands the activation code to the licensing, which activates the program or refuses; the
        ''' code is kept in the settings only once the licensing took it. Tells the user either way.
        ''' </summary>
        Public Function ActivateProgram(ByVal code As String) As Boolean
            If IntelliLock.Licensing.License_DeActivator.ReactivateLicense(code) Then
                App.AW.Settings.ActivationCode = code
                App.AW.SaveSettings()
                ShowMessage("The program was activated.", MessageBoxIcon.Information)
                Return True
            End If
            ShowMessage("The activation was refused. License status: " & LicenseStatusText() & ".", MessageBoxIcon.Warning)
            Return False
        End Function

        ''' <summary>
        ''' Help > Print License Information: a print preview of the licence information, printed from
        ''' there; with no printer the information is shown and the user told.
        ''' </summary>
        Private Sub PrintLicenseInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintLicenseInfoButton.Click
            Dim text = String.Join(vbCrLf, LicenseInformation())
            If Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
                ShowMessage("No printer is installed." & vbCrLf & vbCrLf & text, MessageBoxIcon.Information)
                Exit Sub
            End If
            Using document As New Drawing.Printing.PrintDocument With {.DocumentName = "License Information"}
                AddHandler document.PrintPage, Sub(s, page) page.Graphics.DrawString(text, Me.Font, Brushes.Black, page.MarginBounds)
                Using preview As New PrintPreviewDialog With {.Document = document, .ClientSize = New Size(800, 600)}
                    preview.ShowDialog(Me)
                End Using
            End Using
        End Sub
#End Region

#Region "Diagnostics report"
        Private Sub Diagnostics_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DiagnosticsButton.Click
            SendDiagnosticsReport()
        End Sub

        ''' <summary>
        ''' Writes the diagnostics report to a file the user chooses, to send to support, and says where.
        ''' </summary>
        Public Sub SendDiagnosticsReport()
            Dim fileName = AskReportFileName()
            If String.IsNullOrEmpty(fileName) Then Exit Sub
            IO.File.WriteAllText(fileName, DiagnosticsReport())
            ShowMessage("The diagnostics report was saved as " & fileName & ". Send this file to support.", MessageBoxIcon.Information)
        End Sub

        ''' <summary>The file the report goes to, asked of the user; Nothing when cancelled.</summary>
        Protected Overridable Function AskReportFileName() As String
            Using dialog As New SaveFileDialog With {.Filter = "Text files (*.txt)|*.txt", .DefaultExt = "txt", .FileName = "Diagnostics Report.txt"}
                If dialog.ShowDialog(Me) = DialogResult.OK Then Return dialog.FileName
            End Using
            Return Nothing
        End Function

        ''' <summary>The licence information, the system and the program's log.</summary>
        Public Function DiagnosticsReport() As String
            Dim lines As New List(Of String)(LicenseInformation())
            lines.Add("System: " & Environment.OSVersion.ToString() & ", runtime " & Environment.Version.ToString())
            Dim log = LogFileName
            lines.Add("")
            lines.Add("Log: " & If(log, ""))
            If Not String.IsNullOrEmpty(log) AndAlso IO.File.Exists(log) Then
                Using reader As New IO.StreamReader(New IO.FileStream(log, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite))
                    lines.Add(reader.ReadToEnd())
                End Using
            End If
            Return String.Join(vbCrLf, lines)
        End Function

        ''' <summary>The file the program logs its errors to; a program names its own by overriding this.</summary>
        Protected Overridable ReadOnly Property LogFileName As String
            Get
                Return ""
            End Get
        End Property
#End Region

    End Class

End Namespace
