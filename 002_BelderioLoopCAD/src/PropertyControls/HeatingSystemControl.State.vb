Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.LoopCAD.Configuration
Imports Belderio.Radiant

' The heating system page's state and steps as its parts name them. The parts of the page refer to
' the same project, settings and flags under different names (m_Document, _Document and
' Document, ...): each name here reads the one value and writes every field that holds it, and
' each step named by one part is the step another part implements.
Namespace PropertyControls

    Partial Public Class HeatingSystemControl

#Region "Fields"
        Private m_HeatlossMethodID As String = String.Empty
#End Region

#Region "State"
        ''' <summary>The project the page edits.</summary>
        Private Property Document As CADDocument
            Get
                Return m_Document
            End Get
            Set(value As CADDocument)
                m_Document = value
            End Set
        End Property

        Private Property _Document As CADDocument
            Get
                Return Document
            End Get
            Set(value As CADDocument)
                Document = value
            End Set
        End Property

        ''' <summary>The program's configuration (edition, what it designs).</summary>
        Private Property _Config As ApplicationConfiguration
            Get
                Return m_Configuration
            End Get
            Set(value As ApplicationConfiguration)
                m_Configuration = value
            End Set
        End Property

        ''' <summary>The working copy of the project's design settings the page's controls edit.</summary>
        Private Property DesignSettings As Global.Belderio.CAD.Document.DesignSettings
            Get
                Return m_DesignDefaults
            End Get
            Set(value As Global.Belderio.CAD.Document.DesignSettings)
                m_DesignDefaults = value
            End Set
        End Property

        Private Property _DesignSettings As Global.Belderio.CAD.Document.DesignSettings
            Get
                Return DesignSettings
            End Get
            Set(value As Global.Belderio.CAD.Document.DesignSettings)
                DesignSettings = value
            End Set
        End Property

        ''' <summary>The design settings as last committed to the project, to compare edits against.</summary>
        Private Property TempDesignSettings As DesignDefaults
            Get
                Return m_SecondDesignDefaults
            End Get
            Set(value As DesignDefaults)
                m_SecondDesignDefaults = value
            End Set
        End Property

        Private Property _OriginalDesignSettings As DesignDefaults
            Get
                Return TempDesignSettings
            End Get
            Set(value As DesignDefaults)
                TempDesignSettings = value
            End Set
        End Property

        ''' <summary>The working copy of the project's radiant design settings.</summary>
        Private Property _RadiantSettings As RadiantDesignDefaults
            Get
                Return m_RadiantDesignDefaults
            End Get
            Set(value As RadiantDesignDefaults)
                m_RadiantDesignDefaults = value
            End Set
        End Property

        ''' <summary>The radiant design settings as the page found them.</summary>
        Private Property _OriginalRadiantSettings As RadiantDesignDefaults
            Get
                Return m_SecondRadiantDesignDefaults
            End Get
            Set(value As RadiantDesignDefaults)
                m_SecondRadiantDesignDefaults = value
            End Set
        End Property

        ''' <summary>
        ''' True on the new project wizard's short page: only the controls change, without prompts,
        ''' and the method's defaults replace the project's (its location is not carried over).
        ''' </summary>
        Private Property _SimpleMode As Boolean
            Get
                Return m_SimpleMode
            End Get
            Set(value As Boolean)
                m_SimpleMode = value
            End Set
        End Property

        Private ReadOnly Property Lock As Boolean
            Get
                Return _SimpleMode
            End Get
        End Property

        ''' <summary>The load calculation method chosen on the page.</summary>
        Private Property _HeatlossMethodID As String
            Get
                Return m_HeatlossMethodID
            End Get
            Set(value As String)
                m_HeatlossMethodID = value
            End Set
        End Property

        Private Property SelectedHeatlossMethodID As String
            Get
                Return _HeatlossMethodID
            End Get
            Set(value As String)
                _HeatlossMethodID = value
            End Set
        End Property

        ''' <summary>The disclaimer of the chosen method, shown when its logo is clicked.</summary>
        Private Property DisclaimerText As String
            Get
                Return m_DisclaimerText
            End Get
            Set(value As String)
                m_DisclaimerText = value
            End Set
        End Property

        ''' <summary>How many nested layout suspensions are open.</summary>
        Private Property _SuspendCount As Integer
            Get
                Return m_Counter
            End Get
            Set(value As Integer)
                m_Counter = value
            End Set
        End Property

        ''' <summary>True while the page itself changes the calculation options.</summary>
        Private Property _IsUpdating As Boolean
            Get
                Return m_IsUpdating
            End Get
            Set(value As Boolean)
                m_IsUpdating = value
            End Set
        End Property
#End Region

