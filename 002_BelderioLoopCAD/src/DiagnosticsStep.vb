' Shows a diagnostics step that renders an HTML report in an embedded web browser. The report
' covers the current document's materials, plus one table for each leaf folder of the component
' catalog. The host drives the step through the view interface. ShowStep shows the control and
' then calls RefreshView. RefreshView builds a materials project, generates a report from it,
' appends the component tables when component data is available, and renders everything to HTML.
' Component thumbnails are embedded as inline base64 PNG data, so the page needs no separate image
' files.
Imports Belderio.CAD.Application

Public Class DiagnosticsStep
    Implements IViewInterface

    ReadOnly Property Control As System.Windows.Forms.Control Implements IViewInterface.Control
        Get
            Return Me
        End Get
    End Property

    ReadOnly Property HelpTopicID As String Implements IViewInterface.HelpTopicID
        Get
            Return String.Empty
        End Get
    End Property

    Public Sub HideStep() Implements IViewInterface.HideStep
        Hide()
    End Sub

    ReadOnly Property ID As String Implements IViewInterface.ID
        Get
            Return "DIAGNOSTICS"
        End Get
    End Property

    ReadOnly Property Image As Drawing.Image Implements IViewInterface.Image
        Get
            Return ToolIcons.Table_32
        End Get
    End Property

    ReadOnly Property IsEnabled As Boolean Implements IViewInterface.IsEnabled
        Get
            ' Enabled exactly when visible, so both depend on prototype mode alone.
            Return Me.IsVisible
        End Get
    End Property

    ReadOnly Property IsVisible As Boolean Implements IViewInterface.IsVisible
        Get
            If App.AW.PrototypeMode Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Sub LeaveStep() Implements IViewInterface.LeaveStep
    End Sub

    Public Sub RefreshView() Implements IViewInterface.RefreshView
        ' With no open document, the browser is cleared so no report from an earlier document
        ' remains.
        If App.AW.CurrentDocument IsNot Nothing Then
            Dim rept As String = String.Empty

            Dim mp = Materials.MaterialsProjectCreator.CreateMaterialsProject(App.AW.CurrentDocument, LoopCADAddOnBase.RadiantProvider)
            Dim rg = Radiant.GenericMaterials.MLFramework.MLReport.GenerateReport(mp)

            ' Component tables are added after the report has been generated, so they follow the
            ' materials sections in the rendered output.
            If App.AW.AvailableComponentDatas.Count > 0 Then
                For Each tbl In CreateComponentTable()
                    rg.Tables.Add(tbl)
                Next
            End If

            rept += Units.HTMLReportRenderer.Render(rg)

            ' Assigning DocumentText replaces the whole page on each refresh.
            WebBrowser1.DocumentText = rept
        Else
            WebBrowser1.DocumentText = String.Empty
        End If
    End Sub
    Private Function CreateReport() As Units.ReportGroup

    End Function

    ''' <summary>
    ''' Builds one table per folder that has no subfolders; a folder with subfolders gets no table
    ''' of its own. Each table takes its folder's text as its title.
    ''' </summary>
    Private Function CreateComponentTable() As IList(Of Units.ReportTable)
        Dim result As New List(Of Units.ReportTable)
        Dim componentDatas = LoopCADAddOnBase.RadiantProvider.ComponentsData.Components
        For Each fld In LoopCADAddOnBase.RadiantProvider.ComponentsData.AllFolders
            If fld.SubFolders.Count > 0 Then Continue For

            Dim componentCollection As New Quotation.ComponentCollection
            ' The collection is filled in place by GetFolderComps and then turned into the
            ' folder's table.
            LoopCADAddOnBase.RadiantProvider.ComponentsData.Components.GetFolderComps(fld, False, componentCollection)
            Dim tbl = CreateTable(componentCollection)
            tbl.Title = fld.Text
            result.Add(tbl)
        Next
        Return result
    End Function

    Private Function CreateTable(componentCollection As Quotation.ComponentCollection) As Units.ReportTable
        Dim sb As New System.Text.StringBuilder

        ' The header columns must stay in the same order as the values passed to AddRow below;
        ' changing one without the other misaligns the table.
        Dim result As New Units.ReportTable
        result.Header.Add("PartNumber")
        result.Header.Add("DisplayGroupText")
        result.Header.Add("Pic")
        result.Header.Add("Description")
        result.Header.Add("PackageDescriptor")
        result.Header.Add("PackageQuantity")
        result.Header.Add("PriceEach")
        result.Header.Add("PricePackage")
        result.Header.Add("QuoteInPackages")

        For Each cmp In componentCollection
            result.AddRow(cmp.PartNumber,
                          cmp.DisplayGroupText,
                          GetImageHtml(cmp),
                          cmp.Description,
                          cmp.PackageDescriptor,
                          cmp.PackageQuantity,
                          Format(cmp.PriceEach, "$0.00"),
                          cmp.PricePackage,
                          cmp.QuoteInPackages)

        Next
        Return result
    End Function

    Private Function GetImageHtml(component As Quotation.Component) As String
        ' Requests a 200x200 thumbnail, and the Using block disposes it once it has been encoded.
        ' When no image comes back, the Pic cell is left blank.
        Using img = LoopCADAddOnBase.RadiantProvider.ComponentsData.MediaProvider.GetProductThumbNail(component.PictureFileName, New Drawing.Size(200, 200))
            If img IsNot Nothing Then
                Return "<img src='data:image/png;base64," & ImageToBase64(img) & "'>"
            Else
                Return String.Empty
            End If
        End Using
    End Function

    Private Function ImageToBase64(ByVal image As System.Drawing.Image) As String
        Dim result As String
        Using ms As New System.IO.MemoryStream
            ' Saved as PNG so the bytes match the data:image/png prefix that GetImageHtml writes.
            image.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
            Dim imageBytes As Byte() = ms.ToArray()
            result = System.Convert.ToBase64String(imageBytes)
        End Using
        Return result
    End Function

    Public Sub ShowStep() Implements IViewInterface.ShowStep
        Me.Show()
        ' Show comes before refresh, so the report is rebuilt each time the step is entered.
        Me.RefreshView()
    End Sub

    ReadOnly Property Title As String Implements IViewInterface.Title
        Get
            Return "Diagnostics"
        End Get
    End Property

    ReadOnly Property ToolPalettes As CAD.Application.ToolPaletteCollection Implements IViewInterface.ToolPalettes
        Get
            Return New ToolPaletteCollection
        End Get
    End Property

    Public Function ValidateStep() As Boolean Implements IViewInterface.ValidateStep
        Return False
    End Function
End Class
