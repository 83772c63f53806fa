' Renders one block per equipment item: a name label, a table with the type and the item's
' key/value pairs, and an optional picture. The report binds to the equipment collection, and each
' detail format reads the item at the index field and then advances it. ReportStart resets the
' index to zero. The code relies on one detail format per record, in order. A page break is forced
' when the band would start too close to the bottom of the page.
Imports Belderio.Quotation
Imports System.Drawing
Imports Belderio.Reports
Imports System.Collections.ObjectModel

Public Class EquipmentSelectionSubReport

    ''' <summary>
    ''' Position in DataCollection of the item the next detail band shows. It is reset in
    ''' ReportStart and incremented at the end of each format.
    ''' </summary>
    Private index As Integer
    Private DataCollection As Collection(Of EquipmentSelectionData)
    ''' <summary>
    ''' The minimum room left on the page for a block. With a page height of 11 and a current Y of
    ''' 9, 9 &gt; 11 − 2.5 = 8.5, so the block starts on a new page.
    ''' </summary>
    Private Const MinLabelSpace As Double = 2.5

    Public Sub New(EquipmentData As EquipmentSelectionDataCollection)
        InitializeReport()

        DataCollection = EquipmentData
        Me.DataSource = DataCollection
    End Sub

    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format

        Try
            If ( _
                Detail1.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - MinLabelSpace) _
                Then Detail1.NewPage = DataDynamics.ActiveReports.NewPage.Before _
            Else Detail1.NewPage = DataDynamics.ActiveReports.NewPage.None
        Catch
            ' If the position or page height cannot be read, no break is forced.
            Detail1.NewPage = DataDynamics.ActiveReports.NewPage.None
        End Try

        Dim equipData As EquipmentSelectionData

        lblName.Text = ""

        If DataCollection IsNot Nothing Then
            If DataCollection.Count > 0 Then
                equipData = DataCollection.Item(index)
                lblName.Text = equipData.Name

                Dim table As New ItemTableReport(1.7, 2.7, 0.2)
                With table
                    .columns(1).Alignment = DataDynamics.ActiveReports.TextAlignment.Left
                    .ReportItems.AddNew("Type:", equipData.EquipType, "<SPAN>")
                    For Each kvp As EquipmentSelectionKeyValuePair In equipData.Data
                        ' Pairs with an empty or missing key or value are not listed.
                        If Not String.IsNullOrEmpty(kvp.Key) And Not String.IsNullOrEmpty(kvp.Value) Then
                            .ReportItems.AddNew(kvp.Key & ":", kvp.Value, "<SPAN>")
                        End If
                    Next
                    .DefaultCellFont = New Drawing.Font("Arial", 8, Drawing.FontStyle.Regular)
                End With

                If equipData.Picture IsNot Nothing Then
                    Picture1.Image = equipData.Picture
                    Picture1.Visible = True
                    ' The picture takes a fixed height of 2.1 when present. Otherwise its height
                    ' is set to 0 so that it leaves no gap.
                    Picture1.Height = 2.1
                Else
                    Picture1.Image = Nothing
                    Picture1.Visible = False
                    Picture1.Height = 0
                End If

                SubReport1.Report = table.GenerateReport

                index += 1
            End If
        End If

    End Sub

    Private Sub EquipmentSelectionSubReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        index = 0
    End Sub

End Class
