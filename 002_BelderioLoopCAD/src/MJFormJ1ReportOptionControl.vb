' Lets the user choose whether a report entry covers the entire building or individual rooms,
' using two radio-style buttons bound to the entry's Scope. AddReportItem must supply the entry
' before the control loads, because Load copies Scope into the buttons. User clicks write Scope
' back and raise ReportOptionsChanged. Scope is persisted either as a program default or in the
' current document, under a key built from the entry's ID.
Imports Belderio.CAD.Application
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Public Class MJFormJ1ReportOptionControl
    Implements CAD.Application.IReportOptionControl
    ''' <summary>
    ''' Report entry whose Scope this control reads and writes; it is Nothing until AddReportItem
    ''' runs, and every other member dereferences it.
    ''' </summary>
    Dim _formJ1ReportItem As MJFormJ1ReportEntry


    Friend Sub AddReportItem(FormJ1ReportItem As MJFormJ1ReportEntry)
        _formJ1ReportItem = FormJ1ReportItem
    End Sub

    Private Sub MJFormJ1ReportOptionControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetCurrentCheck()
    End Sub
    Private Sub PerformUpdate()
        ' Both flags are True, so each test below only asks whether that button is checked. Entire
        ' wins if checked, otherwise Rooms. If neither is checked, Scope stays as it was, yet the
        ' change event is still raised.
        Dim rbEntireChecked As Boolean = True
        Dim rbRoomsChecked As Boolean = True

        If rbEntireChecked = rbEntire.Checked Then
            _formJ1ReportItem.Scope = MJFormJ1ReportEntry.ReportScope.ShowEntireBuilding
        ElseIf rbRoomsChecked = rbRooms.Checked Then
            _formJ1ReportItem.Scope = MJFormJ1ReportEntry.ReportScope.ShowRooms
        End If

        RaiseEvent ReportOptionsChanged()
    End Sub
    Public Sub ReportOptionsEnabled(val As Boolean) Implements CAD.Application.IReportOptionControl.ReportOptionsEnabled
        rbEntire.Enabled = val
        rbRooms.Enabled = val
    End Sub
    Private Sub SetCurrentCheck()
        ' A Scope other than these two values leaves both buttons as they were.
        Select Case _formJ1ReportItem.Scope
            Case MJFormJ1ReportEntry.ReportScope.ShowRooms
                rbRooms.Checked = True
                Exit Select

            Case MJFormJ1ReportEntry.ReportScope.ShowEntireBuilding

                rbEntire.Checked = True
                Exit Select
        End Select
    End Sub

    Private Sub rbEntire_CheckedChangedEx(sender As Object, e As CheckBoxXChangeEventArgs) Handles rbEntire.CheckedChangedEx
        ' This reacts only when this button is the one becoming checked and the change did not
        ' come from code. As a result, the checks made by SetCurrentCheck during Load neither
        ' write Scope back nor raise the event.
        If rbEntire Is e.NewChecked And Not e.EventSource = eEventSource.Code Then
            PerformUpdate()
        End If
    End Sub
    Private Sub rbRooms_CheckedChangedEx(sender As Object, e As CheckBoxXChangeEventArgs) Handles rbRooms.CheckedChangedEx
        If rbRooms Is e.NewChecked And Not e.EventSource = eEventSource.Code Then
            PerformUpdate()
        End If
    End Sub

#Region "Interface IReportOptions"
    Private Event ReportOptionsChanged() Implements CAD.Application.IReportOptionControl.ReportOptionsChanged

    Public Sub SaveSettings(Optional saveProgramDefault As Boolean = False) Implements CAD.Application.IReportOptionControl.SaveSettings
        ' The value goes to application settings for a program default and to the open document's
        ' storage otherwise; any failure is swallowed, so saving never throws to the caller.
        Try
            If saveProgramDefault Then
                App.AW.Settings.Generic("ReportSettings." & _formJ1ReportItem.ID, "ShowEntireBuilding") = _formJ1ReportItem.Scope
            Else
                App.AW.CurrentDocument.GenericStorage("ReportSettings." & _formJ1ReportItem.ID, "ShowEntireBuilding") = _formJ1ReportItem.Scope
            End If
        Catch
        End Try
    End Sub
    Public Sub LoadSettings(Optional loadProgramDefault As Boolean = False) Implements CAD.Application.IReportOptionControl.LoadSettings

        Try
            If loadProgramDefault Then
                ' Program defaults are read only when the combined key "ID.ShowEntireBuilding"
                ' already exists, so a missing default leaves Scope unchanged. The document branch
                ' has no such check and passes the current Scope as the third argument.
                If App.AW.Settings.Generic.ContainsKey("ReportSettings." & _formJ1ReportItem.ID & ".ShowEntireBuilding") Then
                    _formJ1ReportItem.Scope = App.AW.Settings.Generic("ReportSettings." & _formJ1ReportItem.ID, "ShowEntireBuilding", _formJ1ReportItem.Scope)
                End If
            Else
                _formJ1ReportItem.Scope = App.AW.CurrentDocument.GenericStorage("ReportSettings." & _formJ1ReportItem.ID, "ShowEntireBuilding", _formJ1ReportItem.Scope)
            End If
        Catch
        End Try
    End Sub

#End Region


End Class
