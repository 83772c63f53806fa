' Shows or hides a building-orientation label and combo box, and moves the
' AutoRotateForMaxSolarGain flag between DesignDefaults and the combo box. Combo index 0 means no
' auto-rotation and index 1 means auto-rotate for maximum solar gain.
Imports Belderio.CAD.Document

Namespace PropertyControls.DesignConditions
Public Class BuildingOrientationPropertyAndUIController
    Private _designDefaults As DesignDefaults
    Private _buildingOrientationLabel As Control
    Private _buildingOrientationComboBox As ComboBox

    Public Sub New(designSettings As DesignDefaults, buildingOrientationLabel As Control, buildingOrientationComboBox As ComboBox)
        _designDefaults = designSettings
        _buildingOrientationLabel = buildingOrientationLabel
        _buildingOrientationComboBox = buildingOrientationComboBox
    End Sub

    Public Sub DisplayAndBindBuildingOrientation(display As Boolean)
        'Building Orientation Control - controlled by subclass
        _buildingOrientationLabel.Visible = display
        _buildingOrientationComboBox.Visible = display
        If display Then
            Dim idx = 0
            If _designDefaults.AutoRotateForMaxSolarGain Then idx = 1
            _buildingOrientationComboBox.SelectedIndex = idx
        End If
    End Sub

    Public Sub CommitBuildingOrientation(settings As DesignDefaults)
        If _buildingOrientationComboBox.Visible Then
            ' Only a visible combo box is committed, so a hidden one leaves the setting untouched.
            ' Any index other than 0, including -1 when nothing is selected, stores True.
            settings.AutoRotateForMaxSolarGain = _buildingOrientationComboBox.SelectedIndex <> 0
        End If
    End Sub

End Class
End Namespace
