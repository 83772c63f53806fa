' Edits a document's supply/return piping defaults through a private working copy rather than the
' document's own object. ReadProperties loads that copy from the current document via
' SaveState/RestoreState and shows the pipe preference editor only for loop documents.
' ApplyProperties writes the copy back inside an undoable transaction when it differs from the
' document. ValidateTab applies after validation succeeds. ReadProperties must run first, since
' WorkingSettings is Nothing until then.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.SupplyReturn

Public Class SupplyReturnSettingsControl
    Implements Belderio.CAD.Application.ISettingsTab

    ''' <summary>
    ''' Edits made in the preference control land here and reach the document only through
    ''' ApplyProperties.
    ''' </summary>
    Private WorkingSettings As SupplyReturnDefaults

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region " ISettingsTab Implementation "
    Private ReadOnly Property iID() As String Implements ISettingsTab.ID
        Get
            Return "SUPPLYRETURNSETTINGS"
        End Get
    End Property

    Private ReadOnly Property iTabName() As String Implements ISettingsTab.TabName
        Get
            Return "Supply/Return Piping"
        End Get
    End Property

    Private ReadOnly Property iDescription() As String Implements ISettingsTab.Description
        Get
            Return "Supply and Return Piping Settings"
        End Get
    End Property

    Private ReadOnly Property iTabEnabled() As Boolean Implements ISettingsTab.TabEnabled
        Get
            Return True
        End Get
    End Property

    Public Sub ApplyProperties() Implements ISettingsTab.ApplyProperties
        If App.AW.CurrentDocument Is Nothing Then
            Exit Sub
        End If

        'Only perform actions if things have changed.  This prevents empty transactions in our Undo Manager
        If WorkingSettings.SaveState.IsEqualTo(App.AW.CurrentDocument.RadiantDesignDefaults.SupplyReturnDefaults.SaveState) Then
            Exit Sub
        End If

        ' The whole defaults object is pushed before RestoreState, so an undo brings back its
        ' earlier values.
        App.AW.BeginTransaction("Edit Supply/Return Settings")
        App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument.RadiantDesignDefaults)
        App.AW.CurrentDocument.RadiantDesignDefaults.SupplyReturnDefaults.RestoreState(WorkingSettings.SaveState)
        App.AW.CommitTransaction()
    End Sub

    Public Sub ReadProperties() Implements ISettingsTab.ReadProperties

        ' A separate instance, filled from the document's saved state, keeps unapplied edits apart
        ' from the document.
        WorkingSettings = New SupplyReturnDefaults()
        WorkingSettings.RestoreState(App.AW.CurrentDocument.RadiantDesignDefaults.SupplyReturnDefaults.SaveState)

        If App.AW.CurrentDocument.DocumentType = Document.DocumentType.LoopDocument Then
            Me.SupplyReturnPipePrefControl.Visible = True
            ' Only loop documents get the editor bound to the working copy; other document types
            ' keep it as read.
            SupplyReturnPipePrefControl.Init(WorkingSettings)
        Else
            Me.SupplyReturnPipePrefControl.Visible = False
        End If
    End Sub

    Public Function ValidateTab() As Boolean Implements ISettingsTab.ValidateTab
        If Validate() Then
            ApplyProperties()
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub SupplyReturnPipePrefControl_ResetSRSettings(ByVal eventArgs As System.EventArgs) Handles SupplyReturnPipePrefControl.ResetSRSettings
        Dim ct As New ResetSupplyReturnCommand

        ' Pending edits are applied before the reset command runs, and both happen between this
        ' one Begin/Commit pair.
        App.AW.BeginTransaction("Applying S/R Defaults to All")

        ApplyProperties()
        ct.Execute()

        App.AW.CommitTransaction()
    End Sub


#End Region

    Public Sub Clear() Implements ISettingsTab.Clear

    End Sub

   
End Class
