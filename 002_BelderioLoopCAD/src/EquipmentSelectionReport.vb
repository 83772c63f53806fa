' Builds a portrait equipment report for a CAD document from two subreports: a header and an
' equipment detail list. The constructor stores the document and materials-list project. It takes
' the equipment collection from the application's current document rather than from the document
' passed in. When the sections format, the header is either collapsed for greenhouse-planner
' documents or filled with a header report built from the stored project and document. The detail
' section receives a subreport over the stored equipment collection.
Imports Belderio.CAD
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports DDCssLib
Imports Belderio.CAD.Application

Public Class EquipmentSelectionReport

    Inherits MasterReportPortrait
    Private document As Belderio.CAD.Document.CADDocument
    Private masterialsListProject As Belderio.Radiant.GenericMaterials.MLFramework.MaterialsListProject
    Private equipmentSelectionDataCollection As Belderio.Quotation.EquipmentSelectionDataCollection

    Public Sub New(ByVal project As Belderio.CAD.Document.CADDocument, ByVal mlProj As Belderio.Radiant.GenericMaterials.MLFramework.MaterialsListProject)
        ' The base report is given the document before the designer components are initialized.
        MyBase.New(project)
        masterialsListProject = mlProj
        InitializeComponent()
        document = project
        ' The collection is read once, at construction, so later changes to the quotation's list
        ' object are not picked up.
        equipmentSelectionDataCollection = CAD.Application.App.AW.CurrentDocument.Quotation.EquipmentList


    End Sub

    Private Sub EquipmentSelectionHeader_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles EquipmentSelectionHeader.Format
        If document.DocumentType = CAD.Document.DocumentType.GreenHousePlanner Then
            ' The height is zeroed as well as the section hidden, so the header takes no page
            ' space.
            EquipmentSelectionHeader.Height = 0
            EquipmentSelectionHeader.Visible = False
        Else
            Me.HeaderSubReport.Report = New EquipmentSelectionHeaderReport(masterialsListProject, document)
        End If
    End Sub

    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        ' A fresh subreport is created each time the detail section formats.
        Dim equipmentDetailReport As New EquipmentSelectionSubReport(equipmentSelectionDataCollection)

        Me.EquipmentSelectionDetailSubReport.Report = equipmentDetailReport
    End Sub

 
    Private Sub EquipmentSelectionReport_ReportStart(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart

    End Sub
End Class
