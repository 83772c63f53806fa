' Lets the user pick a price list file and parses its text into a PriceList. It then builds a
' tab-separated report with one header row and one row per product, and saves the report to a file
' chosen in a save dialog. SaveToFile confirms an overwrite again and creates a missing folder
' before writing.
Imports System.IO
Imports System.Linq
Imports System.Text
Imports Belderio.Quotation
Imports Belderio.Quotation.Extensions
Imports Belderio.Quotation.Extensions.Pricing
Imports Belderio.CAD.Application
Public Class GeneratePriceFileReport
    Inherits CommandBase

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Create Price List File Report"
        End Get
    End Property


    Public Overrides Sub Execute()

        Using dlg As New OpenFileDialog
            With dlg
                .CheckFileExists = True
                .DefaultExt = "txt"
                .InitialDirectory = "C:\"
                .Multiselect = False
                .AddExtension = True
                .CheckFileExists = True
                .CheckPathExists = True
                .Filter = "All Files (*.*)|*.*"
                .Title = "Browse For Price File"
            End With
            ' If the open dialog is cancelled, nothing is read or written.
            If dlg.ShowDialog = DialogResult.OK Then
                ' The whole file is read as one string, and the PriceList constructor parses that
                ' text.
                Dim fc As String = My.Computer.FileSystem.ReadAllText(dlg.FileName)
                Dim pl As New PriceList(fc)
                Dim sb As New StringBuilder
                ' These column titles must stay in the same order as the per-product appends
                ' below, or the columns will no longer line up.
                sb.Append("Part Number" & vbTab & "Description" & vbTab & "Price Each" & vbTab & "Price Pkg" & vbTab & " Pkg Qty" & vbTab & "Package Descriptor" & vbTab & "Quote in Packages" & vbTab & " Min Selling Qty" & vbCrLf)
                For Each pr As PriceListProduct In pl.Products
                    sb.Append(pr.PartNumber & vbTab)
                    sb.Append(pr.Description & vbTab)
                    sb.Append(pr.PriceEach & vbTab)
                    sb.Append(pr.PricePackage & vbTab)
                    sb.Append(pr.PackageQuantity & vbTab)
                    sb.Append(pr.PackageDescriptor & vbTab)
                    sb.Append(pr.QuoteInPackages & vbTab)
                    ' The last field has no trailing tab, and each row ends with CR LF.
                    sb.Append(pr.MinSellingQuantity)
                    sb.Append(vbCrLf)
                Next
                Using sfd As New SaveFileDialog
                sfd.CreatePrompt = False
                ' For an existing file, the dialog asks about overwriting first and SaveToFile
                ' asks again. Writing goes ahead only if the user answers Yes both times.
                sfd.OverwritePrompt = True
                sfd.DefaultExt = "txt"
                sfd.ValidateNames = True
                sfd.Filter = "Text Files (*.txt)|*.txt"
                Dim dr As DialogResult = sfd.ShowDialog()
                If dr = DialogResult.OK Then
                    Me.SaveToFile(sfd.FileName, sb.ToString)
                End If
                End Using

            End If
        End Using

    End Sub


    ''' <summary>
    ''' An empty or null path does nothing. For an existing file, Yes deletes it and then writes; No
    ''' or Cancel returns without writing. For a new file, the parent folder is created first if it
    ''' is missing.
    ''' </summary>
    Private Sub SaveToFile(s As String, content As String)
        If Not String.IsNullOrEmpty(s) Then
            Dim fi As New FileInfo(s)
            If fi.Exists Then
                'Overwrite
                Dim r As Global.Microsoft.VisualBasic.MsgBoxResult = MsgBox("File exists, do you want to overwrite?", MsgBoxStyle.YesNoCancel)
                If r = vbYes Then
                    fi.Delete()
                Else
                    Exit Sub
                End If
            Else
                If Not fi.Directory.Exists Then
                    fi.Directory.Create()
                End If
            End If
            File.WriteAllText(s, content)
        End If
    End Sub

End Class
