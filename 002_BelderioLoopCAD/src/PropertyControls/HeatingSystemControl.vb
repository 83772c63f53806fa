' Declares part of a designer-generated user control that acts as a property page and a settings
' page. It holds the child editors, the document, the configuration and two sets each of ordinary
' and radiant design defaults. The constructor runs InitializeComponent right after the base
' constructor. Dispose releases the component container before the base class cleans up.
Imports Belderio.CAD.Document
Imports Belderio.UI
Imports DevComponents.DotNetBar.Controls
Imports Belderio.Units
Imports Belderio.LoopCAD.Configuration
Imports Belderio.LoopCAD.CustomControls
Imports DevComponents.DotNetBar
Imports System.ComponentModel

Namespace PropertyControls

    <Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Public Class HeatingSystemControl
        Inherits UserControl
        Implements IPropertyPageUserControl
        Implements ISettingsPropertyPage

        ''' <summary>
        ''' Container for designer-created components; it can be Nothing, so Dispose checks it
        ''' first.
        ''' </summary>
        Private components As IContainer

        ''' <summary>
        ''' WithEvents lets handlers declared with Handles attach automatically whenever these
        ''' fields are assigned.
        ''' </summary>
        Friend WithEvents SecondaryHeatingTypeCombo As ComboBoxEx
        Friend WithEvents UnitLoadAboveGradeInputBox As MeasureInputTextBox
        Friend WithEvents CoolingSystemTypeComboBoxEx As ComboBoxEx
        Friend WithEvents CheckBoxManualWithCalcBackloss As CheckBoxX
        Friend WithEvents UpdateCalculationsPanel As PanelEx
        Friend WithEvents UpdateCalcsLabelX2 As LabelX
        Friend WithEvents LabelX2 As LabelX

        Private m_Document As CADDocument
        Private m_Configuration As ApplicationConfiguration
        Private m_DesignDefaults As DesignDefaults
        Private m_SecondDesignDefaults As DesignDefaults
        Private m_RadiantDesignDefaults As RadiantDesignDefaults
        Private m_SecondRadiantDesignDefaults As RadiantDesignDefaults
        Private m_IsReady As Boolean
        Private m_FirstValue As String
        Private m_SecondValue As String
        ''' <summary>
        ''' Both flags start explicitly False.
        ''' </summary>
        Private m_IsUpdating As Boolean = False
        Private m_IsChanged As Boolean = False

        Public Event ApplyAllChanges As ApplyAllChangesEventHandler

        ''' <summary>
        ''' Raised under the interface's SignalFinished event, so callers holding the interface
        ''' receive it.
        ''' </summary>
        Public Event SignalFinished As IPropertyPageUserControl.SignalFinishedEventHandler Implements IPropertyPageUserControl.SignalFinished

        Private m_Counter As Integer = 0

        Public Sub New()
            MyBase.New()
            Me.InitializeComponent()

        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                ' Components are disposed only on explicit disposal, not during finalization.
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                ' Sitting in Finally, the base Dispose still runs if disposing the components
                ' throws.
                MyBase.Dispose(disposing)
            End Try
        End Sub

    End Class
End Namespace
