Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.Units

Partial Public Class QuickDesignAreaForm

#Region " Form state "
    ' The form's parts name the same state differently (isApplied and m_IsApplied, the insulation
    ' being edited and m_BasementWallInsulation / m_SlabInsulation); these properties keep one
    ' value behind both names.

    ''' <summary>True once the foundation or panel settings were applied to every matching area.</summary>
    Private Property isApplied As Boolean
        Get
            Return m_IsApplied
        End Get
        Set(value As Boolean)
            m_IsApplied = value
        End Set
    End Property

    ''' <summary>The basement wall insulation as edited (the bound BasementWallInsulation); Nothing when the room has no basement.</summary>
    Private Property _measureBasementWallInsulationDirty As Measure(Of UnitRValue)
        Get
            Return BasementWallInsulation
        End Get
        Set(value As Measure(Of UnitRValue))
            BasementWallInsulation = value
        End Set
    End Property

    ''' <summary>The slab insulation as edited (the bound SlabInsulation); Nothing when the room has no slab.</summary>
    Private Property _measureSlabOnGradeInsulationDirty As Measure(Of UnitRValue)
        Get
            Return SlabInsulation
        End Get
        Set(value As Measure(Of UnitRValue))
            SlabInsulation = value
        End Set
    End Property
#End Region

#Region " Updates "
    ''' <summary>
    ''' Points the foundation handlers at the room and panel structure being edited and follows the
    ''' space above and below choices (each handler attached once).
    ''' </summary>
    Private Sub listenCSAUpdates()
        m_EditedArea = quickDesignArea
        m_EditedPanelStructure = radiantPanelStructure
        RemoveHandler SpaceAboveCombo.SelectedIndexChanged, AddressOf SpaceAboveCombo_SelectedIndexChanged
        RemoveHandler SpaceAboveCombo.SelectedIndexChanged, AddressOf UpdateCeilingAreaInputEnabled
        RemoveHandler SpaceBelowCombo.SelectedIndexChanged, AddressOf SpaceBelowCombo_SelectedIndexChanged
        AddHandler SpaceAboveCombo.SelectedIndexChanged, AddressOf SpaceAboveCombo_SelectedIndexChanged
        AddHandler SpaceAboveCombo.SelectedIndexChanged, AddressOf UpdateCeilingAreaInputEnabled
        AddHandler SpaceBelowCombo.SelectedIndexChanged, AddressOf SpaceBelowCombo_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Under the older foundation tables, the basement and slab type boxes open the table choice
    ''' (each handler attached once).
    ''' </summary>
    Private Sub listenASHRAEUpdates()
        RemoveHandler BasementTypeTextBox.ButtonCustomClick, AddressOf rbCSABasement_CheckedChanged
        RemoveHandler SlabTypeTextBox.ButtonCustomClick, AddressOf rbCSASlab_CheckedChanged
        AddHandler BasementTypeTextBox.ButtonCustomClick, AddressOf rbCSABasement_CheckedChanged
        AddHandler SlabTypeTextBox.ButtonCustomClick, AddressOf rbCSASlab_CheckedChanged
        BasementTypeTextBox.ButtonCustom.Visible = True
        SlabTypeTextBox.ButtonCustom.Visible = True
    End Sub

    ''' <summary>
    ''' A room on the ground (basement floor, slab) has no floor over a space: the unheated floor
    ''' construction, its note and the space below are hidden.
    ''' </summary>
    Private Sub HideGroundContact()
        UnheatedFloorConstructionInput.Visible = False
        UnheatedFloorsNote.Visible = False
        SpaceBelowPanel.Visible = False
    End Sub

    ''' <summary>The key of the project's heat loss method in the add-on's method list (its ID).</summary>
    Private Function GetHeatlossMethodName() As String
        Return HeatlossMethodID()
    End Function

    ''' <summary>
    ''' Shows the room's heat loss again: the CSA F280-12 summary when the project uses that method
    ''' with its foundations, else the heat loss summary.
    ''' </summary>
    Private Sub UpdatePreview()
        If quickDesignArea Is Nothing Then Exit Sub
        If quickDesignArea.Document.DesignSettings.FoundationLossModel = FoundationLossModel.CSA2012 AndAlso HeatlossMethodID() = CSA2012Heatloss.MethodID Then
            ShowCSASummary()
        Else
            ShowLegacyHeatLoss()
        End If
        UpdateResetButtonVisibility()
    End Sub
#End Region

End Class