#Region "Steps"
        ''' <summary>The radiant system types are offered: commercial projects where radiant cooling is available.</summary>
        Private Function IsRadiantSystemAvailable() As Boolean
            Return IsRadiantCoolingApplicable()
        End Function

        ''' <summary>The radiant settings take part in the page: the radiant system types are shown.</summary>
        Private Function RadiantHeatingUsed() As Boolean
            Return IsRadiantSystemAvailable()
        End Function

        ''' <summary>Shows the unit sensible cooling load input where it applies.</summary>
        Private Sub ShowCoolingLoadInput(visible As Boolean)
            HandleSensibleCoolingLoad(visible)
        End Sub

        ''' <summary>Lists the load calculation methods and checks the chosen one.</summary>
        Private Sub LoadHeatlossMethods(methods As HeatlossMethodCollection)
            BuildHeatlossMethodOptions(methods)
            SelectHeatlossMethod(_HeatlossMethodID)
        End Sub

        ''' <summary>Checks the option of a load calculation method.</summary>
        Private Sub SelectHeatlossMethodButton(methodID As String)
            SelectHeatlossMethod(methodID)
        End Sub

        ''' <summary>The method to use: methodID where usable (with cooling when coolingRequired), else the first method offered.</summary>
        Private Function GetAvailableHeatlossMethodID(methodID As String, coolingRequired As Boolean) As String
            Return SafeGetMethod(methodID, coolingRequired)
        End Function

        ''' <summary>Gives the settings the chosen method's defaults (location, soil temperature, foundation model).</summary>
        Private Sub ApplyHeatlossMethodDefaults(method As IHeatlossMethod, settings As DesignDefaults)
            SetDefaults(method, settings)
        End Sub

        ''' <summary>Sets the calculation options for the project (cooling, manual loads, manual with back loss).</summary>
        Private Sub EnableManualInput(coolingEnabled As Boolean, manualBacklossEnabled As Boolean, useManualBackloss As Boolean)
            InitializeCalculationOptions(coolingEnabled, manualBacklossEnabled, useManualBackloss)
        End Sub

        ''' <summary>
        ''' Shows the calculated methods (methodsVisible) or clears and disables them for manual
        ''' loads, and the unit load inputs where they are allowed.
        ''' </summary>
        Private Sub UpdateHeatlossMethodOptions(methodsVisible As Boolean, unitLoadsAllowed As Boolean)
            If methodsVisible Then
                LabelResidentialCalcMethod.Enabled = True
                LabelResidentialCalcMethod.Visible = True
                TableLayoutPanelHeatlossMethodSelection.Visible = True
                TableLayoutPanelHeatlossMethods.Visible = True
            Else
                UpdateHeatlossMethodsVisibility(False)
            End If
            UpdateUnitLoadControls(unitLoadsAllowed)
        End Sub

        ''' <summary>The unit load inputs show for manual loads where they are allowed.</summary>
        Private Sub UpdateUnitLoadControls(allowed As Boolean)
            ShowUnitLoads(allowed AndAlso RadioButtonManualHeatloss.Checked)
        End Sub

        ''' <summary>Brings the heating types, Manual J and forced air sizing options in line with the chosen calculation.</summary>
        Private Sub UpdateSystemOptions()
            UpdateHeatingTypeOptions()
            UpdateManualJControls()
            UpdateForcedAirSizingControls()
        End Sub

        ''' <summary>The supplemental heating choice follows the primary heating type.</summary>
        Private Sub UpdateHeatingTypeOptions()
            EnableSupplemental()
        End Sub

        ''' <summary>Binds the Manual J cooling system type choice.</summary>
        Private Sub LoadCoolingSystemTypes()
            ReadCoolingSystemTypeProperty()
        End Sub

        ''' <summary>Shows the chosen method's logo and disclaimer, and the notice when the project's calculations can be updated.</summary>
        Private Sub InitializeDisclaimer()
            Dim method As IHeatlossMethod = LoopCADAddOnBase.SafeGetHeatlossMethod(_HeatlossMethodID)
            DisclaimerText = method.Disclaimer
            If method.Logo IsNot Nothing Then
                PictureBoxHeatlossMethod.Image = method.Logo
                PictureBoxHeatlossMethod.Size = method.Logo.Size
            End If
            DisclaimerLink.Visible = Not method.IsManual
            HandleUpdateCalculationsPanel()
        End Sub

        ''' <summary>The air handler inputs follow the sizing mode and cooling options.</summary>
        Private Sub UpdateHeatingCoolingControls()
            UpdateAirHandlerSizingInputs()
        End Sub

        ''' <summary>The forced air sizing inputs show when air flow calculations are on.</summary>
        Private Sub UpdateHeatLossVentillation()
            UpdateForcedAirSizingPanelVisibility()
        End Sub

        ''' <summary>Shows the Manual J cooling system type choice (and the settings it governs), or hides them.</summary>
        Private Sub HandleCoolingSystemType(visible As Boolean)
            If visible Then
                LoadCoolingSystemTypes()
                UpdateManualJControls()
            Else
                CoolingSystemTypeComboBoxEx.Visible = False
                CoolingSystemTypeLabel.Visible = False
                HideAllManualJSettings()
            End If
        End Sub

        ''' <summary>
        ''' A ductless system has no blower: its air flow sizing and blower load are hidden. A ducted
        ''' system (central air, heat pump) shows the cooling temperature option.
        ''' </summary>
        Private Sub ShowManualJSettingsBasedOnCoolingSystemType()
            If DesignSettings.ManualJ.CoolingSystemType = CoolingSystemType.Ductless Then
                HideAllManualJSettings()
                ForcedAirSizingPanel.Visible = False
                ForcedAirSizingLabelMJ.Visible = False
                BlowerLoadTableLayoutPanel.Visible = False
            Else
                AutomaticCoolingDeltaTCheckBoxX.Visible = True
            End If
        End Sub

        ''' <summary>Hides the settings that apply to a Manual J cooling system.</summary>
        Private Sub HideAllManualJSettings()
            AutomaticCoolingDeltaTCheckBoxX.Visible = False
        End Sub

        ''' <summary>Suspends the page's layout while several controls change.</summary>
        Private Sub BeginControlUpdate()
            SuspendPanelLayouts()
        End Sub

        ''' <summary>Resumes the page's layout after BeginControlUpdate.</summary>
        Private Sub EndControlUpdate()
            ResumePanelLayouts()
        End Sub
#End Region

    End Class

End Namespace
