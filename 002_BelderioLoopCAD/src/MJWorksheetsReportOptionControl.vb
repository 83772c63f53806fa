' A WinForms user control lets the user choose which cooling season, summer or winter, the Manual
' J worksheet report item uses. The owner must call Set_MJWorksheetReportItem before the control
' loads, because the Load handler runs Initialise, which reads the item. Initialise hides the
' control when the current document leaves out cooling loads. Otherwise it fills the combo box
' with both seasons, marks the building's peak season, and selects the item's current season. A
' season the user picks is written back to the item and raises ReportOptionsChanged, and
' SaveSettings and LoadSettings store the season in program settings or document storage under
' keys built from the item's ID.
Imports Belderio.CAD.Application
Imports Belderio.EnumHelper
Imports Belderio.HeatLoss.ManualJ.Fenestration

Public Class MJWorksheetsReportOptionControl
    Implements IReportOptionControl
    Public Event ReportOptionsChanged() Implements IReportOptionControl.ReportOptionsChanged

    Private _MJWorksheetReportItem As MJWorksheetReportItem

    ''' <summary>
    ''' Initialise reads this item, so it must be set before the control's Load event.
    ''' </summary>
    Friend Sub Set_MJWorksheetReportItem(ByVal mjworksheetReportItem As MJWorksheetReportItem)
        _MJWorksheetReportItem = mjworksheetReportItem
    End Sub

    Private Sub MJWorksheetsReportOptionControl_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Initialise()
    End Sub

    ''' <summary>
    ''' Only the combo box is toggled here, while Initialise alone decides whether the control is
    ''' visible.
    ''' </summary>
    Public Sub ReportOptionsEnabled(val As Boolean) Implements IReportOptionControl.ReportOptionsEnabled
        cbSeason.Enabled = val
    End Sub

    Private Sub Initialise()
        'Set up season
        If App.AW.CurrentDocument.DesignSettings.IncludeCoolingLoad = False Then
            ' With no cooling load there is no season to pick, so the control is hidden and the
            ' combo box is never bound.
            Me.Visible = False
            gbSeason.Visible = False
            Exit Sub
        End If
        Me.Visible = True
        Dim SummerStr As String = EnumHelper.EnumHelper.GetDescription(CoolingSeason.Summer)
        Dim WinterStr As String = EnumHelper.EnumHelper.GetDescription(CoolingSeason.Winter)
        Dim list As New List(Of KeyValuePair(Of CoolingSeason, String))

        ' At most one entry gets the suffix, and neither does when Building is Nothing. For
        ' example, a summer peak shows the summer description followed by " (Peak)".
        If _MJWorksheetReportItem.Building IsNot Nothing AndAlso _MJWorksheetReportItem.Building.ZoneLoad.PeakCoolingSeason = (CoolingSeason.Summer) Then
            SummerStr = SummerStr + " (Peak)"
        ElseIf _MJWorksheetReportItem.Building IsNot Nothing AndAlso _MJWorksheetReportItem.Building.ZoneLoad.PeakCoolingSeason = (CoolingSeason.Winter) Then
            WinterStr = WinterStr + " (Peak)"
        End If

        list.Add(New KeyValuePair(Of CoolingSeason, String)(CoolingSeason.Summer, SummerStr))
        list.Add(New KeyValuePair(Of CoolingSeason, String)(CoolingSeason.Winter, WinterStr))
        ' Because DisplayMember is Value and ValueMember is Key, SelectedValue works directly with
        ' the CoolingSeason, which lets the next lines select the item's season by its enum value.
        cbSeason.DataSource = list
        cbSeason.DisplayMember = "Value"
        cbSeason.ValueMember = "Key"
        cbSeason.SelectedValue = _MJWorksheetReportItem.Season

    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires on user choices but not on the SelectedValue assignment in
    ''' Initialise, so loading the control does not raise ReportOptionsChanged.
    ''' </summary>
    Private Sub cbSeason_SelectionChangeCommitted(sender As System.Object, e As System.EventArgs) Handles cbSeason.SelectionChangeCommitted
        Dim keyvaluepair As KeyValuePair(Of CoolingSeason, String) = CType(cbSeason.SelectedItem, KeyValuePair(Of CoolingSeason, String))
        Dim season As CoolingSeason = keyvaluepair.Key
        _MJWorksheetReportItem.Season = season
        RaiseEvent ReportOptionsChanged()
    End Sub

    ''' <summary>
    ''' The flag picks program-wide settings over the current document's storage. Any exception is
    ''' discarded, so nothing is saved when a write fails.
    ''' </summary>
    Public Sub SaveSettings(Optional ByVal saveProgramDefault As Boolean = False) Implements IReportOptionControl.SaveSettings
        Try
            If saveProgramDefault Then
                App.AW.Settings.Generic("ReportSettings." & _MJWorksheetReportItem.ID, "PeakCoolingSeason") = _MJWorksheetReportItem.Season
            Else
                App.AW.CurrentDocument.GenericStorage("ReportSettings." & _MJWorksheetReportItem.ID, "PeakCoolingSeason") = _MJWorksheetReportItem.Season
            End If
        Catch
        End Try
    End Sub

    Public Sub LoadSettings(Optional ByVal loadProgramDefault As Boolean = False) Implements IReportOptionControl.LoadSettings
        Try
            If loadProgramDefault Then
                ' The program default is applied only when this key exists, and otherwise Season
                ' keeps its value.
                If App.AW.Settings.Generic.ContainsKey("ReportSettings." & _MJWorksheetReportItem.ID & ".PeakCoolingSeason") Then
                    _MJWorksheetReportItem.Season = CType(App.AW.Settings.Generic("ReportSettings." & _MJWorksheetReportItem.ID, "PeakCoolingSeason"), CoolingSeason)
                End If
            Else
                ' This branch has no existence check, so a failed read or cast ends in the empty
                ' Catch and Season stays unchanged.
                _MJWorksheetReportItem.Season = CType(App.AW.CurrentDocument.GenericStorage("ReportSettings." & _MJWorksheetReportItem.ID, "PeakCoolingSeason"), CoolingSeason)
            End If
        Catch

        End Try
    End Sub
End Class
