Imports System.Drawing.Printing
Imports DataDynamics.ActiveReports

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' Makes reports and sends them on: runs a report of the current document, prints its pages in
    ''' order, or writes them to a PDF file.
    ''' </summary>
    Public NotInheritable Class ReportOutput

        Private Sub New()
        End Sub

        ''' <summary>The report made by report, laid out into pages.</summary>
        Public Shared Function Run(ByVal report As IReport) As ActiveReport
            Dim result = report.CreateReport
            result.Run()
            Return result
        End Function

        ''' <summary>Writes the pages of a laid-out report to a PDF file.</summary>
        Public Shared Sub ExportPdf(ByVal laidOut As ActiveReport, ByVal fileName As String)
            Call New DataDynamics.ActiveReports.Export.Pdf.PdfExport().Export(laidOut.Document, fileName)
        End Sub

        ''' <summary>
        ''' A print job of the pages of a laid-out report, one sheet per page, in order, landscape
        ''' when the page is wider than tall.
        ''' </summary>
        Public Shared Function CreatePrintDocument(ByVal laidOut As ActiveReport) As PrintDocument
            Dim pages = laidOut.Document.Pages
            Dim index As Integer = 0
            Dim job As New PrintDocument With {.DocumentName = laidOut.Document.Name}
            AddHandler job.BeginPrint, Sub(s, e) index = 0
            AddHandler job.QueryPageSettings, Sub(s, e)
                                                  If index < pages.Count Then e.PageSettings.Landscape = pages(index).Width > pages(index).Height
                                              End Sub
            AddHandler job.PrintPage, Sub(s, e)
                                          If index < pages.Count Then
                                              ' Print coordinates are hundredths of an inch.
                                              pages(index).Draw(e.Graphics, 100)
                                              index += 1
                                          End If
                                          e.HasMorePages = index < pages.Count
                                      End Sub
            Return job
        End Function
    End Class

    ''' <summary>
    ''' The Print dialog of the main window: the reports the program offers, by category, with the
    ''' chosen one's options, and Preview, Print and Save as PDF.
    ''' </summary>
    Public Class ReportsDialog
        Inherits System.Windows.Forms.Form

        Private ReadOnly m_List As New ListBox With {.Dock = DockStyle.Left, .Width = 240}
        Private ReadOnly m_Options As New Panel With {.Dock = DockStyle.Fill}
        Private ReadOnly m_Description As New System.Windows.Forms.Label With {.Dock = DockStyle.Top, .Height = 36}
        ''' <summary>The option panels shown so far, which read their stored options when first shown.</summary>
        Private ReadOnly m_LoadedOptions As New List(Of IReportOptionControl)
        Private ReadOnly m_Preview As New Button With {.Text = "Preview"}
        Private ReadOnly m_Print As New Button With {.Text = "Print..."}
        Private ReadOnly m_Pdf As New Button With {.Text = "Save as PDF..."}

        Public Sub New(ByVal reports As ReportCollection)
            Me.Text = "Print"
            Me.ClientSize = New Size(720, 460)
            Me.StartPosition = FormStartPosition.CenterParent
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
            buttons.Controls.AddRange(New Control() {m_Pdf, m_Print, m_Preview})
            Me.Controls.Add(m_Options)
            Me.Controls.Add(m_Description)
            Me.Controls.Add(m_List)
            Me.Controls.Add(buttons)
            ' Reports implement Name privately as often as publicly: the list asks the interface.
            m_List.FormattingEnabled = True
            AddHandler m_List.Format, Sub(s, e) e.Value = CType(e.ListItem, IReport).Name
            For Each report In reports.EnabledReports().OrderBy(Function(r) r.Category)
                m_List.Items.Add(report)
            Next
            AddHandler m_List.SelectedIndexChanged, AddressOf List_SelectedIndexChanged
            AddHandler m_Preview.Click, Sub(s, e) Preview()
            AddHandler m_Print.Click, Sub(s, e) PrintReport()
            AddHandler m_Pdf.Click, Sub(s, e) SavePdf()
            If m_List.Items.Count > 0 Then m_List.SelectedIndex = 0
            AddHandler Me.FormClosed, Sub(s, e) m_LoadedOptions.ForEach(Sub(o) o.SaveSettings())
        End Sub

        ''' <summary>Leaves the option panel shown to its report, which keeps it for later dialogs.</summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then m_Options.Controls.Clear()
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>The report chosen, or Nothing.</summary>
        Public ReadOnly Property SelectedReport As IReport
            Get
                Return TryCast(m_List.SelectedItem, IReport)
            End Get
        End Property

        Private Sub List_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            m_Options.Controls.Clear()
            Dim report = SelectedReport
            If report Is Nothing Then Exit Sub
            m_Description.Text = report.Description
            Dim options = TryCast(report.OptionsControl, Control)
            If options IsNot Nothing Then
                If Not m_LoadedOptions.Contains(report.OptionsControl) Then
                    report.OptionsControl.LoadSettings()
                    m_LoadedOptions.Add(report.OptionsControl)
                End If
                options.Dock = DockStyle.Fill
                m_Options.Controls.Add(options)
            End If
        End Sub

        Private Sub Preview()
            If SelectedReport Is Nothing Then Exit Sub
            Dim laidOut = ReportOutput.Run(SelectedReport)
            ' The screen's size too, where no window manager maximizes the window.
            Using form As New Form With {.Text = SelectedReport.Name, .Bounds = Screen.FromControl(Me).WorkingArea, .WindowState = FormWindowState.Maximized}
                form.Controls.Add(New DataDynamics.ActiveReports.Viewer.Viewer With {.Dock = DockStyle.Fill, .Document = laidOut.Document})
                form.ShowDialog(Me)
            End Using
        End Sub

        Private Sub PrintReport()
            If SelectedReport Is Nothing Then Exit Sub
            Dim laidOut = ReportOutput.Run(SelectedReport)
            Using job = ReportOutput.CreatePrintDocument(laidOut), dialog As New PrintDialog With {.Document = job, .UseEXDialog = True}
                If dialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                Try
                    job.Print()
                Catch ex As Exception When TypeOf ex Is Printing.InvalidPrinterException OrElse TypeOf ex Is ComponentModel.Win32Exception
                    ' No printer, or the printer refused the job: the report can still be saved as PDF.
                    MessageBox.Show(Me, "The report could not be printed: " & ex.Message, App.AW.AppName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            End Using
        End Sub

        Private Sub SavePdf()
            If SelectedReport Is Nothing Then Exit Sub
            Using dialog As New SaveFileDialog With {.Filter = "PDF Files (*.pdf)|*.pdf", .DefaultExt = "pdf", .FileName = SelectedReport.Name}
                If dialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                ReportOutput.ExportPdf(ReportOutput.Run(SelectedReport), dialog.FileName)
            End Using
        End Sub
    End Class

    Partial Public Class ApplicationWorkspaceClass
        Private ReadOnly m_Reports As New ReportCollection

        ''' <summary>The reports the add-on offers in the Print dialog.</summary>
        Public ReadOnly Property Reports As ReportCollection
            Get
                Return m_Reports
            End Get
        End Property

        ''' <summary>
        ''' Asked each time the Print dialog opens for the reports the current document's settings
        ''' add to the add-on's (set by the add-on); Nothing, or a Nothing answer, adds none.
        ''' </summary>
        Public Property DocumentReports As Func(Of ReportCollection)

        ''' <summary>The reports the Print dialog lists from: the add-on's, then the current document's.</summary>
        Public Function PrintReports() As ReportCollection
            Dim result As New ReportCollection
            For Each report In m_Reports
                result.Add(report)
            Next
            Dim added = If(DocumentReports Is Nothing, Nothing, DocumentReports.Invoke())
            If added IsNot Nothing Then
                For Each report In added
                    result.Add(report)
                Next
            End If
            Return result
        End Function
    End Class

    Partial Public Class Desktop
        Private Sub Print_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintButton.Click, PrintToolBarButton.Click
            If App.AW.CurrentDocument Is Nothing Then Exit Sub
            ' The edits the step shown holds go into the document first, as File > Save takes them.
            TakeStepEdits()
            Using dialog As New ReportsDialog(App.AW.PrintReports())
                dialog.ShowDialog(Me)
            End Using
        End Sub
    End Class

End Namespace
