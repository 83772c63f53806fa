''' <summary>
''' Keeps a CSA load summary report item's ShowRoomDetails flag in step with a checkbox, and stores
''' that flag either in program-wide settings or in the current document's storage. Setup must run
''' before the control loads, because Load, the checkbox handler and both settings methods all use
''' the item. Toggling the box writes the flag and raises ReportOptionsChanged. Both storage
''' locations use the section "ReportSettings." plus the item's ID and the key "ShowRoomDetails".
''' </summary>
Public Class CSALoadSummaryReportOptionControl : Implements CAD.Application.IReportOptionControl

    Private Event ReportOptionsChanged() Implements CAD.Application.IReportOptionControl.ReportOptionsChanged
    Private CSALoadSummaryReportItem As CSALoadSummaryReportItem
    Friend Sub Setup(reportItem As CSALoadSummaryReportItem)
        Me.CSALoadSummaryReportItem = reportItem
    End Sub
    Private Sub CSALoadSummaryReportOptionControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The saved or default flag is copied into the box here, which fires CheckedChanged and so
        ' ReportOptionsChanged whenever the value differs.
        chkboxShowRoomDetails.Checked = CSALoadSummaryReportItem.ShowRoomDetails
    End Sub

    Public Sub ReportOptionsEnabled(val As Boolean) Implements CAD.Application.IReportOptionControl.ReportOptionsEnabled

        ' A hidden checkbox keeps whatever enabled state it already had.
        If chkboxShowRoomDetails.Visible Then
            chkboxShowRoomDetails.Enabled = val
        End If
    End Sub

    Private Sub chkboxShowRoomDetails_CheckedChanged(sender As Object, e As EventArgs) Handles chkboxShowRoomDetails.CheckedChanged
        CSALoadSummaryReportItem.ShowRoomDetails = chkboxShowRoomDetails.Checked
        RaiseEvent ReportOptionsChanged()
    End Sub

    Public Sub SaveSettings(Optional saveProgramDefault As Boolean = False) Implements CAD.Application.IReportOptionControl.SaveSettings
        ' Any exception is swallowed, for example when there is no current document, so the stored
        ' value is simply left as it was.
        Try
            If saveProgramDefault = True Then
                CAD.Application.App.AW.Settings.Generic("ReportSettings." & CSALoadSummaryReportItem.ID, "ShowRoomDetails") = CSALoadSummaryReportItem.ShowRoomDetails
            Else
                CAD.Application.App.AW.CurrentDocument.GenericStorage("ReportSettings." & CSALoadSummaryReportItem.ID, "ShowRoomDetails") = CSALoadSummaryReportItem.ShowRoomDetails
            End If
        Catch
        End Try
    End Sub
    Public Sub LoadSettings(Optional loadProgramDefault As Boolean = False) Implements CAD.Application.IReportOptionControl.LoadSettings
        Try

            If loadProgramDefault = True Then
                ' The program default is only applied when the combined key
                ' "ReportSettings.<ID>.ShowRoomDetails" exists; otherwise the item keeps its
                ' current flag.
                If CAD.Application.App.AW.Settings.Generic.ContainsKey("ReportSettings." & CSALoadSummaryReportItem.ID & ".ShowRoomDetails") = True Then
                    CSALoadSummaryReportItem.ShowRoomDetails = CAD.Application.App.AW.Settings.Generic("ReportSettings." & CSALoadSummaryReportItem.ID, "ShowRoomDetails", CSALoadSummaryReportItem.ShowRoomDetails)
                End If
            Else
                CSALoadSummaryReportItem.ShowRoomDetails = CAD.Application.App.AW.CurrentDocument.GenericStorage("ReportSettings." & CSALoadSummaryReportItem.ID, "ShowRoomDetails", CSALoadSummaryReportItem.ShowRoomDetails)
            End If
        Catch
        End Try
    End Sub
End Class
