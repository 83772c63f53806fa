' Lets the user pick primary and secondary radiant system types and edit heating/cooling defaults
' without touching the document until changes are applied. Initialize must run first: it takes two
' clones of the document's RadiantDesignDefaults, wraps the first in a RadiantSystemTypesBinder
' and binds both combo boxes to that binder. Each binder PropertyChanged is passed on as
' SignalHeatingCoolingChanged, carrying the working copy's heating and cooling flags.
' ApplyProperties copies the working values into the current document inside an undoable
' transaction, then has the document's heat loss method validate the result.
Imports Belderio.CAD
Imports Belderio.CAD.Application

Namespace PropertyControls
Public Class RadiantSystemTypesControl
    Implements IPropertyPageUserControl
    Implements ISettingsPropertyPage


    Public Delegate Sub ApplyAllChangesEventHandler()
    Public Delegate Sub SignalHeatingCoolingChangedEventHandler(sender As Object, e As EventArgs, ByVal heatingEnabled As Boolean, ByVal coolingEnabled As Boolean)


    Private _document As Document.CADDocument
    Private _config As Configuration.ApplicationConfiguration

    ''' <summary>
    ''' Working copy that the binder and combo boxes edit; only FinalizeProject moves its values
    ''' into a document.
    ''' </summary>
    Private _CopyRadiantDefaultsClipboard As Document.RadiantDesignDefaults
    Private _MasterCopyRadiantDefault As Document.RadiantDesignDefaults

    Private _showAdvanced As Boolean
    Private _originalText As String

    Private WithEvents _binder As RadiantSystemTypesBinder

    Public Event ApplyAllChanges As ApplyAllChangesEventHandler
    Public Event SignalHeatingCoolingChanged As SignalHeatingCoolingChangedEventHandler
    ''' <summary>
    ''' Not used, reserved for data filter control
    ''' </summary>
    ''' <remarks></remarks>
    Public Event SignalFinished(ByVal sender As Object, ByVal e As EventArgs) Implements IPropertyPageUserControl.SignalFinished

    Public Sub Initialize(project As Document.CADDocument, config As Configuration.ApplicationConfiguration, simpleMode As Boolean) Implements IPropertyPageUserControl.Initialize

        _document = project
        _config = config

        ' The binder is given the object returned by Clone, not project.RadiantDesignDefaults, so
        ' combo box edits stay off the document until FinalizeProject.
        _CopyRadiantDefaultsClipboard = project.RadiantDesignDefaults.Clone
        _MasterCopyRadiantDefault = project.RadiantDesignDefaults.Clone

        ' Created before the bindings below because every binding names this binder as its source;
        ' calling Initialize again replaces it.
        _binder = New RadiantSystemTypesBinder(_CopyRadiantDefaultsClipboard)


        With ComboBoxPrimaryRadiantSystem
            ' Clearing first lets Initialize run again (as ReadProperties does); WinForms throws
            ' if a second binding is added to the same control property.
            .DataBindings.Clear()
            ' The list items are key/value pairs: the Value is shown, and the Key is what
            ' SelectedValue pushes to the binder. OnPropertyChanged sends each selection at once
            ' rather than waiting for validation.
            .DataBindings.Add("DataSource", _binder, "PrimaryRadiantTypes", False, DataSourceUpdateMode.OnPropertyChanged)
            .DisplayMember = "Value"
            .ValueMember = "Key"
            .DataBindings.Add("SelectedValue", _binder, "SelectedPrimaryRadiantSystem", False, DataSourceUpdateMode.OnPropertyChanged)
        End With


        With ComboBoxSecondaryRadiantSystem
            .DataBindings.Clear()
            .DataBindings.Add("DataSource", _binder, "SecondaryRadiantTypes", False, DataSourceUpdateMode.OnPropertyChanged)
            .DisplayMember = "Value"
            .ValueMember = "Key"
            .DataBindings.Add("SelectedValue", _binder, "SelectedSecondaryRadiantSystem", False, DataSourceUpdateMode.OnPropertyChanged)
            ' The secondary combo box is enabled or disabled by the binder's
            ' SecondaryDesignModeEnabled value.
            .DataBindings.Add("Enabled", _binder, "SecondaryDesignModeEnabled", False, DataSourceUpdateMode.OnPropertyChanged)
        End With


        _showAdvanced = simpleMode

        ' In simple mode the label column is fixed at 185 pixels; otherwise it is 165 pixels and
        ' the control gets a white background.
        If simpleMode Then
            TableLayoutPanelRadiantSystemTypes.ColumnStyles(0).SizeType = SizeType.Absolute
            TableLayoutPanelRadiantSystemTypes.ColumnStyles(0).Width = 185
        Else
            BackColor = System.Drawing.Color.White
            TableLayoutPanelRadiantSystemTypes.ColumnStyles(0).SizeType = SizeType.Absolute
            TableLayoutPanelRadiantSystemTypes.ColumnStyles(0).Width = 165
        End If
    End Sub

    ''' <summary>
    ''' Not used, reserved for data filter control
    ''' </summary>
    ''' <remarks></remarks>
    Public Property DisplayTitle As Boolean
        Get
            Return lblRadiantSystemSettings.Visible
        End Get
        Set(ByVal value As Boolean)
            lblRadiantSystemSettings.Visible = value
        End Set
    End Property


    Public Sub ApplyProperties() Implements ISettingsPropertyPage.ApplyProperties

        ' The undo snapshot is pushed before FinalizeProject overwrites the defaults, so undo
        ' restores the values as they were before Apply.
        App.AW.BeginTransaction("Edit Heating / Cooling Settings")

        App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument.RadiantDesignDefaults)
        FinalizeProject(App.AW.CurrentDocument)

        ' Refreshed after the apply so it holds the values just written to the document.
        _MasterCopyRadiantDefault = App.AW.CurrentDocument.RadiantDesignDefaults.Clone


        ' The heat loss method is looked up by the document's HeatlossMethodID, and it validates
        ' the document after the new modes and flags are in place.
        Dim heatlossmethod = LoopCADAddOnBase.SafeGetHeatlossMethod(App.AW.CurrentDocument.DesignSettings.HeatlossMethodID)
        heatlossmethod.ValidateSettings(App.AW.CurrentDocument)

        App.AW.CurrentDocument.CommitTransaction()

    End Sub


    ''' <summary>
    ''' Targets the document passed to Initialize, so Initialize must have been called first.
    ''' </summary>
    Public Function FinalizeProject() As Document.CADDocument Implements IPropertyPageUserControl.FinalizeProject
        Return FinalizeProject(_document)
    End Function


    Private Function FinalizeProject(caddocument As Document.CADDocument) As Document.CADDocument
        Return FinalizeProject(caddocument, True)
    End Function


    ''' <summary>
    ''' Only PrimaryDesignMode, IsHeatingEnabled and IsCoolingEnabled are copied, and each is
    ''' written only if it differs. For example, if only cooling went from False to True, one
    ''' assignment is made and the add-on is notified once; if nothing differs, no notification is
    ''' sent.
    ''' </summary>
    Private Function FinalizeProject(caddocument As Document.CADDocument, Commit As Boolean) As Document.CADDocument

        Dim hasBeenChanged As Boolean = False

        If caddocument.RadiantDesignDefaults.PrimaryDesignMode <> _CopyRadiantDefaultsClipboard.PrimaryDesignMode Then
            caddocument.RadiantDesignDefaults.PrimaryDesignMode = _CopyRadiantDefaultsClipboard.PrimaryDesignMode
            hasBeenChanged = True
        End If

        If caddocument.RadiantDesignDefaults.IsHeatingEnabled <> _CopyRadiantDefaultsClipboard.IsHeatingEnabled Then
            caddocument.RadiantDesignDefaults.IsHeatingEnabled = _CopyRadiantDefaultsClipboard.IsHeatingEnabled
            hasBeenChanged = True
        End If

        If caddocument.RadiantDesignDefaults.IsCoolingEnabled <> _CopyRadiantDefaultsClipboard.IsCoolingEnabled Then
            caddocument.RadiantDesignDefaults.IsCoolingEnabled = _CopyRadiantDefaultsClipboard.IsCoolingEnabled
            hasBeenChanged = True
        End If

        If hasBeenChanged Then
            LoopCADAddOnBase.Instance.OnRadiantSystemTypeChanged(caddocument)
        End If

        Return caddocument
    End Function

    Public ReadOnly Property WizardPage As DevComponents.DotNetBar.WizardPage Implements IPropertyPageUserControl.WizardPage
        Get
            Return WizardPageHeatingSystem
        End Get
    End Property

    ''' <summary>
    ''' Returns true to be visible in PropertyPageControl
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IsVisible As Boolean Implements IPropertyPageUserControl.IsVisible
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' e.g. Tutorial.html in Tutorials.html, no leading /, no reference
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property HelpTopicPage As String Implements IPropertyPageUserControl.HelpTopicPage
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' In case of using Reset to Factory Settings Button
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReadProperties() Implements ISettingsPropertyPage.ReadProperties
        ' Rebuilds the clones and bindings from the current document, which discards any unapplied
        ' edits, and always uses the non-simple layout.
        Initialize(App.AW.CurrentDocument, LoopCADAddOnBase.Instance.ApplicationConfiguration, False)
    End Sub

    Private Sub _binder_PropertyChanged(sender As Object, e As EventArgs) Handles _binder.PropertyChanged
        ' Reports the working copy's flags, not the document's, so listeners see the edited but
        ' not yet applied state.
        RaiseEvent SignalHeatingCoolingChanged(sender, e, _CopyRadiantDefaultsClipboard.IsHeatingEnabled, _CopyRadiantDefaultsClipboard.IsCoolingEnabled)
    End Sub

    Private Sub _binder_SettingsPropertyChanged(sender As Object, e As EventArgs) Handles _binder.PropertyChanged
        RaiseEvent SignalHeatingCoolingChanged(sender, e, _CopyRadiantDefaultsClipboard.IsHeatingEnabled, _CopyRadiantDefaultsClipboard.IsCoolingEnabled)
    End Sub

    Private Sub PictureBoxPrimaryDesign_Click(sender As Object, e As EventArgs) Handles PictureBoxPrimaryDesign.Click
        Dim msg As String = "Primary Design determines which flow rate is used for sizing the heating or cooling system. The remaining secondary design, if any, will be displayed for information on the capabilities of the secondary system loads."
        MessageBox.Show(msg, "Primary Design")
    End Sub

    Public ReadOnly Property RadiantSettings As Document.RadiantDesignDefaults
        Get
            ' Returns the same working-copy object that was handed to the binder, so it reflects
            ' edits that have not been applied yet.
            Return _CopyRadiantDefaultsClipboard
        End Get
    End Property
End Class
End Namespace
