' Checks that SettingsStep reads its tabs when shown, applies them only when every enabled tab
' validates, and never touches a disabled tab. ProbeTab logs each read, apply and clear call in
' Calls, so the test can compare what each tab was asked and in what order.
Imports Belderio.CAD.Application

Namespace Application

    ''' <summary>A settings tab that records what the step asks of it, valid and enabled as set.</summary>
    Public Class ProbeTab
        Inherits UserControl
        Implements ISettingsTab
        ''' <summary>
        ''' Plain fields the test flips; ValidateTab and TabEnabled only return them.
        ''' </summary>
        Public Valid As Boolean = True
        Public Enabled As Boolean = True
        Public Calls As New List(Of String)
        Public ReadOnly Property ID As String Implements ISettingsTab.ID
            Get
                ' ID and TabName both take the control's Name, which the With initializer sets.
                Return Name
            End Get
        End Property
        Public ReadOnly Property TabName As String Implements ISettingsTab.TabName
            Get
                Return Name
            End Get
        End Property
        Public ReadOnly Property Description As String Implements ISettingsTab.Description
            Get
                Return ""
            End Get
        End Property
        Public ReadOnly Property TabEnabled As Boolean Implements ISettingsTab.TabEnabled
            Get
                Return Enabled
            End Get
        End Property
        Public Overridable Sub ReadProperties() Implements ISettingsTab.ReadProperties
            Calls.Add("read")
        End Sub
        Public Overridable Sub ApplyProperties() Implements ISettingsTab.ApplyProperties
            Calls.Add("apply")
        End Sub
        Public Function ValidateTab() As Boolean Implements ISettingsTab.ValidateTab
            Return Valid
        End Function
        Public Sub Clear() Implements ISettingsTab.Clear
            Calls.Add("clear")
        End Sub
    End Class

    <Collection("Workspace")>
    Public Class SettingsStepTests

        <Fact>
        Public Sub Settings_are_applied_only_when_every_enabled_tab_validates()
            Using stepView As New SettingsStep
                ' off is invalid as well, so a failed validation can only come from b; off's Calls
                ' staying empty shows it is neither read, applied nor cleared.
                Dim a As New ProbeTab With {.Name = "A"}, b As New ProbeTab With {.Name = "B", .Valid = False}, off As New ProbeTab With {.Name = "Off", .Enabled = False, .Valid = False}
                stepView.AddSettingTab(a)
                stepView.AddSettingTab(b)
                stepView.AddSettingTab(off)
                stepView.ShowStep()
                ' At this point a has logged only "read", so the failed validation applied
                ' nothing.
                Assert.False(stepView.ValidateStep())
                Assert.Equal({"read"}, a.Calls)
                b.Valid = True
                ' Once b validates, ApplyChanges succeeds and a logs "apply" after its earlier
                ' "read", with no second read.
                Assert.True(stepView.ApplyChanges())
                Assert.Equal({"read", "apply"}, a.Calls)
                Assert.Empty(off.Calls)
            End Using
        End Sub

    End Class

End Namespace
