' Provides a menu command that, only while no project is open and after the user accepts an
' OK/Cancel warning, calls ResetStoredPricingFile and then ClearLastUpdatedDate with the main
' add-on's currency ID, and finally tells the user to restart the application. CanExecute always
' returns True, so the open-document check happens inside Execute.
Imports System.IO
Imports Belderio.Quotation.Extensions.Pricing
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.Pricing
Imports System.Windows.Forms
Imports CadApp = Belderio.CAD.Application.App

Public Class ClearPriceListFileCommand
    Inherits CommandBase

    Public Overrides ReadOnly Property Text() As String
        Get
            Return "Clear Price List File"
        End Get
    End Property

    Public Overrides Function CanExecute() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Invoke the dialogue
    ''' </summary>
    Public Overrides Sub Execute()

        ' An open document blocks the clear: the user is warned and nothing is changed.
        If CadApp.AW.CurrentDocument IsNot Nothing Then
            MessageBox.Show("Pricing can only be cleared when no projects are open." & _
                                vbNewLine & vbNewLine & _
                                "Please close the currently open project and attempt this action again.", _
                                "Clear Not Permitted", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        Dim warningMessage As String = "Warning! Clearing will remove current pricing and revert to last release pricing.  Pricing file should only be cleared at the request of technical support." & vbNewLine & vbNewLine & "Do you want to continue with the clear?"
        ' Any answer other than OK, including closing the box, returns before anything is reset.
        If MessageBox.Show(warningMessage, "Clear Pricing File?", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) <> DialogResult.OK Then
            Return
        End If

        ' The stored file is reset before the last-updated date is cleared.
        ResetStoredPricingFile()
        ClearLastUpdatedDate(CadApp.AW?.MainAddOn.Info.CurrencyID)

        MessageBox.Show("Please restart " & App.AW.AppName & " to finalize the pricing file removal.", "Restart " &
                                      App.AW.AppName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' Runs the same two calls as Execute, but without any prompts, and only when no document is
    ''' open.
    ''' </summary>
    Private Sub ClearPriceListFile()

        If CadApp.AW.CurrentDocument Is Nothing Then
            ResetStoredPricingFile()
            ClearLastUpdatedDate(CadApp.AW?.MainAddOn.Info.CurrencyID)
        End If


    End Sub

End Class
