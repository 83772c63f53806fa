Imports Belderio.Duct
Imports Belderio.UI
Imports Belderio.Units

''' <summary>
''' Edits the component pressure losses of an air handler (coil, filter, outlet, grille, damper,
''' other) and shows their total. Each entry is written straight into the losses shown, and
''' PropertyValueChanged is raised so the owner knows the available static pressure changed.
''' </summary>
Public Class AirHandlerComponentProperties
    Inherits UserControl

#Region "Fields"
    Private m_Losses As AirHandlerComponentLoss
    Private ReadOnly m_Table As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .Dock = DockStyle.Top}
    Private ReadOnly m_Boxes As New Dictionary(Of String, MeasureInputTextBox)
    Private ReadOnly m_TotalLabel As New MeasureLabel
    Private m_Loading As Boolean
#End Region

#Region "Events"
    ''' <summary>Raised when the user changed one of the losses.</summary>
    Public Event PropertyValueChanged()
#End Region

    ''' <summary>Lays out one labelled box per loss and the total below them.</summary>
    Public Sub New()
        Dim captions = {"Cooling coil", "Filter", "Supply outlet", "Return grille", "Balancing damper", "Other devices"}
        Dim names = {NameOf(AirHandlerComponentLoss.CoolingCoil), NameOf(AirHandlerComponentLoss.Filter), NameOf(AirHandlerComponentLoss.SupplyOutlet),
                     NameOf(AirHandlerComponentLoss.ReturnGrille), NameOf(AirHandlerComponentLoss.BalancingDamper), NameOf(AirHandlerComponentLoss.Other)}
        m_Table.Controls.Add(New Label With {.Text = "Component pressure losses", .AutoSize = True, .Font = New Font(Font, FontStyle.Bold)}, 0, 0)
        m_Table.SetColumnSpan(m_Table.GetControlFromPosition(0, 0), 2)
        For i = 0 To names.Length - 1
            Dim box As New MeasureInputTextBox With {.AutoSize = True}
            AddHandler box.ValueChanged, AddressOf Box_ValueChanged
            m_Boxes.Add(names(i), box)
            m_Table.Controls.Add(New Label With {.Text = captions(i), .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, i + 1)
            m_Table.Controls.Add(box, 1, i + 1)
        Next
        m_Table.Controls.Add(New Label With {.Text = "Total", .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, names.Length + 1)
        m_Table.Controls.Add(m_TotalLabel, 1, names.Length + 1)
        Controls.Add(m_Table)
        Enabled = False
    End Sub

    ''' <summary>
    ''' Shows the losses (Nothing, as for handlers with differing losses, shows empty boxes and
    ''' disables the control).
    ''' </summary>
    Public Sub Initialize(ByVal losses As AirHandlerComponentLoss)
        m_Losses = losses
        m_Loading = True
        Try
            Dim template = LoopCADAddOnBase.MeasureInputTemplates.StaticPressureTemplate
            For Each pair In m_Boxes
                If losses Is Nothing Then
                    pair.Value.ClearValue()
                Else
                    pair.Value.BindValue(losses, pair.Key, template)
                End If
            Next
            ShowTotal()
        Finally
            m_Loading = False
        End Try
        Enabled = losses IsNot Nothing
    End Sub

    Private Sub ShowTotal()
        If m_Losses Is Nothing Then
            m_TotalLabel.ClearValue()
        Else
            m_TotalLabel.SetValue(m_Losses.Total, LoopCADAddOnBase.MeasureInputTemplates.StaticPressureTemplate)
        End If
    End Sub

    Private Sub Box_ValueChanged(sender As Object, e As EventArgs)
        If m_Loading OrElse m_Losses Is Nothing Then Return
        ShowTotal()
        RaiseEvent PropertyValueChanged()
    End Sub

End Class
