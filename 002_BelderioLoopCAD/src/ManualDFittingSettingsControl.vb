''' <summary>
''' Lets the user edit the current document's default duct fittings by handing the work to an
''' embedded selection control. ReadProperties loads that control from the current document, and
''' ApplyProperties has it write its choices back. ValidateTab runs form validation and applies
''' straight away on success, so a passing validation also commits the settings. The tab is only
''' enabled when the add-on reports ducts enabled for the current document.
''' </summary>
Public Class ManualDFittingSettingsControl
    Implements CAD.Application.ISettingsTab
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region "ISettingsTab Members"

    Private ReadOnly Property TabName() As String Implements CAD.Application.ISettingsTab.TabName
        Get
            ' In WinForms text a doubled ampersand displays as a single "&" rather than marking a
            ' mnemonic key.
            Return "Duct Fittings && Grills"
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements CAD.Application.ISettingsTab.Description
        Get
            Return "Default Duct Fittings"
        End Get
    End Property

    Private ReadOnly Property ID() As String Implements CAD.Application.ISettingsTab.ID
        Get
            Return "DUCTFITTINGDEFAULTS"
        End Get
    End Property

    Private ReadOnly Property TabEnabled() As Boolean Implements CAD.Application.ISettingsTab.TabEnabled
        Get
            ' This is evaluated on every read against whatever document is current, so it can
            ' change between showings.
            Return LoopCADAddOnBase.Instance.IsProjectDuctEnabled(CAD.Application.App.AW.CurrentDocument)
        End Get
    End Property


    Public Sub ReadProperties() Implements CAD.Application.ISettingsTab.ReadProperties
        ' This reads from the document that is current at call time, so values shown come from
        ' that document.
        DefaultDuctFittingSelectionControl1.Initialize(CAD.Application.App.AW.CurrentDocument, Nothing, False)
    End Sub

    Public Sub ApplyProperties() Implements CAD.Application.ISettingsTab.ApplyProperties
        DefaultDuctFittingSelectionControl1.Finish(CAD.Application.App.AW.CurrentDocument)
    End Sub

    ''' <summary>
    ''' Validate
    ''' </summary>
    Public Function ValidateTab() As Boolean Implements CAD.Application.ISettingsTab.ValidateTab
        ' Me.Validate raises validation on the active child control; if a handler cancels, it
        ' returns False and nothing is written to the document.
        If Me.Validate Then
            ApplyProperties()
            Return True
        Else
            Return False
        End If
    End Function

#End Region

    Public Sub Clear() Implements CAD.Application.ISettingsTab.Clear


    End Sub
End Class
