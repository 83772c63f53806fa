Namespace Belderio.Radiant.GenericMaterials

    ''' <summary>
    ''' What the manifold selection dialog returned: OK or Cancel and, on OK, a copy of the chosen
    ''' manifold type's settings.
    ''' </summary>
    Public Class ManifoldSelectionDialogResult

        ''' <summary>The result.</summary>
        Public Sub New(ByVal dialogResult As DialogResult, ByVal selection As ManifoldSettings)
            Me.DialogResult = dialogResult
            Me.Selection = selection
        End Sub

        ''' <summary>OK when a manifold was chosen.</summary>
        Public ReadOnly Property DialogResult As DialogResult

        ''' <summary>Settings of the chosen manifold type (Nothing on Cancel).</summary>
        Public ReadOnly Property Selection As ManifoldSettings

    End Class

    ''' <summary>
    ''' Lists the catalogue's manifold types with their description and lets the user pick one.
    ''' The current type (or the default of the kind) is selected when it opens.
    ''' </summary>
    Public Class ManifoldSelectionDialog
        Inherits Form

#Region " Fields "
        Private ReadOnly m_List As New ListBox
        Private ReadOnly m_Description As New Label
        Private ReadOnly m_OK As New Button
        Private ReadOnly m_Cancel As New Button
#End Region

        ''' <summary>
        ''' A dialog over the types, with current (or, when Nothing or unknown, the first type
        ''' marked default for the kind) selected.
        ''' </summary>
        Public Sub New(ByVal types As ManifoldTypeCollection, ByVal current As ManifoldSettings, ByVal isSnowMelt As Boolean)
            Text = If(isSnowMelt, "Select Snow Melt Manifold", "Select Manifold")
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MinimizeBox = False
            MaximizeBox = False
            ClientSize = New Size(420, 300)

            m_List.SetBounds(10, 10, 400, 190)
            m_List.DisplayMember = "ManifoldSettings"
            For Each t As ManifoldType In types
                m_List.Items.Add(t)
            Next
            m_Description.SetBounds(10, 205, 400, 50)
            m_OK.Text = "OK"
            m_OK.DialogResult = DialogResult.OK
            m_OK.SetBounds(250, 262, 75, 26)
            m_Cancel.Text = "Cancel"
            m_Cancel.DialogResult = DialogResult.Cancel
            m_Cancel.SetBounds(335, 262, 75, 26)
            Controls.AddRange(New Control() {m_List, m_Description, m_OK, m_Cancel})
            AcceptButton = m_OK
            CancelButton = m_Cancel
            AddHandler m_List.SelectedIndexChanged, AddressOf List_SelectedIndexChanged

            Dim start As ManifoldType = Nothing
            If current IsNot Nothing AndAlso types.Contains(current.TypeID) Then start = types(current.TypeID)
            If start Is Nothing Then start = types.FirstOrDefault(Function(t) t.IsDefault AndAlso t.IsSnowMelt = isSnowMelt)
            If start Is Nothing AndAlso types.Count > 0 Then start = types(0)
            If start IsNot Nothing Then m_List.SelectedItem = start
        End Sub

        ''' <summary>The selected manifold type, or Nothing.</summary>
        Public ReadOnly Property SelectedManifoldType As ManifoldType
            Get
                Return TryCast(m_List.SelectedItem, ManifoldType)
            End Get
        End Property

        ''' <summary>Shows the dialog and returns the choice.</summary>
        Public Function ShowSelection() As ManifoldSelectionDialogResult
            Dim r As DialogResult = ShowDialog()
            If r = DialogResult.OK AndAlso SelectedManifoldType IsNot Nothing Then Return New ManifoldSelectionDialogResult(r, SelectedManifoldType.ManifoldSettings.Clone())
            Return New ManifoldSelectionDialogResult(DialogResult.Cancel, Nothing)
        End Function

        Private Sub List_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim t As ManifoldType = SelectedManifoldType
            m_OK.Enabled = t IsNot Nothing
            If t Is Nothing Then
                m_Description.Text = String.Empty
            Else
                m_Description.Text = t.ManifoldSettings.Description & vbCrLf & "Up to " & t.MaxLoops & " circuits, " & t.MaxFlowrate.ConvertTo(Units.UnitVolumetricFlowRate.USGPM).ToString("0.#") & " US gpm"
            End If
        End Sub

    End Class

End Namespace
