''' <summary>
''' Displays an HTML table of wind-shielding classes in a web browser control. The floor-specific
''' table is used when Exposure is Floor, and the general table is used otherwise. DisplayPopup
''' picks the table each time the Show or ShowDialog overload runs, just before the base form is
''' shown. Because of that, a change to Exposure after construction still takes effect on the next
''' display. The OK button closes the form.
''' </summary>
Public Class MJWindShieldingDetailsPopup
    ''' <summary>
    ''' First-column class labels come from each WindShielding value's description via EnumHelper.
    ''' The embedded style gives collapsed dark-blue borders and 11px text.
    ''' </summary>
    Private DefaultText As String = "<html><head><style>table{border-collapse:collapse;}table,th,td{border:1px solid DarkBlue;color:DarkBlue;Font-family:""Microsoft Sans Serif"";font-size:11px;}</style></head>" _
    & "<body><table><tr><th>Class</th><th>Description</th></tr>" _
    & "<tr><td>" & EnumHelper.EnumHelper.GetDescription(HeatLoss.ManualJ.WindShielding.No_Shielding) & "</td><td>No shielding on any side.</td></tr>" _
    & "<tr><td>" & EnumHelper.EnumHelper.GetDescription(HeatLoss.ManualJ.WindShielding.Very_Light) & "</td><td>A few nearby obstructions: sheds, trees.</td></tr>" _
    & "<tr><td>" & EnumHelper.EnumHelper.GetDescription(HeatLoss.ManualJ.WindShielding.Light) & "</td><td>A collection of obstructions within 25 feet: sheds, thick hedge, solid fence; or one near-by house.</td></tr>" _
    & "<tr><td>" & EnumHelper.EnumHelper.GetDescription(HeatLoss.ManualJ.WindShielding.Moderate) & "</td><td>Substantial number of obstructions shield most of the perimeter: buildings, hedges, solid fences — typical suburban shielding.</td></tr>" _
    & "<tr><td>" & EnumHelper.EnumHelper.GetDescription(HeatLoss.ManualJ.WindShielding.Heavy) & "</td><td>House surrounded by large structures — typical urban shielding.</td></tr>" _
    & "</table></body></html>"

    ''' <summary>
    ''' Uses the same styling and class order as DefaultText, but the descriptions count unshielded
    ''' exposures for a floor.
    ''' </summary>
    Private FloorText As String = "<html><head><style>table{border-collapse:collapse;}table,th,td{border:1px solid DarkBlue;color:DarkBlue;Font-family:""Microsoft Sans Serif"";font-size:11px;}</style></head>" _
    & "<body><table><tr><th>Class</th><th>Description</th></tr>" _
    & "<tr><td>" & EnumHelper.EnumHelper.GetDescription(HeatLoss.ManualJ.WindShielding.No_Shielding) & "</td><td>Not applicable (No shielding on any side.)</td></tr>" _
    & "<tr><td>" & EnumHelper.EnumHelper.GetDescription(HeatLoss.ManualJ.WindShielding.Very_Light) & "</td><td>Two unshielded exposures.</td></tr>" _
    & "<tr><td>" & EnumHelper.EnumHelper.GetDescription(HeatLoss.ManualJ.WindShielding.Light) & "</td><td>One unshielded  exposure, or two exposures shielding on one or both sides by tress or sheds.</td></tr>" _
    & "<tr><td>" & EnumHelper.EnumHelper.GetDescription(HeatLoss.ManualJ.WindShielding.Moderate) & "</td><td>Two exposures with substantial shielding on both sides, or one exposure with some shielding.</td></tr>" _
    & "<tr><td>" & EnumHelper.EnumHelper.GetDescription(HeatLoss.ManualJ.WindShielding.Heavy) & "</td><td>House surrounded by large structures — typical urban shielding.</td></tr>" _
    & "</table></body></html>"

    ''' <summary>
    ''' Overloads only hides Form.Show. A call made through a Form-typed reference runs the base
    ''' method and skips DisplayPopup, leaving the browser empty.
    ''' </summary>
    Public Overloads Sub Show()
        DisplayPopup()
        MyBase.Show()
    End Sub

    ''' <summary>
    ''' Unlike Form.ShowDialog, this returns nothing, so callers read the form's DialogResult
    ''' property afterwards.
    ''' </summary>
    Public Overloads Sub ShowDialog()
        DisplayPopup()
        MyBase.ShowDialog()
    End Sub

    Public Sub New(exp As HeatLoss.ManualJ.InfiltrationExposures)
        InitializeComponent()
        ' The exposure is only stored here. It is not rendered until DisplayPopup runs.
        Me.Exposure = exp
    End Sub

    Private Sub DisplayPopup()
        If Exposure = HeatLoss.ManualJ.InfiltrationExposures.Floor Then
            WebBrowser.DocumentText = FloorText
        Else
            WebBrowser.DocumentText = DefaultText
        End If
    End Sub

    Private Sub OkButtonClick(sender As Object, e As EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

    Public Property Exposure As HeatLoss.ManualJ.InfiltrationExposures

End Class
