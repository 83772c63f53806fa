' An about dialog that intercepts its embedded browser's navigation: tool: links open disclaimer
' help topics, about:blank loads normally, and any other address opens externally with in-dialog
' navigation cancelled.
Imports Belderio.CAD.Application

Public Class LoopCADAboutForm
    Inherits AboutDialog
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Protected Overrides Sub OnNavigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs)
        ' The address is upper-cased, so "tool:csa" matches the first case.
        Select Case e.Url.ToString().ToUpper()
            Case "TOOL:CSA"
                System.Windows.Forms.Help.ShowHelp(Me, BelderioHelpProvider1.HelpNamespace, HelpNavigator.Topic, App.AW.RootHelpTopic & "/Heatloss/CSA_Disclaimer.htm")
                ' Cancelling stops the browser from trying to load the tool: address itself.
                e.Cancel = True
            Case "TOOL:ASHRAE"
                System.Windows.Forms.Help.ShowHelp(Me, BelderioHelpProvider1.HelpNamespace, HelpNavigator.Topic, App.AW.RootHelpTopic & "/Heatloss/ASHRAE_Disclaimer.htm")
                e.Cancel = True
            Case "TOOL:ACCA"
                System.Windows.Forms.Help.ShowHelp(Me, BelderioHelpProvider1.HelpNamespace, HelpNavigator.Topic, App.AW.RootHelpTopic & "/Heatloss/ACCA_Disclaimer.htm")
                e.Cancel = True

            ' No Cancel here, so the browser loads its blank page.
            Case "ABOUT:BLANK"
            Case Else
                Belderio.UI.ExternalURI.OpenURI(e.Url.ToString())
                e.Cancel = True
        End Select
    End Sub
End Class
