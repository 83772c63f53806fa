' Shows a fixed-size modal list of every standard duct fitting, sorted by number, and closes with
' OK when one is chosen. The list's current selection is the dialog's only state. The OK button is
' enabled only while an item is selected, and a double-click on a selected item acts as OK.
' Initialize preselects a fitting by number, and SelectedDuctFitting reads back whatever the list
' holds.
Imports Belderio.Duct.ManualD.Fittings

Namespace Belderio.Duct.UI.ManualD.Fittings

    ''' <summary>
    ''' Chooses a duct fitting from all the standard fittings. OK closes with the chosen
    ''' fitting in SelectedDuctFitting.
    ''' </summary>
    Public Class DuctFittingSelectionDialog
        Inherits Form

#Region "Fields"
        Private ReadOnly m_FittingsListBox As New ListBox
        Private ReadOnly m_OkButton As New Button
        Private ReadOnly m_CancelButton As New Button
#End Region

        ''' <summary>
        ''' A dialog listing every standard fitting with none chosen.
        ''' </summary>
        Public Sub New()
            Text = "Select Duct Fitting"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MinimizeBox = False
            MaximizeBox = False
            ClientSize = New Size(440, 330)
            m_FittingsListBox.SetBounds(10, 10, 420, 270)
            ' Ordinal order puts every "R-" number before every "S-" number, as Filter does. The
            ' items are the shared Standard instances, so the object Find returns in Initialize
            ' matches a listed item.
            For Each f In DuctFittingCollection.Standard.OrderBy(Function(x) x.FittingNumber, StringComparer.Ordinal)
                m_FittingsListBox.Items.Add(f)
            Next
            m_OkButton.Text = "OK"
            m_OkButton.DialogResult = DialogResult.OK
            m_OkButton.SetBounds(274, 292, 75, 26)
            m_CancelButton.Text = "Cancel"
            m_CancelButton.DialogResult = DialogResult.Cancel
            m_CancelButton.SetBounds(355, 292, 75, 26)
            Controls.AddRange(New Control() {m_FittingsListBox, m_OkButton, m_CancelButton})
            AcceptButton = m_OkButton
            CancelButton = m_CancelButton
            ' Initialize's selection also raises this event, so a preselected fitting enables OK.
            AddHandler m_FittingsListBox.SelectedIndexChanged, Sub() m_OkButton.Enabled = m_FittingsListBox.SelectedItem IsNot Nothing
            ' A double-click with nothing chosen does nothing; otherwise it closes exactly as OK
            ' does.
            AddHandler m_FittingsListBox.DoubleClick, Sub()
                                                          If m_FittingsListBox.SelectedItem IsNot Nothing Then
                                                              DialogResult = DialogResult.OK
                                                              Close()
                                                          End If
                                                      End Sub
            ' The list opens with no item chosen, so OK starts disabled until a selection is made.
            m_OkButton.Enabled = False
        End Sub

        ''' <summary>
        ''' Chooses the fitting with the number, when listed.
        ''' </summary>
        Public Sub Initialize(ByVal fittingNumber As String)
            ' Find gives Nothing for an empty or unknown number, which leaves no fitting chosen
            ' and OK disabled.
            m_FittingsListBox.SelectedItem = DuctFittingCollection.Standard.Find(fittingNumber)
        End Sub

        ''' <summary>
        ''' The chosen fitting, or Nothing.
        ''' </summary>
        Public ReadOnly Property SelectedDuctFitting As DuctFitting
            Get
                ' Reads the list directly, so it still returns the chosen fitting after Cancel;
                ' callers check the DialogResult first.
                Return TryCast(m_FittingsListBox.SelectedItem, DuctFitting)
            End Get
        End Property

    End Class

End Namespace
