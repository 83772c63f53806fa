Imports Belderio.Duct

Namespace ManualD.Fittings.Defaults

    ''' <summary>
    ''' The grilles tab of the duct fitting defaults: how supply grilles are laid out in a room and
    ''' whether return grilles go per room or per zone. Edits go straight to the defaults given to
    ''' Initialize (the dialogs hand it a copy they apply or drop).
    ''' </summary>
    Public Class AirGrillDefaultControl

#Region "Fields"
        Private m_Defaults As GeneralDuctDefaults
#End Region

#Region "Constructors"
        Public Sub New()
            InitializeComponent()
            SupplyLayoutComboBox.DisplayMember = "Value"
            SupplyLayoutComboBox.ValueMember = "Key"
            SupplyLayoutComboBox.DataSource = Belderio.EnumHelper.EnumHelper.EnumToList(GetType(AirGrillDefaults.SupplyGrillLayoutType))
            ReturnLayoutComboBox.DisplayMember = "Value"
            ReturnLayoutComboBox.ValueMember = "Key"
            ReturnLayoutComboBox.DataSource = Belderio.EnumHelper.EnumHelper.EnumToList(GetType(AirGrillDefaults.ReturnGrillLayoutType))
        End Sub
#End Region

#Region "Methods"
        ''' <summary>Shows the grille layouts of defaults; later choices are written to them.</summary>
        Public Sub Initialize(ByVal defaults As GeneralDuctDefaults)
            ' Cleared first so that selecting the saved values below writes nothing back.
            m_Defaults = Nothing
            SupplyLayoutComboBox.SelectedValue = defaults.AirGrills.SupplyGrillLayout
            ReturnLayoutComboBox.SelectedValue = defaults.AirGrills.ReturnGrillLayout
            m_Defaults = defaults
        End Sub

        Private Sub SupplyLayoutComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SupplyLayoutComboBox.SelectedIndexChanged
            If m_Defaults Is Nothing OrElse SupplyLayoutComboBox.SelectedValue Is Nothing Then Return
            m_Defaults.AirGrills.SupplyGrillLayout = CType(SupplyLayoutComboBox.SelectedValue, AirGrillDefaults.SupplyGrillLayoutType)
        End Sub

        Private Sub ReturnLayoutComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ReturnLayoutComboBox.SelectedIndexChanged
            If m_Defaults Is Nothing OrElse ReturnLayoutComboBox.SelectedValue Is Nothing Then Return
            m_Defaults.AirGrills.ReturnGrillLayout = CType(ReturnLayoutComboBox.SelectedValue, AirGrillDefaults.ReturnGrillLayoutType)
        End Sub
#End Region

    End Class

End Namespace
