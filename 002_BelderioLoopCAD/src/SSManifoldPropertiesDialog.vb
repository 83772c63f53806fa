' Edits one QuickDesignManifold's type and name in a modal dialog, plus its supply/return
' information when the add-on has supply/return enabled. Both public entry points copy the
' manifold's settings and supply/return info into fields, choose the starting tab and hand off to
' ShowDialogInternal. ShowDialogInternal fills the controls, shows the form and writes changes
' back only when it closes with OK. The type-picker button replaces the working settings copy and
' reinitialises the supply/return control. The OK button keeps the form open while the typed name
' clashes with another manifold in the project.
Imports Belderio.CAD.Document
Imports Belderio.Radiant
Imports Belderio.Radiant.SupplyReturn

Public Class SSManifoldPropertiesDialog

    ' Private Fields
    Private _Manifold As QuickDesignManifold
    Private _Project As CADDocument
    ''' <summary>
    ''' Working copy of the manifold's settings; the picker may replace it, and it is assigned to
    ''' the manifold only after OK.
    ''' </summary>
    Private _Settings As ManifoldSettings
    Private _manifoldID As String
    ''' <summary>
    ''' Clone given to the supply/return control so its edits leave the manifold untouched unless
    ''' the dialog ends with OK.
    ''' </summary>
    Private _supplyReturnInfo As SupplyReturnInformation

    Public Function ShowDialog(manifold As QuickDesignManifold, project As CADDocument) As DialogResult

        _Manifold = manifold
        _Settings = _Manifold.Settings.Clone
        _manifoldID = _Manifold.ManifoldID
        _supplyReturnInfo = _Manifold.SupplyReturnInfo.Clone
        _Project = project

        ' Same setup as ShowDialogSupplyReturn except for the tab shown first.
        TabControl1.SelectedTab = ManifoldTabPage

        Return ShowDialogInternal()

    End Function

    Public Function ShowDialogSupplyReturn(manifold As QuickDesignManifold, project As CADDocument) As DialogResult

        _Manifold = manifold
        _Settings = _Manifold.Settings.Clone
        _manifoldID = _Manifold.ManifoldID
        _supplyReturnInfo = _Manifold.SupplyReturnInfo.Clone
        _Project = project

        TabControl1.SelectedTab = SRTabPage

        Return ShowDialogInternal()

    End Function

    Private Function ShowDialogInternal() As DialogResult

        ' Manifold
        ManifoldTextBox.Text = _Settings.TypeName
        ManifoldNameTextBox.Text = _Manifold.ManifoldID
        TotalFlowLabel.SetValue(_Manifold.Flow, LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate)

        If LoopCADAddOnBase.Instance.IsSupplyReturnEnabled = True Then

            Dim actualFluid = _Manifold.Fluid
            Dim aveFluidTemp = _Manifold.AverageTemperature
            Dim isLoadCapacityEnabled As Boolean = Not _Project.DesignSettings.ExcludeLoadAndSystemCalculations

            SupplyReturnSelectionControl1.Init(_Settings,
                                               _Project.RadiantDesignDefaults.AutoPipeSizingSettings,
                                               _supplyReturnInfo,
                                               _Project.RadiantDesignDefaults.SupplyReturnDefaults,
                                               _Manifold.Flow,
                                               actualFluid,
                                               aveFluidTemp,
                                               String.Empty,
                                               isLoadCapacityEnabled,
                                               True,
                                               _Project.RadiantDesignDefaults.OEMProjectSettings)
        Else
            ' The Count guard keeps a repeated removal from taking out the first tab once the
            ' second tab page is already gone.
            If TabControl1.TabPages.Count > 1 Then
                TabControl1.TabPages.RemoveAt(1)
            End If
        End If

        ' Blocks until OKButton_Click or CancelButton_Click sets DialogResult and closes the form.
        Dim result = MyBase.ShowDialog()

        If result = DialogResult.OK Then

            ' IsManifoldNameUnique returns True when a clash exists, so False here means the typed
            ' name is free to use.
            If IsManifoldNameUnique(ManifoldNameTextBox.Text, _Manifold) = False Then
                _Manifold.ManifoldID = ManifoldNameTextBox.Text
            End If

            ' Manifold
            _Manifold.Settings = _Settings

            If LoopCADAddOnBase.Instance.IsSupplyReturnEnabled = True Then
                ' Copies the control's state into the manifold's existing SupplyReturnInfo object
                ' rather than replacing that object.
                _Manifold.SupplyReturnInfo.RestoreState(SupplyReturnSelectionControl1.SupplyReturnInfo.SaveState)
            End If

        End If

        Return result

    End Function

    ''' <summary>
    ''' Returns True when another manifold in the project already has this ID, compared
    ''' case-insensitively, and False otherwise. For example, "M1" clashes with an existing "m1".
    ''' </summary>
    Private Function IsManifoldNameUnique(id As String, Optional manifold As QuickDesignManifold = Nothing) As Object

        For Each toCheck As QuickDesignManifold In _Project.QuickDesignSettings.Manifolds

            ' Skips the manifold being edited, so keeping its current name is not a clash. When
            ' manifold is Nothing, every manifold is compared.
            If toCheck Is manifold Then
                Continue For
            End If

            If toCheck.ManifoldID.ToLower = id.ToLower Then
                Return True
            End If

        Next

        Return False

    End Function

    Private Sub CircuitButton_Click(sender As Object, e As EventArgs) Handles ManifoldTextBox.ButtonCustomClick

        Dim isSnowMeltProject As Boolean = _Project.RadiantDesignDefaults.IsSnowMeltProject

        ' Opens the manifold-type picker preset to the current working settings and the project's
        ' snow-melt flag.
        Dim result = LoopCADAddOnBase.RadiantProvider.SelectManifold(_Settings, isSnowMeltProject)

        If result.DialogResult = DialogResult.OK Then

            _Settings = result.Selection
            ManifoldTextBox.Text = result.Selection.TypeName

            If LoopCADAddOnBase.Instance.IsSupplyReturnEnabled = True Then

                Dim actualFluid = _Manifold.Fluid
                Dim aveFluidTemp = _Manifold.AverageTemperature
                Dim isLoadCapacityEnabled As Boolean = Not _Project.DesignSettings.ExcludeLoadAndSystemCalculations

                ' Passes the control's current SupplyReturnInfo rather than the original clone, so
                ' supply/return edits made before changing the type are kept.
                SupplyReturnSelectionControl1.Init(result.Selection,
                                                   _Project.RadiantDesignDefaults.AutoPipeSizingSettings,
                                                   SupplyReturnSelectionControl1.SupplyReturnInfo,
                                                   _Project.RadiantDesignDefaults.SupplyReturnDefaults,
                                                   _Manifold.Flow,
                                                   actualFluid,
                                                   aveFluidTemp,
                                                   String.Empty,
                                                   isLoadCapacityEnabled,
                                                   True,
                                                   _Project.RadiantDesignDefaults.OEMProjectSettings)

            Else
                ' Same guarded removal as in ShowDialogInternal; after the first removal, Count is
                ' 1 and nothing more is removed.
                If TabControl1.TabPages.Count > 1 Then
                    TabControl1.TabPages.RemoveAt(1)
                End If
            End If

        End If

    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click

        ' On a clash the dialog stays open with the typed name, so the user can change it or
        ' cancel.
        If IsManifoldNameUnique(ManifoldNameTextBox.Text, _Manifold) = False Then
            DialogResult = DialogResult.OK
            Close()
        Else
            MsgBox("Manifolds must have a unique name.", MsgBoxStyle.OkOnly, "Duplicate Name")
        End If
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click

        ' Setting Cancel makes ShowDialogInternal skip every write-back, leaving the manifold as
        ' it was.
        DialogResult = DialogResult.Cancel
        Close()

    End Sub
End Class
