Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.Configuration

Namespace PropertyControls

    ''' <summary>
    ''' A page of the new-project wizard and of the project settings: it shows one part of a
    ''' project's settings on its wizard page, reads them from the project and writes them back.
    ''' </summary>
    Public Interface IPropertyPageUserControl
        ''' <summary>The wizard page the control is shown on.</summary>
        ReadOnly Property WizardPage As DevComponents.DotNetBar.WizardPage
        ''' <summary>False when the page does not apply to the project and is skipped.</summary>
        ReadOnly Property IsVisible As Boolean
        ''' <summary>The help topic of the page.</summary>
        ReadOnly Property HelpTopicPage As String
        ''' <summary>Raised when the user has finished on the page (for example by double clicking a choice).</summary>
        Event SignalFinished(sender As Object, e As EventArgs)
        ''' <summary>Shows the settings of project; simpleMode shows only the main ones.</summary>
        Sub Initialize(project As CADDocument, config As ApplicationConfiguration, simpleMode As Boolean)
        ''' <summary>Writes the page's values into the project and returns it.</summary>
        Function FinalizeProject() As CADDocument
    End Interface

End Namespace
