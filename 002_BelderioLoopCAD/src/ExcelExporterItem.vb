' Plugs Excel export into the application's exporter list. It exposes a name, a description and
' the XLSX extension. Export first recalculates the radiant design when it is not valid, then
' passes the target file name to ExportExcelCommand.
Imports Belderio.CAD.Application.Exporters
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports System.Windows.Forms

Public Class ExcelExporterItem
    Implements IFileExporter

    Private ReadOnly Property IFileExporter_FileExtension As String Implements IFileExporter.FileExtension
        Get
            Return "XLSX"
        End Get
    End Property

    Private ReadOnly Property IFileExporter_Name As String Implements IFileExporter.Name
        Get
            Return "Excel"
        End Get
    End Property

    Private ReadOnly Property IFileExporter_Description As String Implements IFileExporter.Description
        Get
            Return "Export Project Data To An Excel File"
        End Get
    End Property

    Private ReadOnly Property IFileExporter_IsAvailable As Boolean Implements IFileExporter.IsAvailable
        Get

            ' Export is offered only while a document is open.
            If App.AW.CurrentDocument IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Private ReadOnly Property IFileExporter_OptionsControl As IExportOptionsControl Implements IFileExporter.OptionsControl
        Get
            ' A new, empty options control is built on every read.
            Return New ExcelExportOptionsControl
        End Get
    End Property

    Public Sub Export(ByVal document As Belderio.CAD.Document.CADDocument, ByVal filename As String) Implements IFileExporter.Export
        ' Stale radiant results are recalculated first so the export does not write outdated
        ' values. The document parameter is not used; the check reads the current document.
        If Not (App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid) Then
            LoopCADAddOnBase.RadiantCalculations.FullCalculation()
        End If
        ' The command takes the file name as a field and does the writing itself.
        Dim cmd As New ExportExcelCommand()
        cmd.filename = filename
        cmd.Execute()
    End Sub
End Class
