' A wizard page for choosing the project type (residential radiant heating, commercial, snow
' melting or manual quote) that turns the choice into a CAD document. Initialize stores the
' document, configuration and starting project type, shows only the options the configuration
' allows, and checks the button that matches the document. FinalizeProject then reads the checked
' button and, when the type changes, swaps in a fresh default document that keeps the old header.
' Initialize must run first, and callers must use the document FinalizeProject returns.
Imports Belderio.LoopCAD.CustomControls
Imports Belderio.CAD.Document

Namespace PropertyControls

    Public Class ProjectTypeControl

        Implements IPropertyPageUserControl
        ''' <summary>
        ''' Kept from Initialize so the commercial and snow-melt branches compare against the
        ''' starting type, not against the document as it is later.
        ''' </summary>
        Private originalProjectType As Belderio.CAD.Document.RadiantProjectType
        Private applicationConfig As Configuration.ApplicationConfiguration
        Private document As CAD.Document.CADDocument
        Public Sub Initialize(project As CAD.Document.CADDocument, config As Configuration.ApplicationConfiguration, simpleMode As Boolean) Implements IPropertyPageUserControl.Initialize
            Dim commercialExpected As Boolean = True
            Me.document = project
            Me.applicationConfig = config
            Me.originalProjectType = Me.document.RadiantHeatingSystem.ProjectType
            Me.RadioButtonSnowMelting.Enabled = True
            Me.RadioButtonManualQuote.Visible = config.IsManualQuoteModeAvailable
            Me.LabelManualQuoteDescription.Visible = config.IsManualQuoteModeAvailable
            Me.RadioButtonCommercial.Visible = config.IsCommercialModeAvailable
            Me.LabelCommercialModeDescription.Visible = config.IsCommercialModeAvailable
            If Not config.IsRadiantCoolingAvailable Then
                Me.RadioButtonCommercial.Text = "Commercial Radiant Heating"
                Me.LabelCommercialModeDescription.Text = "Circuit drawings, hydronic calculations"
            End If
            ' Both conditions must hold: the document must be a Materials type and also show the
            ' "MATERIALS" view.
            Dim isManualQuote As Boolean = project.DocumentType = CAD.Document.DocumentType.Materials And project.CurrentViewName = "MATERIALS"
            Dim expected As Boolean = True
            ' Checked in priority order: commercial, then snow melt, then manual quote, with
            ' residential as the fallback. For example, a commercial-mode document that is also
            ' flagged as snow melt shows as Commercial.
            If commercialExpected = project.DesignSettings.IsCommercialMode Then
                Me.RadioButtonCommercial.Checked = True
            ElseIf expected = project.RadiantDesignDefaults.IsSnowMeltProject Then
                Me.RadioButtonSnowMelting.Checked = True
            ElseIf expected = isManualQuote Then
                Me.RadioButtonManualQuote.Checked = True
            Else
                Me.RadioButtonRadiantHeating.Checked = True
            End If
        End Sub
        Public Function FinalizeProject() As CAD.Document.CADDocument Implements IPropertyPageUserControl.FinalizeProject
            Dim radiantExpected As Boolean = True
            Dim expected As Boolean = True
            If radiantExpected = Me.RadioButtonRadiantHeating.Checked Then
                ' A document is rebuilt when it is not already residential, or when it is a
                ' Materials document. Switching from a quote back to residential therefore gives a
                ' new default document.
                If Me.document.RadiantHeatingSystem.ProjectType <> Belderio.CAD.Document.RadiantProjectType.Residential OrElse Me.document.DocumentType = CAD.Document.DocumentType.Materials Then
                    Me.document = Me.CreateProjectDocument(Me.document, Belderio.CAD.Document.RadiantProjectType.Residential)
                End If
            ElseIf expected = Me.RadioButtonCommercial.Checked Then
                If Me.originalProjectType <> CAD.Document.RadiantProjectType.Commercial Then
                    Me.document = Me.CreateProjectDocument(Me.document, Belderio.CAD.Document.RadiantProjectType.Commercial)
                End If
            ElseIf expected = Me.RadioButtonSnowMelting.Checked Then
                If Me.originalProjectType <> CAD.Document.RadiantProjectType.SnowMelt Then
                    ' Snow melting has no template of its own. It is built as a residential
                    ' document with the snow-melt flag set.
                    Me.document = Me.CreateProjectDocument(Me.document, CAD.Document.RadiantProjectType.Residential)
                    Me.document.RadiantDesignDefaults.IsSnowMeltProject = True
                End If
            ElseIf expected = Me.RadioButtonManualQuote.Checked Then
                ' Manual quote always rebuilds the document, even if it already was one. This is
                ' the only branch that raises SignalFinished.
                Me.document = Me.CreateProjectDocument(Me.document, Belderio.CAD.Document.RadiantProjectType.Residential)
                Me.document.DocumentType = CAD.Document.DocumentType.Materials
                Me.document.CurrentViewName = "MATERIALS"
                RaiseEvent SignalFinished(Me, New EventArgs)
                Return Me.document
            End If
            Return Me.document
        End Function
        ''' <summary>
        ''' The commercial type gets the commercial default template, and every other type gets the
        ''' standard default. Header state is copied from the stored document.
        ''' </summary>
        Private Function CreateProjectDocument(sourceDocument As Belderio.CAD.Document.CADDocument, projectType As Belderio.CAD.Document.RadiantProjectType)
            Dim cadDocument As Belderio.CAD.Document.CADDocument
            If projectType = CAD.Document.RadiantProjectType.Commercial Then
                cadDocument = LoopCADAddOnBase.Instance.CreateDefaultCommercialDocument()
            Else
                cadDocument = LoopCADAddOnBase.Instance.CreateDefaultDocument()
            End If
            ' Saving and restoring the header lets header data survive the change of project type.
            cadDocument.Header.RestoreState(Me.document.Header.SaveState())
            Return cadDocument
        End Function
        Public ReadOnly Property WizardPage As DevComponents.DotNetBar.WizardPage Implements IPropertyPageUserControl.WizardPage
            Get
                Return WizardPageProjectType
            End Get
        End Property
        ''' <summary>
        ''' The page is always shown and has no help topic.
        ''' </summary>
        Public ReadOnly Property IsVisible As Boolean Implements IPropertyPageUserControl.IsVisible
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property HelpTopicPage As String Implements IPropertyPageUserControl.HelpTopicPage
            Get
                Return Nothing
            End Get
        End Property
        Public Event SignalFinished As IPropertyPageUserControl.SignalFinishedEventHandler Implements IPropertyPageUserControl.SignalFinished
    End Class
End Namespace
