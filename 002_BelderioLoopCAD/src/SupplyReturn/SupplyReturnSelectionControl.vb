' Holds one manifold's supply/return edits in m_Info and shows the recalculated tube and head
' losses. Init stores the calculation inputs, fills the controls and tube list while m_Loading is
' set, then calls Recalculate. Each event handler writes one edited value into m_Info and calls
' Recalculate. Recalculate runs the manifold supply/return calculation on m_Info and then calls
' ShowResults, which reselects the tube and shows the head losses. m_Loading is what keeps the
' code's own writes to controls from reaching the handlers.
Imports Belderio.CAD.Document.SupplyReturn
Imports Belderio.Radiant
Imports Belderio.Radiant.Calculations
Imports Belderio.Radiant.SupplyReturn
Imports Belderio.Units

Namespace SupplyReturn

    ''' <summary>
    ''' The supply/return piping of one manifold: the run's length, the tube (picked or sized
    ''' automatically) and the head losses worked out for the manifold's flow. It edits a copy of the
    ''' manifold's supply/return information, which the dialog copies back on OK.
    ''' </summary>
    Public Class SupplyReturnSelectionControl

#Region "Fields"
        ''' <summary>
        ''' Starts as an empty instance, so SupplyReturnInfo is never Nothing, even before Init
        ''' runs.
        ''' </summary>
        Private m_Info As New SupplyReturnInformation
        Private m_ManifoldSettings As ManifoldSettings
        Private m_PipeSizing As PipeSizingSettings
        Private m_Defaults As SupplyReturnDefaults
        Private m_FlowRate As Measure(Of UnitVolumetricFlowRate)
        Private m_Fluid As Fluid
        Private m_FluidTemperature As Measure(Of UnitTemperature)
        Private m_OEMProjectSettings As Library.Storage
        ''' <summary>
        ''' True while code sets control values. The change handlers return early then, so these
        ''' writes are not taken as user edits and do not start another recalculation.
        ''' </summary>
        Private m_Loading As Boolean
#End Region

#Region "Properties"
        ''' <summary>The supply/return information as edited here.</summary>
        Public ReadOnly Property SupplyReturnInfo As SupplyReturnInformation
            Get
                Return m_Info
            End Get
        End Property
#End Region

