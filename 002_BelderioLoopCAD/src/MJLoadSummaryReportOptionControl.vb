' Lets the user pick whether a load summary report item shows U-values or R-values, using two
' check boxes kept mutually exclusive and mapped onto the item's single UValue flag. AddReportItem
' must run before the control loads, since Load reads UValue to set the boxes. User clicks update
' UValue and raise ReportOptionsChanged. SaveSettings and LoadSettings persist the flag either as
' a program default or in the current document, keyed by the item's ID.
Imports Belderio.CAD.Application
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Public Class MJLoadSummaryReportOptionControl
    Implements Belderio.CAD.Application.IReportOptionControl
    Dim _MJLoadSummaryReportItem As MJLoadSummaryReportItem

    Friend Sub AddReportItem(MJLoadSummaryReportItem As MJLoadSummaryReportItem)
        _MJLoadSummaryReportItem = MJLoadSummaryReportItem
    End Sub

    Private Sub MJLoadSummaryReportOptionControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' True shows U checked and R cleared, and False gives the reverse, so exactly one box
        ' starts checked.
        If _MJLoadSummaryReportItem.UValue = True Then
            CheckBoxUValue.Checked = True
            CheckBoxRValue.Checked = False
        Else
            CheckBoxUValue.Checked = False
            CheckBoxRValue.Checked = True
        End If
    End Sub
    Public Sub ReportOptionsEnabled(val As Boolean) Implements CAD.Application.IReportOptionControl.ReportOptionsEnabled
        CheckBoxUValue.Enabled = val
        CheckBoxRValue.Enabled = val
    End Sub

    Private Sub CheckBoxUValue_CheckedChangedEx(sender As Object, e As CheckBoxXChangeEventArgs) Handles CheckBoxUValue.CheckedChangedEx
        ' Ignores changes raised from code, and events in which another box is the newly checked
        ' one.
        If CheckBoxUValue Is e.NewChecked And Not e.EventSource = eEventSource.Code Then
            If CheckBoxUValue.Checked = True Then
                CheckBoxRValue.Checked = False
            End If
            ' UValue follows the U box alone: checking U sets True, and if U ends up unchecked the
            ' flag becomes False.
            _MJLoadSummaryReportItem.UValue = CheckBoxUValue.Checked
            RaiseEvent ReportOptionsChanged()
        End If
    End Sub

    Private Sub CheckBoxRValue_CheckedChangedEx(sender As Object, e As CheckBoxXChangeEventArgs) Handles CheckBoxRValue.CheckedChangedEx
        If CheckBoxRValue Is e.NewChecked And Not e.EventSource = eEventSource.Code Then
            If CheckBoxRValue.Checked = True Then
                ' Checking R clears U so the two boxes never show together.
                CheckBoxUValue.Checked = False
            End If
            ' This also reads the U box rather than R, so both handlers derive the flag the same
            ' way; for example, checking R unchecks U and stores False.
            _MJLoadSummaryReportItem.UValue = CheckBoxUValue.Checked
            RaiseEvent ReportOptionsChanged()
        End If
    End Sub
#Region "Interface IReportOptions"
    Private Event ReportOptionsChanged() Implements CAD.Application.IReportOptionControl.ReportOptionsChanged

    Public Sub SaveSettings(Optional saveProgramDefault As Boolean = False) Implements CAD.Application.IReportOptionControl.SaveSettings
        ' Failures are swallowed. The flag is written as DisplayUValue under
        ' "ReportSettings.<ID>", to settings for a program default or to the document otherwise.
        Try
            If saveProgramDefault Then
                App.AW.Settings.Generic("ReportSettings." & _MJLoadSummaryReportItem.ID, "DisplayUValue") = _MJLoadSummaryReportItem.UValue
            Else
                App.AW.CurrentDocument.GenericStorage("ReportSettings." & _MJLoadSummaryReportItem.ID, "DisplayUValue") = _MJLoadSummaryReportItem.UValue
            End If
        Catch
        End Try
    End Sub
    Public Sub LoadSettings(Optional loadProgramDefault As Boolean = False) Implements CAD.Application.IReportOptionControl.LoadSettings

        Try
            If loadProgramDefault Then
                ' A program default is applied only when the combined key "ID.DisplayUValue"
                ' exists; otherwise UValue keeps its current value.
                If App.AW.Settings.Generic.ContainsKey("ReportSettings." & _MJLoadSummaryReportItem.ID & ".DisplayUValue") Then
                    _MJLoadSummaryReportItem.UValue = App.AW.Settings.Generic("ReportSettings." & _MJLoadSummaryReportItem.ID, "DisplayUValue", _MJLoadSummaryReportItem.UValue)
                End If
            Else
                ' The document read runs without any key check, passing the current UValue as the
                ' third argument.
                _MJLoadSummaryReportItem.UValue = App.AW.CurrentDocument.GenericStorage("ReportSettings." & _MJLoadSummaryReportItem.ID, "DisplayUValue", _MJLoadSummaryReportItem.UValue)
            End If
        Catch
        End Try
    End Sub

#End Region

End Class
