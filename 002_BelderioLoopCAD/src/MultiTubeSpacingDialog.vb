' Lets the user split one heated area into two parts, each with its own tube spacing, by editing a
' MultipleSpacing object that the constructor builds from the area and from either a clone of the
' given settings or new settings made from one spacing. On Load, the measure input and label
' controls are bound to named properties of that object. Typing in one area box writes that area
' to the object and refreshes the other box from the object, with a flag stopping re-entry.
' Validation refills blank boxes and flags out-of-range ones. OK reports Cancel when the edited
' settings equal the ones passed in.
Imports System.ComponentModel
Imports Belderio.UI
Imports Belderio.Units
Imports DevComponents.DotNetBar

Public Class MultiTubeSpacingDialog

    ''' <summary>
    ''' Reads and writes straight through to the working MultipleSpacing, so it can be used only
    ''' after the constructor has created that object.
    ''' </summary>
    Public Property NumCircuits As Integer
        Get
            Return multipleSpacing.NumCircuits
        End Get
        Set(value As Integer)
            multipleSpacing.NumCircuits = value
        End Set
    End Property

    ''' <summary>
    ''' The working object that every binding and handler reads and changes.
    ''' </summary>
    Private multipleSpacing As Belderio.Radiant.MultipleSpacing
    Public Property MultiSpacing As Belderio.Radiant.MultipleSpacing
        Get
            Return multipleSpacing
        End Get
        Set(value As Belderio.Radiant.MultipleSpacing)
            multipleSpacing = value
        End Set
    End Property

    ''' <summary>
    ''' The settings as passed to the constructor, kept for the comparison in OK_Button_Click;
    ''' Nothing when the caller gave none.
    ''' </summary>
    Private multipleSpacingSettings As Belderio.Radiant.MultipleSpacingSettings

    ''' <summary>
    ''' Builds a new template on each read, so its upper limit follows the current TotalArea. Values
    ''' are entered in square feet as whole numbers, from zero up to that total, and the limits are
    ''' rounded to that display format.
    ''' </summary>
    Public ReadOnly Property AreaInputCustomTemplate As IMeasureInputTemplate
        Get
            Dim MinAreaTemplate As MeasureTemplate(Of UnitArea)
            MinAreaTemplate = New MeasureTemplate(Of UnitArea)(UnitArea.Feet2, "#,##0")
            Dim AreaTemplate As New MeasureInputTemplate(Of UnitArea)(MinAreaTemplate)
            AreaTemplate.RoundLimitsToDisplayFormat = True
            AreaTemplate.Min = UnitArea.Zero
            AreaTemplate.Max = multipleSpacing.TotalArea
            Return AreaTemplate
        End Get
    End Property

    Private spacingInputTemplate As Belderio.Units.IMeasureInputTemplate

    ''' <summary>
    ''' Blocks re-entry. Without it, the SetValue on the other box would raise ValueChanged again
    ''' and the two boxes would keep overwriting each other.
    ''' </summary>
    Private CanSetDisplay As Boolean = True

    Public Sub New(area As Belderio.Units.Measure(Of Belderio.Units.UnitArea), spacing As Belderio.Units.Measure(Of Belderio.Units.UnitLength), settings As Belderio.Radiant.MultipleSpacingSettings, Optional InputTemplate As Belderio.Units.IMeasureInputTemplate = Nothing)

        ' This call is required by the designer.
        InitializeComponent()

        Dim spaceSetting As Belderio.Radiant.MultipleSpacingSettings
        ' With no settings given, they are built from the single spacing and
        ' multipleSpacingSettings stays Nothing, so OK always returns DialogResult.OK.
        If settings Is Nothing Then
            spaceSetting = New Belderio.Radiant.MultipleSpacingSettings(spacing)
        Else
            multipleSpacingSettings = settings
            spaceSetting = settings.Clone
        End If
        multipleSpacing = New Belderio.Radiant.MultipleSpacing(area, spaceSetting)

        ' A missing template falls back to the generic circuit spacing list.
        If InputTemplate IsNot Nothing Then
            spacingInputTemplate = InputTemplate
        Else
            spacingInputTemplate = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate
        End If

        DialogHelpButton.Enabled = False
        DialogHelpButton.Visible = False
    End Sub

    Private Sub MultiTubeSpacingDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any exception during binding is swallowed, so controls after the failing one are left
        ' unbound and no message is shown.
        Try
            MeasureInputArea1.BindValue(multipleSpacing, "Area1", AreaInputCustomTemplate)
            MeasureInputArea2.BindValue(multipleSpacing, "Area2", AreaInputCustomTemplate)
            MeasureInputArea1.SetValue(multipleSpacing.Area1)
            MeasureInputArea2.SetValue(multipleSpacing.Area2)

            MeasureInputTubeSpace1.Sorted = False
            MeasureInputTubeSpace1.BindValue(multipleSpacing, "Spacing1", spacingInputTemplate)
            MeasureInputTubeSpace2.Sorted = False
            MeasureInputTubeSpace2.BindValue(multipleSpacing, "Spacing2", spacingInputTemplate)
            MeasureLabelLength1.BindValue(multipleSpacing, "Length1", LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
            MeasureLabelLength2.BindValue(multipleSpacing, "Length2", LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
            MeasureLabelTotalArea.BindValue(multipleSpacing, "TotalArea", LoopCADAddOnBase.MeasureInputTemplates.AreaInputTemplateAllowZero)
            MeasureLabelAvgSpacing.BindValue(multipleSpacing, "SpacingAverage", LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate)
            MeasureLabelAvgLength.BindValue(multipleSpacing, "AverageLength", LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
            ' Setting this raises ValueChanged, which refreshes the ratio labels before the
            ' explicit call below.
            NumericUpDown1.Value = NumCircuits
            UpdateARLabels()
        Catch
        End Try
    End Sub

    Private Sub UpdateARLabels()
        Try
            If multipleSpacing IsNot Nothing Then
                ' The percentages have no decimals and always add to 100. For example, an
                ' Area1Fraction of 0.25 shows 25 percent here and 75 percent for area 2.
                Me.lblAreaRatio1Value.Text = multipleSpacing.SpacingSettings.Area1Fraction.ToString("P0")
                Me.lblAreaRatio2Value.Text = (1.0 - multipleSpacing.SpacingSettings.Area1Fraction).ToString("P0")
            End If
        Catch
        End Try
    End Sub

    Private Sub MultiTubeSpacingDialog_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        'draw horizontal dividers lines
        Using pn As New Pen(Color.LightGray, 1)
            ' Grey divider 30 pixels below the top of the caption, across the full width.
            e.Graphics.DrawLine(pn, 0, lblCaption.Location.Y + 30, Me.Width, lblCaption.Location.Y + 30)
            pn.Color = Color.White
            ' The 145-pixel pen is centred on y = 0, so about 72 pixels of white band cover the
            ' top of the form.
            pn.Width = 145
            e.Graphics.DrawLine(pn, 0, 0, Me.Width, 0)
        End Using
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' No original settings means any result counts as OK. Otherwise, unchanged settings are
        ' reported as Cancel so the caller does nothing.
        If multipleSpacingSettings Is Nothing Then
            DialogResult = DialogResult.OK
        ElseIf multipleSpacingSettings.Equals(multipleSpacing.SpacingSettings) Then
            DialogResult = DialogResult.Cancel
        Else
            DialogResult = DialogResult.OK
        End If

        Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub TextAreaValueChanged(sender As Object, e As EventArgs) Handles MeasureInputArea1.ValueChanged, MeasureInputArea2.ValueChanged
        If CanSetDisplay Then
            CanSetDisplay = False
            Dim result As Boolean
            ' A blank box counts as zero area and as valid. An out-of-range value is still written
            ' to the object, but the other box is cleared instead of showing a derived area.
            If sender Is MeasureInputArea2 Then
                If MeasureInputArea2.Value Is Nothing Then
                    multipleSpacing.Area2 = UnitArea.Zero
                    result = True
                Else
                    multipleSpacing.Area2 = MeasureInputArea2.Value
                    result = MeasureInputArea2.Template.Validate(multipleSpacing.Area2)
                End If
                If result Then
                    MeasureInputArea1.SetValue(multipleSpacing.Area1)
                Else
                    MeasureInputArea1.SetValue(Nothing)
                End If
            ElseIf sender Is MeasureInputArea1 Then
                If MeasureInputArea1.Value Is Nothing Then
                    multipleSpacing.Area1 = UnitArea.Zero
                    result = True
                Else
                    multipleSpacing.Area1 = MeasureInputArea1.Value
                    result = MeasureInputArea1.Template.Validate(multipleSpacing.Area1)
                End If
                If result Then
                    MeasureInputArea2.SetValue(multipleSpacing.Area2)
                Else
                    MeasureInputArea2.SetValue(Nothing)
                End If
            End If
            UpdateARLabels()
            CanSetDisplay = True
        End If
    End Sub

    ''' <summary>
    ''' A blank box is refilled from the object before the range check. An out-of-range value shows
    ''' the template's error text and cancels validation, which keeps focus in the box. The negative
    ''' padding places the error icon inside the box's right edge.
    ''' </summary>
    Private Sub TextAreaValidating(sender As Object, e As CancelEventArgs) Handles MeasureInputArea2.Validating, MeasureInputArea1.Validating
        If sender Is MeasureInputArea2 Then
            If MeasureInputArea2.Value Is Nothing Then
                MeasureInputArea2.SetValue(multipleSpacing.Area2, AreaInputCustomTemplate)
            End If
            If AreaInputCustomTemplate.Validate(MeasureInputArea2.Value) = False Then
                ErrorProvider1.SetError(MeasureInputArea2, AreaInputCustomTemplate.ErrorText)
                ErrorProvider1.SetIconPadding(MeasureInputArea2, -40)
                e.Cancel = True
            Else
                ErrorProvider1.SetError(MeasureInputArea2, "")
            End If
        ElseIf sender Is MeasureInputArea1 Then
            If MeasureInputArea1.Value Is Nothing Then
                MeasureInputArea1.SetValue(multipleSpacing.Area1, AreaInputCustomTemplate)
            End If
            If AreaInputCustomTemplate.Validate(MeasureInputArea1.Value) = False Then
                ErrorProvider1.SetError(MeasureInputArea1, AreaInputCustomTemplate.ErrorText)
                e.Cancel = True
                ErrorProvider1.SetIconPadding(MeasureInputArea1, -40)
            Else
                ErrorProvider1.SetError(MeasureInputArea1, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rewrites both boxes in the template's display format from the object, so the two areas shown
    ''' always match what is stored.
    ''' </summary>
    Private Sub TextAreaValidated(sender As Object, e As EventArgs) Handles MeasureInputArea2.Validated, MeasureInputArea1.Validated
        MeasureInputArea1.SetValue(multipleSpacing.Area1, AreaInputCustomTemplate)
        MeasureInputArea2.SetValue(multipleSpacing.Area2, AreaInputCustomTemplate)
        UpdateARLabels()
    End Sub

    ''' <summary>
    ''' The spacing combos are bound to Spacing1 and Spacing2, so this handler only refreshes the
    ''' ratio labels.
    ''' </summary>
    Private Sub MeasureInputTubeSpace1_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles MeasureInputTubeSpace1.SelectionChangeCommitted, MeasureInputTubeSpace2.SelectionChangeCommitted, MeasureInputTubeSpace1.Validated, MeasureInputTubeSpace2.Validated
        UpdateARLabels()
    End Sub

    Private Sub NumericUpDown1_Validated(sender As Object, e As EventArgs) Handles NumericUpDown1.Validated
        ' NumCircuits is updated only on Validated. ValueChanged and KeyUp only refresh the
        ' labels.
        NumCircuits = CInt(NumericUpDown1.Value)
        UpdateARLabels()
    End Sub

    Private Sub NumericUpDown1_Validating(sender As Object, e As CancelEventArgs) Handles NumericUpDown1.Validating
        ' Rounds to the control's DecimalPlaces with halves going away from zero; with zero
        ' decimal places, a typed 2.5 becomes 3 before Validated copies it to NumCircuits.
        NumericUpDown1.Value = Math.Round(NumericUpDown1.Value, NumericUpDown1.DecimalPlaces, MidpointRounding.AwayFromZero)
    End Sub

    Private Sub NumericUpDown1_Changed(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged, NumericUpDown1.KeyUp
        UpdateARLabels()
    End Sub
End Class
