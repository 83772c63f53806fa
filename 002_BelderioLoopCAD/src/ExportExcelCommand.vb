' Exposes an Excel export command that passes the filename property to
' ExcelExporterClosedXML.CreateWookbook; it is enabled only while a document is open.
Option Strict On
Option Explicit On
Option Infer Off

Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Reports

Public Class ExportExcelCommand
    Inherits CommandBase

    Public Property filename As String
    Public Overrides Sub Execute()
        Dim newExcelExport As New ExcelExporterClosedXML
        newExcelExport.CreateWookbook(filename)
    End Sub

    Public Sub New()

    End Sub
    Public Overrides Function CanExecute() As Boolean
        If App.AW.CurrentDocument IsNot Nothing Then
            Return True
        End If
        ' Nothing converts to False for a Boolean, so having no open document disables the
        ' command.
        Return Nothing
    End Function

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Excel Export"
        End Get
    End Property

End Class
