Imports Belderio.CAD.Document.Collections

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' Lets the user pick which layers a drawing report prints: one check box a layer, ticked when
    ''' the layer is visible. OK writes the ticks back to the layers; Cancel leaves them as they were.
    ''' </summary>
    Public Class CustomizeLayersDialog
        Inherits Form

#Region "Fields"
        Private ReadOnly m_LayersList As New CheckedListBox
        Private ReadOnly m_OKButton As New Button
        Private ReadOnly m_CancelButton As New Button
#End Region

        ''' <summary>Makes the dialog.</summary>
        Public Sub New()
            Text = "Customize Layers"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MinimizeBox = False
            MaximizeBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(280, 320)

            m_LayersList.CheckOnClick = True
            m_LayersList.IntegralHeight = False
            m_LayersList.SetBounds(8, 8, 264, 268)
            m_LayersList.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

            m_OKButton.Text = "OK"
            m_OKButton.DialogResult = DialogResult.OK
            m_OKButton.SetBounds(116, 286, 75, 25)
            m_CancelButton.Text = "Cancel"
            m_CancelButton.DialogResult = DialogResult.Cancel
            m_CancelButton.SetBounds(197, 286, 75, 25)

            Controls.AddRange(New Control() {m_LayersList, m_OKButton, m_CancelButton})
            AcceptButton = m_OKButton
            CancelButton = m_CancelButton
        End Sub

        ''' <summary>
        ''' Shows the layers, ticked where visible. On OK each layer's Visible is set from its tick;
        ''' on Cancel the layers are left unchanged.
        ''' </summary>
        Public Overloads Function ShowDialog(ByVal layers As LayersCollection) As DialogResult
            If layers Is Nothing Then Throw New ArgumentNullException(NameOf(layers))
            m_LayersList.Items.Clear()
            For Each l In layers
                m_LayersList.Items.Add(l, l.Visible)
            Next
            Dim result = ShowDialog()
            If result = DialogResult.OK Then ApplyTo(layers)
            Return result
        End Function

        ''' <summary>Sets each listed layer's Visible from its tick.</summary>
        Private Sub ApplyTo(ByVal layers As LayersCollection)
            For i = 0 To m_LayersList.Items.Count - 1
                Dim l = TryCast(m_LayersList.Items(i), Document.CADLayer)
                If l IsNot Nothing AndAlso layers.Contains(l) Then l.Visible = m_LayersList.GetItemChecked(i)
            Next
        End Sub

    End Class

End Namespace
