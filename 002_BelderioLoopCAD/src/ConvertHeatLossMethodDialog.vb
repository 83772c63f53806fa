' Upgrades a CAD document's heat loss calculation method and shows the conversion report in a
' form. ShowDialog first checks that a converter exists for the document, then branches on the
' document's current method ID. ManualJ documents are converted silently and OK is returned
' without showing the form. ASHRAE and CSA documents look up the target method to build a
' confirmation prompt. On confirmation the converter runs, its returned text is loaded into the
' embedded browser and the form is shown modally; otherwise Cancel is returned.
Imports Belderio.Heatloss
Imports Belderio.CAD.Document
Imports Belderio.Heatloss.UI
Imports Belderio.CAD

''' <summary>
''' A form which displays a conversion report when converting heat loss calculation methods
''' </summary>
Public Class ConvertHeatLossMethodDialog

    Public Shadows Function ShowDialog(ByVal document As CADDocument) As DialogResult

        Dim messagePrompt As String = "Convert Heat Loss Method"
        Dim method As IHeatlossMethod = Nothing
        ' If no converter is available, method stays Nothing and the check further down returns
        ' Cancel.
        If ConvertHeatLossMethod.ConverterAvailable(document) Then

            Select Case document.DesignSettings.HeatlossMethodID
                Case LoopCAD.ManualJHeatloss.MethodID
                    ' Don't prompt the user for ManualJ
                    Dim converter As New ConvertHeatLossMethod
                    converter.Convert(document)
                    ' Returning here means the report form is never displayed for ManualJ, and the
                    ' text returned by Convert is not used.
                    DialogResult = Windows.Forms.DialogResult.OK
                    Return Windows.Forms.DialogResult.OK

                Case LoopCAD.ASHRAEHeatloss.MethodID
                    method = LoopCADAddOnBase.SafeGetHeatlossMethod(ASHRAEHeatloss.MethodID)
                    messagePrompt = "Update to the latest " & method.Name

                Case LoopCAD.CSAHeatloss.MethodID
                    ' The lookup uses the CSA2012 ID rather than the document's current CSA ID, so
                    ' the prompt names the method being converted to.
                    method = LoopCADAddOnBase.SafeGetHeatlossMethod(CSA2012Heatloss.MethodID)
                    messagePrompt = "Update to " & method.Name
                Case Else
                    ' There is no converter available.
                    Me.Close()
            End Select
        End If

        ' Reached with Nothing when no converter exists or the method ID matched none of the cases
        ' above.
        If method Is Nothing Then
            DialogResult = Windows.Forms.DialogResult.Cancel
            Return Windows.Forms.DialogResult.Cancel
        End If

        Dim msg As String = "Updating to the new " & method.Name & " load calculation method is a process that cannot be reversed, and it is recommended that you keep a backup copy of the original file. You can do this " _
            & "by using the ""File | Save as"" function to save the file under a new name after this update process has been completed." _
            & vbNewLine & vbNewLine _
            & "Continue with update process?"
        If MsgBox(msg, MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.Critical, messagePrompt) = MsgBoxResult.Yes Then
            Dim converter As New ConvertHeatLossMethod
            ' Convert returns the report text, which is rendered in the browser before the form
            ' opens modally.
            WebBrowser.DocumentText = converter.Convert(document)
            Return MyBase.ShowDialog()
        Else
            DialogResult = Windows.Forms.DialogResult.Cancel
            Return Windows.Forms.DialogResult.Cancel
        End If
    End Function

    ''' <summary>
    ''' Does not prompte the user with a message, but simply performs a conversion and shows the results
    ''' </summary>
    ''' <param name="document">a project</param>
    ''' <remarks>A nice way of selectively performing the conversion without user prompting.</remarks>
    Public Shadows Function ShowDialogNoPrompt(ByVal document As CADDocument) As DialogResult
        ' No availability check or confirmation happens here, so callers must decide that the
        ' conversion applies.
        Dim converter As New ConvertHeatLossMethod
        WebBrowser.DocumentText = converter.Convert(document)
        Return MyBase.ShowDialog()
    End Function

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click

        ' Assigning DialogResult on a modal form closes it and makes MyBase.ShowDialog return OK.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