#Region "Binding"
        ''' <summary>
        ''' Shows a copy of info for a manifold of manifoldSettings carrying flowRate of fluid at
        ''' fluidTemperature. The head losses are shown only when load and capacity calculations
        ''' are on; the fitting only when the materials have supply/return fittings.
        ''' </summary>
        Public Sub Init(manifoldSettings As ManifoldSettings, pipeSizing As PipeSizingSettings, info As SupplyReturnInformation,
                        defaults As SupplyReturnDefaults, flowRate As Measure(Of UnitVolumetricFlowRate), fluid As Fluid,
                        fluidTemperature As Measure(Of UnitTemperature), floorplanName As String,
                        isLoadCapacityEnabled As Boolean, hasFittingData As Boolean, oemProjectSettings As Library.Storage)
            m_ManifoldSettings = manifoldSettings
            m_PipeSizing = pipeSizing
            ' A missing info becomes a fresh instance, so later steps can dereference m_Info
            ' without checks.
            m_Info = If(info Is Nothing, New SupplyReturnInformation, info.Clone())
            m_Defaults = defaults
            m_FlowRate = flowRate
            m_Fluid = fluid
            m_FluidTemperature = fluidTemperature
            m_OEMProjectSettings = oemProjectSettings

            FloorplanLabelX.Text = If(String.IsNullOrEmpty(floorplanName), String.Empty, "Floor plan: " & floorplanName)
            HeadlossPanel.Visible = isLoadCapacityEnabled
            FittingPanel.Visible = hasFittingData

            ' SetValue and setting Checked raise ValueChanged and CheckedChanged. Without the
            ' guard, each one would recalculate while the other fields are still loading.
            m_Loading = True
            Try
                LengthMeasureInputTextBox.SetValue(m_Info.Length, LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
                AutoSizeCheckBoxX.Checked = m_Info.IsAutoSized
                ' The list is rebuilt on every Init. With no manifold settings it stays empty, so
                ' ShowResults then finds no tube to select.
                TubeComboBoxEx.Items.Clear()
                If manifoldSettings IsNot Nothing Then
                    For Each tube As TubeType In LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypes(manifoldSettings)
                        TubeComboBoxEx.Items.Add(New Library.DataItem(tube.ID, tube.Text))
                    Next
                End If
                TubeComboBoxEx.DisplayMember = "Value"
            Finally
                m_Loading = False
            End Try
            ' Runs after the guard is cleared, so the first results come from the fully loaded
            ' values.
            Recalculate()
        End Sub

        ''' <summary>Works the tube and head losses out again and shows them.</summary>
        Private Sub Recalculate()
            ' Without manifold settings or a flow rate, the calculation is skipped and the head
            ' losses already stored in m_Info are shown.
            If m_ManifoldSettings IsNot Nothing AndAlso m_FlowRate IsNot Nothing Then
                LoopCADAddOnBase.RadiantCalculations.CalculateManifoldSupplyReturn(m_ManifoldSettings, m_PipeSizing, m_Info, m_Defaults,
                                                                                  m_FlowRate, m_Fluid, m_FluidTemperature, m_OEMProjectSettings)
            End If
            ShowResults()
        End Sub

        Private Sub ShowResults()
            ' Setting SelectedIndex raises SelectedIndexChanged. Without the guard, that would
            ' write TubeTypeID back and recalculate again in a loop.
            m_Loading = True
            Try
                ' Clearing first leaves the combo empty when TubeTypeID matches no item, instead
                ' of keeping the earlier selection. If two items share the key, the later one ends
                ' up selected.
                TubeComboBoxEx.SelectedIndex = -1
                For i = 0 To TubeComboBoxEx.Items.Count - 1
                    If CType(TubeComboBoxEx.Items(i), Library.DataItem).Key = m_Info.TubeTypeID Then TubeComboBoxEx.SelectedIndex = i
                Next
                ' When auto-sized, the calculation picks the tube, so the user cannot pick one.
                TubeComboBoxEx.Enabled = Not m_Info.IsAutoSized
                FittingLabelX.Text = If(String.IsNullOrEmpty(m_Info.FittingSelectionInfo.SelectionID), "(none)", m_Info.FittingSelectionInfo.SelectionID)
                Dim pressure = LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate
                TubeHeadlossMeasureLabel.SetValue(m_Info.TubeHeadloss, pressure)
                FittingHeadlossMeasureLabel.SetValue(m_Info.FittingHeadloss, pressure)
                TotalHeadlossMeasureLabel.SetValue(m_Info.TotalHeadloss, pressure)
            Finally
                m_Loading = False
            End Try
        End Sub
#End Region

#Region "Event handlers"
        Private Sub LengthMeasureInputTextBox_ValueChanged(sender As Object, e As EventArgs) Handles LengthMeasureInputTextBox.ValueChanged
            If m_Loading Then Return
            Dim length = TryCast(LengthMeasureInputTextBox.Value, Measure(Of UnitLength))
            ' TryCast gives Nothing for an empty or non-length entry, and that is stored as a zero
            ' length.
            m_Info.Length = If(length, UnitLength.Zero)
            Recalculate()
        End Sub

        Private Sub AutoSizeCheckBoxX_CheckedChanged(sender As Object, e As EventArgs) Handles AutoSizeCheckBoxX.CheckedChanged
            If m_Loading Then Return
            m_Info.IsAutoSized = AutoSizeCheckBoxX.Checked
            Recalculate()
        End Sub

        Private Sub TubeComboBoxEx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TubeComboBoxEx.SelectedIndexChanged
            ' A cleared selection keeps the stored TubeTypeID.
            If m_Loading OrElse TubeComboBoxEx.SelectedItem Is Nothing Then Return
            m_Info.TubeTypeID = CType(TubeComboBoxEx.SelectedItem, Library.DataItem).Key
            Recalculate()
        End Sub
#End Region

    End Class

End Namespace
