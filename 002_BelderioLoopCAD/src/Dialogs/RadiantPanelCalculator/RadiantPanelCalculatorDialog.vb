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
            TypeDescriptor.AddProvider(New MeasureTextProvider(m_Inputs), m_Inputs)
            TypeDescriptor.AddProvider(New MeasureTextProvider(m_Outputs), m_Outputs)
            m_InputGrid.SelectedObject = m_Inputs
            m_OutputGrid.SelectedObject = m_Outputs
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

#Region "Measures as text"
        ' The template a measure property is shown and typed in, or Nothing for no measure.
        Private Shared Function MeasureTemplate(ByVal p As PropertyDescriptor) As Object
            Return TemplateFor(p.PropertyType, p.Name)
        End Function

        ''' <summary>Gives one object's measure properties as text properties in a property grid.</summary>
        Private Class MeasureTextProvider
            Inherits TypeDescriptionProvider

            Public Sub New(ByVal instance As Object)
                MyBase.New(TypeDescriptor.GetProvider(instance))
            End Sub

            Public Overrides Function GetTypeDescriptor(ByVal objectType As Type, ByVal instance As Object) As ICustomTypeDescriptor
                Return New MeasureTextTypeDescriptor(MyBase.GetTypeDescriptor(objectType, instance))
            End Function
        End Class

        Private Class MeasureTextTypeDescriptor
            Inherits CustomTypeDescriptor

            Public Sub New(ByVal parent As ICustomTypeDescriptor)
                MyBase.New(parent)
            End Sub

            Public Overrides Function GetProperties() As PropertyDescriptorCollection
                Return GetProperties(Nothing)
            End Function

            Public Overrides Function GetProperties(ByVal attributes As Attribute()) As PropertyDescriptorCollection
                Return New PropertyDescriptorCollection(MyBase.GetProperties(attributes).Cast(Of PropertyDescriptor)().
                    Select(Function(p) If(MeasureTemplate(p) Is Nothing, p, New MeasureTextProperty(p))).ToArray())
            End Function
        End Class

        ''' <summary>
        ''' A measure property as text: the value and symbol in the template's unit; typed text is a
        ''' number in that unit or a number and a unit of the kind (other text leaves the value as it was).
        ''' </summary>
        Private Class MeasureTextProperty
            Inherits PropertyDescriptor

            Private ReadOnly m_Measure As PropertyDescriptor

            Public Sub New(ByVal measure As PropertyDescriptor)
                MyBase.New(measure)
                m_Measure = measure
            End Sub

            Public Overrides ReadOnly Property ComponentType As Type
                Get
                    Return m_Measure.ComponentType
                End Get
            End Property

            Public Overrides ReadOnly Property IsReadOnly As Boolean
                Get
                    Return m_Measure.IsReadOnly
                End Get
            End Property

            Public Overrides ReadOnly Property PropertyType As Type
                Get
                    Return GetType(String)
                End Get
            End Property

            Public Overrides Function GetValue(ByVal component As Object) As Object
                Dim value = m_Measure.GetValue(component)
                If value Is Nothing Then Return String.Empty
                Return MeasureTemplate(m_Measure).ValueUnitsText(value)
            End Function

            Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
                m_Measure.SetValue(component, MeasureTemplate(m_Measure).Parse(CStr(value)))
            End Sub

            Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
                Return False
            End Function

            Public Overrides Sub ResetValue(ByVal component As Object)
            End Sub

            Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
                Return False
            End Function
        End Class
#End Region

    End Class

End Namespace
