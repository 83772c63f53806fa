Imports System.ComponentModel
Imports Belderio.Units

Namespace Dialogs.RadiantPanelCalculator

    ''' <summary>
    ''' The radiant panel calculator: the inputs of one circuit's panel (structure, tube, spacing,
    ''' area, covering, temperatures, flow) on the left, Calculate, and the heating and cooling
    ''' results on the right. Input problems are shown instead of results.
    ''' </summary>
    <DesignerCategory("Code")>
    Public Class RadiantPanelCalculatorDialog
        Inherits Form

#Region "Fields"
        Private m_Inputs As RadiantPanelCalculatorInputView
        Private ReadOnly m_Outputs As New RadiantPanelCalculatorOutputBinder
        Private ReadOnly m_InputGrid As New PropertyGrid With {.Dock = DockStyle.Fill, .ToolbarVisible = False, .HelpVisible = False, .Font = TwoTabPropertyControl.GridFont}
        Private ReadOnly m_OutputGrid As New PropertyGrid With {.Dock = DockStyle.Fill, .ToolbarVisible = False, .HelpVisible = False, .Font = TwoTabPropertyControl.GridFont}
        Private ReadOnly m_Messages As New Label With {.Dock = DockStyle.Bottom, .Height = 48, .ForeColor = Color.DarkRed}
        Private WithEvents m_CalculateButton As New Button With {.Text = "Calculate", .Dock = DockStyle.Bottom, .Height = 28}
        Private WithEvents m_CloseButton As New Button With {.Text = "Close", .Dock = DockStyle.Bottom, .Height = 28, .DialogResult = DialogResult.Cancel}
#End Region

        Public Sub New()
            Text = "Radiant Panel Calculator"
            Size = New Size(760, 560)
            StartPosition = FormStartPosition.CenterParent
            MinimizeBox = False
            MaximizeBox = False
            ShowInTaskbar = False
            Dim split As New SplitContainer With {.Dock = DockStyle.Fill}
            split.Panel1.Controls.Add(m_InputGrid)
            split.Panel2.Controls.Add(m_OutputGrid)
            Controls.Add(split)
            ' Set once the split has the form's width (a new split is narrower than 380).
            split.SplitterDistance = 380
            Controls.Add(m_Messages)
            Controls.Add(m_CalculateButton)
            Controls.Add(m_CloseButton)
            CancelButton = m_CloseButton
        End Sub

        ''' <summary>The inputs being edited (Nothing before Init).</summary>
        Public ReadOnly Property Inputs As RadiantPanelCalculatorInputView
            Get
                Return m_Inputs
            End Get
        End Property

        ''' <summary>The results of the last calculation.</summary>
        Public ReadOnly Property Outputs As RadiantPanelCalculatorOutputBinder
            Get
                Return m_Outputs
            End Get
        End Property

        ''' <summary>Sets up fresh inputs (cooling offered when the add-on has radiant cooling) and clears the results.</summary>
        Public Overridable Sub Init()
            m_Inputs = New RadiantPanelCalculatorInputView(LoopCADAddOnBase.Instance.IsRadiantCoolingAvailable)
            AddHandler m_Inputs.PropertyChanged, AddressOf m_Inputs_PropertyChanged
            m_Outputs.ClearValues()
            m_InputGrid.SelectedObject = MeasureTextProvider.ShowAsText(m_Inputs)
            m_OutputGrid.SelectedObject = MeasureTextProvider.ShowAsText(m_Outputs)
            m_Messages.Text = String.Empty
        End Sub

        ''' <summary>
        ''' Works the results out from the inputs: shows them, or, when the inputs are not valid,
        ''' clears them and shows what is wrong.
        ''' </summary>
        Public Sub Calculate()
            If m_Inputs Is Nothing Then Init()
            Dim results = New RadiantPanelCalculator().CalculateResults(m_Inputs)
            Dim problems = (If(results.CoolingErrorString, "") & " " & If(results.HeatingErrorString, "")).Trim()
            If problems.Length > 0 Then
                m_Outputs.ClearValues()
                m_Messages.Text = problems
            Else
                m_Outputs.SetValues(results)
                m_Messages.Text = String.Empty
            End If
            m_OutputGrid.Refresh()
        End Sub

        Private Sub m_CalculateButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_CalculateButton.Click
            Calculate()
        End Sub

        ' An input set can change others (Area, Spacing and NumberCircuits give CircuitLength, TotalFlow
        ' gives CircuitFlow): all values are drawn again, so the grid shows the inputs Calculate takes.
        ' Mono invalidates only a control's own children; the rows are drawn one level further in.
        Private Sub m_Inputs_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
            For Each part As Control In m_InputGrid.Controls
                part.Invalidate(True)
            Next
        End Sub

    End Class

End Namespace
