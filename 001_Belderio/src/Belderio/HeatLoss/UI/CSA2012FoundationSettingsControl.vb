Imports System.ComponentModel
Imports Belderio.Units
Imports Belderio.UI
Imports Belderio.HeatLoss.CSA2012.Basements

Namespace Belderio.Heatloss.UI.CSA2012
    ''' <summary>
    ''' Edits a copy of a CSA F280-12 foundation's insulation: description, wall (or edge)
    ''' insulation and how deep it runs, and the insulation under the floor. Each change raises
    ''' FoundationSettingsChanged with the edited copy; a link offers to make the settings the
    ''' default, shown while the host says so.
    ''' </summary>
    <DesignerCategory("Code")>
    Public Class CSA2012FoundationSettingsControl
        Inherits UserControl

        ''' <summary>Asks the host whether the reset link is to be shown.</summary>
        Public Class ResetLinkVisibleEventArgs
            Inherits EventArgs
            ''' <summary>Set by the host: True to show the link.</summary>
            Public Property Visible As Boolean
        End Class

        ''' <summary>Carries the edited settings.</summary>
        Public Class FoundationSettingsChnagedEventArgs
            Inherits EventArgs
            Public Sub New(settings As CSAFoundationSettings)
                NewFoundationSettings = settings
            End Sub
            ''' <summary>The settings as edited.</summary>
            Public ReadOnly Property NewFoundationSettings As CSAFoundationSettings
        End Class

        ''' <summary>Raised after each change, with the edited settings.</summary>
        Public Event FoundationSettingsChanged(e As FoundationSettingsChnagedEventArgs)
        ''' <summary>Raised when the control refreshes, to ask whether the reset link shows.</summary>
        Public Event IsResetLinkVisible(e As ResetLinkVisibleEventArgs)
        ''' <summary>Raised when the reset link is clicked.</summary>
        Public Event ResetSettingsLinkClicked(e As LinkLabelLinkClickedEventArgs)

#Region "Fields"
        Private m_Settings As CSAFoundationSettings
        Private WithEvents m_Description As TextBox
        Private WithEvents m_WallInsulation As MeasureInputTextBox
        Private WithEvents m_InsulationDepth As MeasureInputTextBox
        Private WithEvents m_FloorInsulation As MeasureInputTextBox
        Private WithEvents m_ResetLink As LinkLabel
        Private m_WallLabel As Label
#End Region

        Public Sub New()
            AutoSize = True
            Dim table As New TableLayoutPanel With {.ColumnCount = 2, .RowCount = 5, .AutoSize = True, .Dock = DockStyle.Fill}
            m_Description = New TextBox With {.Width = 300}
            m_WallLabel = New Label With {.Text = "Wall insulation:", .AutoSize = True}
            m_WallInsulation = New MeasureInputTextBox
            m_InsulationDepth = New MeasureInputTextBox With {.AllowEmpty = True}
            m_FloorInsulation = New MeasureInputTextBox
            m_ResetLink = New LinkLabel With {.Text = "Make these the default settings", .AutoSize = True, .Visible = False}
            table.Controls.Add(New Label With {.Text = "Description:", .AutoSize = True}, 0, 0)
            table.Controls.Add(m_Description, 1, 0)
            table.Controls.Add(m_WallLabel, 0, 1)
            table.Controls.Add(m_WallInsulation, 1, 1)
            table.Controls.Add(New Label With {.Text = "Insulation depth below grade:", .AutoSize = True}, 0, 2)
            table.Controls.Add(m_InsulationDepth, 1, 2)
            table.Controls.Add(New Label With {.Text = "Under-floor insulation:", .AutoSize = True}, 0, 3)
            table.Controls.Add(m_FloorInsulation, 1, 3)
            table.Controls.Add(m_ResetLink, 1, 4)
            Controls.Add(table)
        End Sub

        ''' <summary>The settings as edited (a copy of those given to Initialize).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property FoundationSettings As CSAFoundationSettings
            Get
                Return m_Settings
            End Get
        End Property

        ''' <summary>
        ''' Shows a copy of <paramref name="settings"/> for editing: R values through
        ''' <paramref name="insulationTemplate"/>, the depth through <paramref name="lengthTemplate"/>.
        ''' A slab's wall insulation is its edge insulation.
        ''' </summary>
        Public Sub Initialize(settings As CSAFoundationSettings, insulationTemplate As IMeasureInputTemplate, lengthTemplate As IMeasureInputTemplate)
            m_Settings = If(settings Is Nothing, New CSAFoundationSettings, settings.Clone)
            m_Description.Text = m_Settings.Description
            Dim isSlab = TypeOf m_Settings Is CSASlabSettings
            m_WallLabel.Text = If(isSlab, "Edge insulation:", "Wall insulation:")
            m_WallInsulation.BindValue(m_Settings, If(isSlab, "EdgeInsulation", "WallInsulation"), insulationTemplate)
            m_InsulationDepth.BindValue(m_Settings, "InsulationDepth", lengthTemplate)
            m_FloorInsulation.BindValue(m_Settings, "FloorInsulation", insulationTemplate)
            UpdateResetLink()
        End Sub

        Private Sub UpdateResetLink()
            Dim e As New ResetLinkVisibleEventArgs
            RaiseEvent IsResetLinkVisible(e)
            m_ResetLink.Visible = e.Visible
        End Sub

        Private Sub OnEdited()
            If m_Settings Is Nothing Then Return
            RaiseEvent FoundationSettingsChanged(New FoundationSettingsChnagedEventArgs(m_Settings))
            UpdateResetLink()
        End Sub

        Private Sub m_Description_TextChanged(sender As Object, e As EventArgs) Handles m_Description.TextChanged
            If m_Settings Is Nothing OrElse m_Settings.Description = m_Description.Text Then Return
            m_Settings.Description = m_Description.Text
            OnEdited()
        End Sub

        Private Sub Measure_ValueChanged(sender As Object, e As EventArgs) Handles m_WallInsulation.ValueChanged, m_InsulationDepth.ValueChanged, m_FloorInsulation.ValueChanged
            OnEdited()
        End Sub

        Private Sub m_ResetLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles m_ResetLink.LinkClicked
            RaiseEvent ResetSettingsLinkClicked(e)
            UpdateResetLink()
        End Sub
    End Class
End Namespace
