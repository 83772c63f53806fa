''' <summary>
''' Debug form that lets a tester pick a product edition. On load it fills both combo boxes with
''' fixed lists and locks them to drop-down-list style, so only listed text can be chosen. It also
''' disables the mode box and preselects the first edition. After the dialog closes, SelectedEdition
''' maps the edition box's text to a LoopCADEditions value.
''' </summary>
Public Class EditionSelectionDebugForm

    Public Overloads Function ShowDialog() As DialogResult

        MyBase.ShowDialog()
    End Function

    Private Sub EditionSelectionDebugForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        With Me.ModeComboBox
            .Items.Add("Activated")
            .Items.Add("Trial Mode")
            .Items.Add("Trial Expired")
            .DropDownStyle = ComboBoxStyle.DropDownList
            Me.ModeComboBox.Enabled = False
        End With

        With Me.EditionComboBox

            .Items.Add("Professional")
            .Items.Add("Standard")
            .Items.Add("HeatCAD")
            .Items.Add("Restricted")
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Preselecting index 0 means SelectedEdition yields Professional unless the user picks
            ' another entry.
            .SelectedIndex = 0
        End With

    End Sub

    ReadOnly Property SelectedEdition As LoopCADEditions

        Get
            ' Text that matches no case below leaves this default enum value as the result.
            Dim result As New LoopCADEditions

            Select Case Me.EditionComboBox.Text
                Case "Professional"
                    result = LoopCADEditions.Professional
                Case "Standard"
                    result = LoopCADEditions.Standard
                Case "HeatCAD"
                    result = LoopCADEditions.HeatCAD
                Case "Restricted"
                    result = LoopCADEditions.HeatCAD
            End Select

            Return result
        End Get

    End Property

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
