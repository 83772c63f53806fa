' Connects the "Other" settings tab to the add-on and application settings. ReadProperties fills
' the controls from the settings and ApplyProperties writes two of them back, while the safety
' factor percent is data-bound straight to the materials settings object.
Imports Belderio.CAD.Application

Public Class OtherOptionsControl
    Implements ISettingsTab

#Region " ISettingsTab "

    Public Sub ApplyProperties() Implements ISettingsTab.ApplyProperties
        LoopCADAddOnBase.Settings.SupplementalWarningLimit = SupplementalWarningLimit.Value

        App.AW.Settings.PromptSplitRoomWarnings = CircuitGenerationWarningsCheckboxX.Checked
    End Sub

    Public Sub ReadProperties() Implements ISettingsTab.ReadProperties
        ' CInt rounds the stored limit to an integer for the numeric control.
        SupplementalWarningLimit.Value = CInt(LoopCADAddOnBase.Settings.SupplementalWarningLimit)

        CircuitGenerationWarningsCheckboxX.Checked = App.AW.Settings.PromptSplitRoomWarnings

        ' Clearing first stops a repeat call from adding a second binding on "Value", which
        ' WinForms rejects with an exception.
        SafetyPercentDoubleInput.DataBindings.Clear()
        ' The binding carries edits to SafetyFactorPercent itself, so ApplyProperties has no line
        ' for it.
        SafetyPercentDoubleInput.DataBindings.Add(New Binding("Value", LoopCADAddOnBase.Settings.DefaultMaterialsSettings, "SafetyFactorPercent"))
    End Sub
    Private ReadOnly Property Description() As String Implements ISettingsTab.Description
        Get
            Return "Other Options"
        End Get
    End Property
    Private ReadOnly Property ID() As String Implements ISettingsTab.ID
        Get
            Return "LOOPCADOTHEROPTIONS"
        End Get
    End Property
    Private ReadOnly Property TabEnabled() As Boolean Implements ISettingsTab.TabEnabled
        Get
            Return True
        End Get
    End Property
    Private ReadOnly Property TabName() As String Implements ISettingsTab.TabName
        Get
            Return "Other"
        End Get
    End Property


    Public Function ValidateTab() As Boolean Implements ISettingsTab.ValidateTab
        ' The tab is valid when the form's Validate call succeeds for the active control.
        Return Me.Validate()
    End Function


#End Region

    Private Sub OtherOptionsControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub Clear() Implements ISettingsTab.Clear

    End Sub
End Class
