' Decides whether to warn that a circuit area is too large before automatic circuits are
' generated, estimating circuit length as area divided by circuit count and spacing.
' SplitAreaCheck runs the single-spiral length check, then the bounding-rectangle size check. Both
' checks show task dialogs built by one helper, whose help link goes to a shared handler. A check
' box can turn the size warning off in the saved settings.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry
Imports Belderio.Units
Imports DevComponents.DotNetBar

Public Class SplitAreaRequiredDialog

    Const WarningTitle As String = "Auto Circuits Warning"
    ''' <summary>
    ''' Both messages are task dialog markup; the link name "Split Room help" must match the case in
    ''' Req_MarkupLinkClick for the help topic to open.
    ''' </summary>
    Const WarningMessageBody As String = "LoopCAD may not be able to generate acceptable circuits in this area with the current settings. The dimensions appear to be too large and may result in excessive circuit lengths, or excessive numbers of circuits.<br /><br />It is recommended to divide this area into multiple smaller areas using the ""Circuit Area"" tools. <a name=""Split Room help"">Click here</a> to view the help topic.<br /><br />Click OK to continue generating the circuits.<br /><br /><br />"
    Const SpiralCounterFlowNumCircuitsMessage As String = "The Spiral Counterflow function can generate single circuits only. The area you are trying to fill will require multiple circuits otherwise the maximum lengths will be exceeded.<br /><br />It Is recommended to divide this area into multiple smaller areas using the ""Circuit Area"" tools. <a name=""Split Room help"">Click here</a> to view the help topic.<br /><br />Click OK To Continue generating the circuits.<br /><br /><br />"

    ''' <summary>
    ''' Auto Circuit Circuit Split Warning
    ''' </summary>
    Public Shared Function SplitAreaCheck(roomEntry As CircuitEntry) As Boolean
        ' The L-shape check runs only when the spiral check returns False, which happens only
        ' after the spiral warning has been shown.
        If SplitAreaCheckSpiralCircuitCount(roomEntry) = True Then Return True

        Return SplitAreaCheckLShape(roomEntry)
    End Function

    ''' <summary>
    ''' Auto Circuit Circuit Split Warning for spiral, one circuit with single spiral
    ''' </summary>
    Private Shared Function SplitAreaCheckSpiralCircuitCount(circuitEntry As CircuitEntry) As Boolean
        If circuitEntry.LayoutSettings.LayoutPatternID = "SPIRAL" Then
            If circuitEntry.NumCircuits = 1 Then
                Dim CircuitLength = GetCircuitLength(circuitEntry)
                ' Warns when the estimated length exceeds the room's warning limit by more than
                ' 20%, so a limit of 300 gives a threshold of 360; only a SPIRAL layout with one
                ' circuit is checked.
                If CircuitLength > circuitEntry.Room.RadiantPanelSettings.CircuitWarningLimit * 1.2 Then
                    ShowTaskDialogBoxCustomText(SpiralCounterFlowNumCircuitsMessage, "Spiral Counterflow Warning", True)
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    Private Shared Function ShowTaskDialogBoxCustomText(message As String, title As String, noOKButton As Boolean) As Boolean

        Dim info As TaskDialogInfo = GetGenericTaskDialogInfo(message, title)
        ' When the flag is True the buttons are reduced to OK alone; the function returns True
        ' only for an OK result.
        If noOKButton = True Then
            info.DialogButtons = eTaskDialogButton.Ok
        End If
        Dim Result = TaskDialog.Show(info)
        If Result <> eTaskDialogResult.Ok Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Auto Circuit Circuit Split Warning for L Shaped Areas
    ''' </summary>
    Private Shared Function SplitAreaCheckLShape(roomEntry As CircuitEntry) As Boolean
        Dim c As New PolygonCollection


        ' Splits the room's bounding rectangle at the first point of the entry's vector into
        ' sub-rectangles, and each one is tested separately.
        Dim Pholes As RectangleG() = roomEntry.Room.Polygon.BoundingRectangle.SplitOnPoint(roomEntry.Vector.Point1)
        Dim SplitAreaThreshold As Double = 1.5

        For Each rect In Pholes
            ' Half-perimeter times 1.5 is compared with the circuit length in inches: a 240 x 360
            ' piece gives 600 * 1.5 = 900, so an 800-inch circuit triggers the dialog, whose
            ' answer becomes the result.
            If (rect.Width + rect.Height) * SplitAreaThreshold > GetCircuitLength(roomEntry).ConvertTo(UnitLength.Inches) Then
                Return ShowTaskDialogBoxWithDontShowAgain(WarningMessageBody, WarningTitle)
            End If
        Next

        Return False


    End Function

    Private Shared Function ShowTaskDialogBoxWithDontShowAgain(message As String, title As String) As Boolean

        ' With prompts turned off the dialog is skipped and True is returned, the same as pressing
        ' OK.
        If App.AW.Settings.PromptSplitRoomWarnings Then
            Dim info As TaskDialogInfo = GetGenericTaskDialogInfo(message, title)
            Dim checkBoxCommand As New DevComponents.DotNetBar.Command With {.Text = "Don't show this again", .Checked = False}
            AddHandler checkBoxCommand.Executed, AddressOf CheckBoxCheckedChanged_Evt
            info.CheckBoxCommand = checkBoxCommand
            If TaskDialog.Show(info) <> eTaskDialogResult.Ok Then Return False
        End If

        Return True

    End Function

    Private Shared Function GetCircuitLength(circuitEntry As CircuitEntry) As Measure(Of UnitLength)
        ' Area divided by spacing gives a total tube length, which is shared across the layout's
        ' circuit count: 200 ft² at 1 ft spacing with 2 circuits gives 100 ft each.
        Return (circuitEntry.Room.Area * (1) / circuitEntry.LayoutSettings.NumCircuits) / circuitEntry.LayoutSettings.Spacing
    End Function


    Private Shared Function GetGenericTaskDialogInfo(message As String, Title As String) As TaskDialogInfo

        Dim acceptInfo As New TaskDialogInfo
        acceptInfo.Title = Title
        acceptInfo.TaskDialogIcon = CType(7, eTaskDialogIcon)
        acceptInfo.DialogButtons = eTaskDialogButton.Ok Or eTaskDialogButton.Cancel
        acceptInfo.Header = Title
        acceptInfo.Text = message
        acceptInfo.DialogColor = CType(8, eTaskDialogBackgroundColor)

        ' TaskDialog.MarkupLinkClick is shared, so removing the handler before adding it keeps
        ' exactly one subscription however many dialogs are built, and each link click opens help
        ' once.
        RemoveHandler TaskDialog.MarkupLinkClick, AddressOf Req_MarkupLinkClick
        AddHandler TaskDialog.MarkupLinkClick, AddressOf Req_MarkupLinkClick


        Return acceptInfo
    End Function
    Private Shared Sub Req_MarkupLinkClick(sender As Object, markupLinkClickEventArgs As MarkupLinkClickEventArgs)
        Select Case markupLinkClickEventArgs.Name
            Case "Split Room help"
                Try
                    App.AW.ShowHelpTopic("/RadiantHeating/Circuits_Manifolds/Custom_Circuit_Areas.htm")
                Catch
                    MsgBox("Help file could not be shown", MsgBoxStyle.Exclamation, "Help File Issue")
                End Try
        End Select
    End Sub

    Private Shared Sub CheckBoxCheckedChanged_Evt(sender As DevComponents.DotNetBar.Controls.CheckBoxX, eventArgs As System.EventArgs)
        If sender.Checked Then
            ' The setting stores the inverse of the check box and is saved at once.
            App.AW.Settings.PromptSplitRoomWarnings = False
        Else
            App.AW.Settings.PromptSplitRoomWarnings = True
        End If

        App.AW.Settings.Save()

    End Sub


End Class
