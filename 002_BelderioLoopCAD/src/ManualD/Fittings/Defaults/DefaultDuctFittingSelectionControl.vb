Imports System.ComponentModel
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Duct
Imports Belderio.Duct.ManualD.Fittings.Defaults
Imports Belderio.Duct.UI.ManualD.Fittings.Defaults
Imports Belderio.LoopCAD.Configuration
Imports Belderio.LoopCAD.PropertyControls
Imports DevComponents.DotNetBar

Namespace ManualD.Fittings.Defaults

    ''' <summary>
    ''' Property page for default duct fittings, grilles and flex duct options. Edits go to a
    ''' private copy of the document's duct defaults, which is written back only in Finish.
    ''' </summary>
    Public Class DefaultDuctFittingSelectionControl
        Implements IPropertyPageUserControl

#Region "CONSTRUCTOR"
        Public Sub New()
            InitializeComponent()
        End Sub
#End Region
#Region "Fields"
        Private ductDefaults As DuctDefaults
        Private generalDuctDefaults As GeneralDuctDefaults
        Private Sub SetDefaultFittingBinding(ductControl As SelectedDuctFittingControl, defaultSettingsObj As Object, bindingProperty As String)
            ' Initialize can run again on the same control, and Windows Forms refuses a second
            ' binding to the same property, so the old one is removed first.
            ductControl.DataBindings.Clear()
            ' The property name is a string, so it must match a public property on the defaults
            ' object exactly.
            ductControl.DataBindings.Add(New Binding("SelectedFitting", defaultSettingsObj, bindingProperty))
        End Sub
#End Region
#Region "Initialize & Finish"
        Public Sub Initialize(project As CAD.Document.CADDocument, config As ApplicationConfiguration, simpleMode As Boolean) Implements IPropertyPageUserControl.Initialize
            ' A working copy made through SaveState and RestoreState keeps the document unchanged
            ' while the user edits. If the page closes without Finish, nothing is applied.
            ductDefaults = New CAD.Document.DuctDefaults()
            ductDefaults.RestoreState(project.DuctDefaults.SaveState())
            Dim defaultFittingSettings = ductDefaults.ManualD.DefaultFittings

            SetDefaultFittingBinding(DefaultSupplyElbowRectangularControl, defaultFittingSettings.SupplyRectangularDefaults, "Elbow")
            SetDefaultFittingBinding(DefaultSupplyBootRectangularControl, defaultFittingSettings.SupplyRectangularDefaults, "Boot")
            SetDefaultFittingBinding(DefaultSupplyTakeOffRectangularControl, defaultFittingSettings.SupplyRectangularDefaults, "Takeoff")
            SetDefaultFittingBinding(DefaultSupplyAirHandlerRectangularControl, defaultFittingSettings.SupplyRectangularDefaults, "AirHandler")
            SetDefaultFittingBinding(DefaultSupplyBranchRectangularControl, defaultFittingSettings.SupplyRectangularDefaults, "Branch")

            SetDefaultFittingBinding(DefaultSupplyElbowRoundControl, defaultFittingSettings.SupplyRoundDefaults, "Elbow")
            SetDefaultFittingBinding(DefaultSupplyBootRoundControl, defaultFittingSettings.SupplyRoundDefaults, "Boot")
            SetDefaultFittingBinding(DefaultSupplyTakeoffRoundControl, defaultFittingSettings.SupplyRoundDefaults, "Takeoff")
            SetDefaultFittingBinding(DefaultSupplyAirHandlerRoundControl, defaultFittingSettings.SupplyRoundDefaults, "AirHandler")
            SetDefaultFittingBinding(DefaultSupplyBranchRoundControl, defaultFittingSettings.SupplyRoundDefaults, "Branch")

            SetDefaultFittingBinding(DefaultReturnElbowRectangularControl, defaultFittingSettings.ReturnRectangularDefaults, "Elbow")
            SetDefaultFittingBinding(DefaultReturnBootRectangularControl, defaultFittingSettings.ReturnRectangularDefaults, "Boot")
            SetDefaultFittingBinding(DefaultReturnTakeoffRectangularControl, defaultFittingSettings.ReturnRectangularDefaults, "Takeoff")
            SetDefaultFittingBinding(DefaultReturnAirHandlerRectangularControl, defaultFittingSettings.ReturnRectangularDefaults, "AirHandler")
            SetDefaultFittingBinding(DefaultReturnBranchRectangularControl, defaultFittingSettings.ReturnRectangularDefaults, "Branch")

            SetDefaultFittingBinding(DefaultReturnElbowRoundControl, defaultFittingSettings.ReturnRoundDefaults, "Elbow")
            SetDefaultFittingBinding(DefaultReturnBootRoundControl, defaultFittingSettings.ReturnRoundDefaults, "Boot")
            SetDefaultFittingBinding(DefaultReturnTakeoffRoundControl, defaultFittingSettings.ReturnRoundDefaults, "Takeoff")
            SetDefaultFittingBinding(DefaultReturnAirHandlerRoundControl, defaultFittingSettings.ReturnRoundDefaults, "AirHandler")
            SetDefaultFittingBinding(DefaultReturnBranchRoundControl, defaultFittingSettings.ReturnRoundDefaults, "Branch")

            ' The grille and flex duct controls get parts of the same copy, so their edits are
            ' saved in Finish along with the fittings.
            AirGrillDefaultControl1.Initialize(ductDefaults.Generic)
            FlexDuctDefaultsControl1.Initialize(ductDefaults.ManualD.FlexDuctDefaults)
        End Sub

        Public Sub Finish(project As CAD.Document.CADDocument)
            ' When nothing changed, return early so no empty undo step is recorded.
            If ductDefaults.SaveState().IsEqualTo(App.AW.CurrentDocument.DuctDefaults.SaveState()) Then Return
            'Commit changes to the undo manager 
            App.AW.BeginTransaction("Edit Duct Default Fittings")
            ' The current defaults must be pushed before RestoreState overwrites them, so that
            ' undo can bring back the old values.
            App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument.DuctDefaults)
            App.AW.CurrentDocument.DuctDefaults.RestoreState(ductDefaults.SaveState())
            App.AW.CommitTransaction()
        End Sub
#End Region

        Public ReadOnly Property HelpTopicPage As String Implements IPropertyPageUserControl.HelpTopicPage
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public Event SignalFinished As IPropertyPageUserControl.SignalFinishedEventHandler Implements IPropertyPageUserControl.SignalFinished

        Public ReadOnly Property IsVisible As Boolean Implements IPropertyPageUserControl.IsVisible
            Get
                ' This page is always visible.
                Return True
            End Get
        End Property

        Public Function FinalizeProject() As CAD.Document.CADDocument Implements IPropertyPageUserControl.FinalizeProject
            Throw New NotImplementedException()
        End Function

        Public ReadOnly Property WizardPage As WizardPage Implements IPropertyPageUserControl.WizardPage
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Private Sub lblAboveGradeConst_Click(sender As Object, e As EventArgs) Handles lblAboveGradeConst.Click

        End Sub
    End Class

End Namespace
