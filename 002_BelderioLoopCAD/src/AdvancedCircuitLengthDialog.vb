' Lists each circuit with its measured polyline length in a grid and lets the user set or clear
' one target length, which is written back to the layout settings only when OK is clicked.
' ShowDialog must be called first, as it keeps the settings object that the OK handler updates.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Class AdvancedCircuitLengthDialog

    Public Class CircuitInfo
        Public Property CircuitNum As String
        Public Property CircuitLength As Measure(Of UnitLength)
        Public Property TargetLength As Measure(Of UnitLength)
    End Class


    Public Function ShowDialog(ByVal settings As CircuitLayoutSettings, polys As PolylineCollection) As DialogResult
        _circuitLayoutSettings = settings
        _TargetLength = _circuitLayoutSettings.UserTargetLength

        Dim circuitInfos As New List(Of CircuitInfo)
        ' A circuit with no matching polyline keeps a Nothing length; for example, 3 circuits and
        ' 2 polylines leave row 3 blank.
        For i As Integer = 1 To settings.NumCircuits
            Dim info As New CircuitInfo
            info.CircuitNum = CStr(i)
            If polys IsNot Nothing AndAlso polys.Count >= i Then
                ' Index i - 1 maps the 1-based circuit number to the 0-based collection, and the
                ' length is read as inches.
                info.CircuitLength = polys(i - 1).Length * UnitLength.Inches
            End If
            circuitInfos.Add(info)
        Next

        DataGridViewX1.DataSource = circuitInfos

        TargetLengthInputBox.BindValue(Me, 
                                       NameOf(TargetLength), 
                                       LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)

        Return MyBase.ShowDialog()

    End Function

    Private _circuitLayoutSettings As CircuitLayoutSettings
    Public Property TargetLength As Measure(Of UnitLength)


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        DialogResult = DialogResult.OK

        ' A cleared target is stored as zero, never Nothing.
        If _TargetLength Is Nothing Then
            _circuitLayoutSettings.UserTargetLength = UnitLength.Zero
        Else
            _circuitLayoutSettings.UserTargetLength = _TargetLength
        End If

        Me.Hide()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyCancelButton.Click
        DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub ClearLabel_Click(sender As Object, e As EventArgs) Handles ClearLabel.Click
        TargetLengthInputBox.SetValue(Nothing)
        ' The field is cleared too, so a later OK saves zero.
        _TargetLength = Nothing
    End Sub
End Class
