' Shows a price list header's OEM and country, lets the user edit its versions, comments and
' pricing terms, and can write the resulting price list file to a chosen folder. The constructor
' loads the controls from the header. ButtonSaveAs_Click runs ValidateDialogFields, which copies
' valid entries back into the header. It then asks for a folder and hands off to writeToFile.
' writeToFile builds a PriceList from that header and the current product data, then writes it
' through the price list library.
Imports Belderio.CAD.Application
Imports Belderio.Quotation.Extensions.Pricing
Imports System.IO

Public Class PriceListInfoDialog

    ''' <summary>
    ''' Shared state: read by the constructor, overwritten by ValidateDialogFields, and read again
    ''' by writeToFile and CreateFileName.
    ''' </summary>
    Private priceListHeader As PriceListHeader
    Const argPriceUpdateFile As String = "PriceUpdateFile"

    Public Sub New(ByVal header As PriceListHeader)

        InitializeComponent()

        priceListHeader = header

        OEMIDValueLabelX.Text = priceListHeader.OEM
        CurrencyIDValueLabelX.Text = priceListHeader.Country

        Me.MinSotwareVersionTextBoxX.Text = priceListHeader.SoftwareMin.ToString
        Me.PriceListVersionTextBoxX.Text = priceListHeader.VersionNumber.ToString
        CommentsTextBoxX.Text = priceListHeader.Comments

        ' Whitespace-only terms are shown as an empty box, matching how ValidateDialogFields
        ' stores them.
        If String.IsNullOrWhiteSpace(priceListHeader.PricingTerms) Then
            PricingTermsTextBoxX.Text = String.Empty
        Else
            PricingTermsTextBoxX.Text = priceListHeader.PricingTerms
        End If

        ' Default result, so the caller sees Cancel unless OKButtonX is clicked.
        Me.DialogResult = DialogResult.Cancel

    End Sub

    Private Sub OKButtonX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButtonX.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub


    Private Function CreateFileName() As String
        ' Joins OEM and Country with an underscore and adds ".plf", so OEM "X1" and country "US"
        ' give "X1_US.plf".
        CreateFileName = priceListHeader.OEM & "_" & priceListHeader.Country & ".plf"
    End Function

    Private Function GetPriceListDataFileDirectory() As String
        Dim src_dir As String = System.IO.Directory.GetCurrentDirectory

        Dim di As IO.DirectoryInfo = New IO.DirectoryInfo(src_dir)

        ' Goes three folders up from the working directory and appends "\Datafile", so C:\a\b\c\d
        ' gives C:\a\Datafile. The working directory must have at least three ancestors, otherwise
        ' Parent is Nothing and this throws.
        GetPriceListDataFileDirectory = di.Parent.Parent.Parent.FullName & "\Datafile"
    End Function

    Private Sub CreateFileButtonX_Click(sender As Object, e As EventArgs) Handles CreateFileButtonX.Click

    End Sub

    Private Function ValidateDialogFields() As Boolean
        ' A missing country stops validation before any version is parsed or any header field is
        ' changed.
        If String.IsNullOrEmpty(priceListHeader.Country) Then
            MsgBox("The Country code is nothing,  Make sure price code is set for OEMS that require one.", MsgBoxStyle.OkOnly, "Price Code Not Set")
            Return False
        End If
        ' Versions must be two to four numeric parts; text such as "1" or "1.2.a" is rejected.
        ' Both versions are checked before any header field is written.
        Dim minVersion As System.Version = Nothing
        Dim listVersion As System.Version = Nothing
        If Not String.IsNullOrWhiteSpace(MinSotwareVersionTextBoxX.Text) Then
            If Not System.Version.TryParse(MinSotwareVersionTextBoxX.Text, minVersion) Then
                MsgBox("Enter a valid min software version", MsgBoxStyle.OkOnly, "Min Software Version")
                Return False
            End If
        Else
            MsgBox("Enter the min software version", MsgBoxStyle.OkOnly, "Min Software Version")
            Return False
        End If
        If Not String.IsNullOrWhiteSpace(PriceListVersionTextBoxX.Text) Then
            If Not System.Version.TryParse(PriceListVersionTextBoxX.Text, listVersion) Then
                MsgBox("Enter a valid price list version", MsgBoxStyle.OkOnly, "Price List Version")
                Return False
            End If
        Else
            MsgBox("Enter the price list version", MsgBoxStyle.OkOnly, "Price List Version")
            Return False
        End If
        priceListHeader.SoftwareMin = minVersion
        priceListHeader.VersionNumber = listVersion

        ' Comments are copied untrimmed, unlike pricing terms below.
        priceListHeader.Comments = CommentsTextBoxX.Text

        If String.IsNullOrWhiteSpace(PricingTermsTextBoxX.Text) Then
            priceListHeader.PricingTerms = System.String.Empty
        Else
            ' Surrounding spaces are removed, and whitespace-only text becomes an empty string
            ' above.
            priceListHeader.PricingTerms = Trim(PricingTermsTextBoxX.Text)
        End If

        Return True

    End Function

    Private Sub ButtonSaveAs_Click(sender As Object, e As EventArgs) Handles ButtonSaveAs.Click

        'Return if values not valid
        If Not ValidateDialogFields() Then
            Return
        End If

        ' The header has already been updated at this point, so cancelling the folder prompt keeps
        ' the edits but writes nothing.
        Dim folderBrowser As System.Windows.Forms.FolderBrowserDialog = New FolderBrowserDialog
        Dim dr As DialogResult
        dr = folderBrowser.ShowDialog()
        If dr = DialogResult.OK Then

            writeToFile(folderBrowser.SelectedPath, String.Empty)

        End If

    End Sub

    Private Sub writeToFile(ByVal directoryPath As String, ByVal relativeFilePath As String)

        ' With an empty relativeFilePath, this is just the folder followed by a backslash, and the
        ' check-out block below is skipped.
        Dim path As String = directoryPath & "\" & relativeFilePath

        'If we have relative path then we have an existing resource file and need to check it out
        If Not String.IsNullOrEmpty(relativeFilePath) Then
            Dim fileInfoT As FileInfo = New FileInfo(path)
            If fileInfoT.Exists Then
                'Make sure the file is checked out
                If fileInfoT.IsReadOnly Then
                    MsgBox("File is readonly, checkout file: " & path, MsgBoxStyle.OkOnly, "Price List File is Readonly")
                    fileInfoT = Nothing
                    Return
                End If
                ' A writable existing file is removed first, so the library writes a fresh copy.
                fileInfoT.Delete()
            Else

                MsgBox("File " & path & " does not exist and will be created." & vbNewLine & vbNewLine &
                       "Make sure to add this file to the solution and to the project resources.",
                       MsgBoxStyle.OkOnly, "Price List File will be Created")

                ' A missing target folder is created so the later write has somewhere to go.
                If Not fileInfoT.Directory.Exists Then
                    fileInfoT.Directory.Create()
                End If

            End If
            fileInfoT = Nothing
        End If


        'Get materials array
        Dim M As IMaterialsList = App.AW.MainAddOn
        ' Pairs the edited header with the products from GetPriceListProducts.
        Dim list As PriceList = New PriceList(priceListHeader, M.ComponentData.Components.GetPriceListProducts())

        Dim plf As IPriceListLibrary = PriceListLibraryFactory.GetPriceListLibrary()
        ' Writes into directoryPath itself; relativeFilePath is not passed on.
        plf.WritePriceListToDirectory(list, New DirectoryInfo(directoryPath), String.Empty)

        ' Reports the path built above, which is the folder path rather than a file name when
        ' relativeFilePath is empty.
        MsgBox("File has been generated here: " & path, MsgBoxStyle.OkOnly, "Price List File Generated")

    End Sub

End Class
