Imports DevComponents.DotNetBar

Namespace DuctSystems

    ''' <summary>
    ''' The wizard's page updates its code parts call, and the hookup of their handlers to the
    ''' designer's controls (the designer part wires none of them).
    ''' </summary>
    Partial Class DuctSystemWizard

        Private Const CRAWLSPACE_WARNING As String = "Warning: ducts outside the conditioned space add their losses and gains to the loads."

        Private m_CrawlspaceWarningReadOut As LabelX
        Private m_HandlersWired As Boolean

#Region "Page updates"

        ''' <summary>
        ''' Shows the encapsulated attic note on the duct locations page while the system is an
        ''' encapsulated attic system, and hides it otherwise.
        ''' </summary>
        Private Sub ShowEncapsulatedAtticTip()
            Me.EncapsulationNoteLocationLabel.Visible = Me.DuctSystemController.EncapsulatedAttic
        End Sub

        ''' <summary>
        ''' Brings the duct location rows in step with the system: an encapsulated attic disables the
        ''' attic inputs and hides the other locations.
        ''' </summary>
        Private Sub UpdateDuctLocationControls()
            UpdateEncapsulatedAtticControls()
        End Sub

        ''' <summary>
        ''' Refreshes the area inputs after the automatic calculation of the duct areas was turned on
        ''' or off.
        ''' </summary>
        Private Sub UpdateCalculateDuctAreasControls()
            SetControlStateForAutoCalculateAreas()
        End Sub

        ''' <summary>
        ''' The warning line of the duct locations page, under the conditioned space row; created
        ''' hidden on first use.
        ''' </summary>
        Private ReadOnly Property CrawlspaceWarningReadOut As LabelX
            Get
                If m_CrawlspaceWarningReadOut Is Nothing Then
                    m_CrawlspaceWarningReadOut = New LabelX()
                    m_CrawlspaceWarningReadOut.Name = "CrawlspaceWarningReadOut"
                    m_CrawlspaceWarningReadOut.Text = CRAWLSPACE_WARNING
                    m_CrawlspaceWarningReadOut.ForeColor = Color.DarkRed
                    m_CrawlspaceWarningReadOut.Dock = DockStyle.Fill
                    m_CrawlspaceWarningReadOut.Visible = False
                    Me.TableLayoutPanel2.Controls.Add(m_CrawlspaceWarningReadOut, 0, 7)
                    Me.TableLayoutPanel2.SetColumnSpan(m_CrawlspaceWarningReadOut, Me.TableLayoutPanel2.ColumnCount)
                End If
                Return m_CrawlspaceWarningReadOut
            End Get
        End Property

#End Region

#Region "Handlers"

        ''' <summary>
        ''' Hooks the code's handlers to the designer's pages, buttons and lists once, when the form
        ''' first loads. Their own _isLoading checks keep them quiet while Load fills the lists.
        ''' </summary>
        Private Sub WireWizardHandlers(sender As Object, e As EventArgs) Handles MyBase.Load
            If m_HandlersWired Then Return
            m_HandlersWired = True

            AddHandler Me.WizardPageStep1Information.BeforePageDisplayed, AddressOf WizControlPage1_AfterPageChange
            AddHandler Me.WizardPageStep2Location.BeforePageDisplayed, AddressOf WizControlPage2_AfterPageChange
            AddHandler Me.WizardPageStep3Details.BeforePageDisplayed, AddressOf WizControlPage3_AfterPageChange
            AddHandler Me.DuctSystemWizardControl.FinishButtonClick, AddressOf WizControlPage4_AfterPageChange

            AddHandler Me.PrimaryFloorPlanComboBox.SelectedIndexChanged, AddressOf cmbPrimaryFloorplan_SelectedIndexChanged
            AddHandler Me.SecondaryFloorPlanComboBox.SelectedIndexChanged, AddressOf cmbSecondaryFloorplan_SelectedIndexChanged
            AddHandler Me.ScenarioComboBox.SelectedIndexChanged, AddressOf ComboDuctDesign_SelectedIndexChanged
            AddHandler Me.DuctLeakageComboBoxEx.SelectedIndexChanged, AddressOf ComboDuctLeakage_SelectedIndexChanged
            AddHandler Me.DuctInsulationComboBoxEx.SelectedIndexChanged, AddressOf ComboDuctInsulation_SelectedIndexChanged
            AddHandler Me.EncapsulationNoteLocationLabel.Click, AddressOf lblEncapsulatedAtticTip_Click
        End Sub

        ''' <summary>
        ''' A check set by code to show the controller's value is no change; only a turn the user
        ''' makes writes it, so opening the details page keeps the stored area overrides.
        ''' </summary>
        Private Sub CheckBoxAutoCalcSRArea_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxAutoCalcSRArea.CheckedChanged
            If Me.DuctSystemController Is Nothing Then Return
            _preventEvents = (Me.CheckBoxAutoCalcSRArea.Checked = Me.DuctSystemController.AutoCalculateDuctAreas)
            CalculateDuctsOnlyCheckBox_CheckedChanged(sender, e)
            _preventEvents = False
        End Sub

#End Region

    End Class

End Namespace
