' Lays out snow-melt method inputs as label/value rows inside a parent control and adds disclaimer
' and help links beneath them. One PositionControls overload takes parallel label and value arrays
' on a fixed row pitch. The other takes SnowMeltMethodUIPositioningControl rows, stacks each below
' the previous row's label with per-row indentation, and places several controls per row. That
' overload records the last row it placed. LastPositionedControl exposes that row, which a caller
' can pass to the row-based CreateAndAddDisclaimerLink overload.
Imports Belderio.LoopCAD.ProjectTemplates.ProjectTypes

Namespace PropertyControls.SnowMeltLoadCalculation

    Public Class SnowMeltMethodControlPositioner

        ''' <summary>
        ''' A row's left offset is this amount multiplied by its IndentNumber, so indent 2 puts the
        ''' label at x = 40.
        ''' </summary>
        Private ReadOnly _indentationAmount = 20 'The amount of indentation on controls for different methods
        Private _lastPositionedControl As SnowMeltMethodUIPositioningControl

        Public Property InitialTopOffset As Integer = 2 'some controls (like check box) need to be positioned 2px down to be more aligned with the other controls in the row.

        Public Sub PositionControls(fieldLabels() As Control, fieldValues() As Control, spacing As Integer)
            'Set Column widths and heights for controls

            'Set Column widths for labels
            For Each label As Control In fieldLabels
                label.Width = SnowMeltLoadMethodControlsSettingsValues.FieldColumnWidth
            Next

            'Set the control locations
            fieldLabels(0).Location = New Point(0, 2)
            ' The first value sits to the right of its label, with its top 2 pixels higher at y =
            ' 0. Both arrays need at least one element, and fieldValues needs at least as many
            ' entries as fieldLabels.
            fieldValues(0).Location = New Point(fieldLabels(0).Location.X + fieldLabels(0).Width + spacing, fieldLabels(0).Location.Y - 2)

            For index = 1 To fieldLabels.Length - 1
                ' Every row uses the first label's height for the pitch. With label height 20 and
                ' spacing 6, row 2 goes to y = 2 + 2 * 26 = 54 and its value to y = 52.
                fieldLabels(index).Location = New Point(fieldLabels(0).Location.X, fieldLabels(0).Location.Y + index * (fieldLabels(0).Height + spacing))
                fieldValues(index).Margin = New Padding(3) 'to avoid cutting off fields by the groupcontrols when growing the cad_ui
                fieldValues(index).Location = New Point(fieldValues(0).Location.X, fieldValues(0).Location.Y + index * (fieldLabels(0).Height + spacing))
            Next
        End Sub

        Public Sub PositionControls(labelAndControls() As SnowMeltMethodUIPositioningControl, labelColumnWidth As Integer, spacing As Integer)
            Dim verticalSpacingAdjustment = -2 'labels need to be moved up by 2 pixels.

            'Handle First Element
            labelAndControls(0).Label.Location = New Point(0, InitialTopOffset)

            ' Every control in the first row gets the same point, one spacing past the label's
            ' right edge. The first row ignores IndentNumber and always starts at x = 0.
            If labelAndControls(0).Controls.Length > 0 Then
                labelAndControls(0).Label.Width = labelColumnWidth
                Dim horizontalLeadAdjust = 1
                For Each c In labelAndControls(0).Controls
                    c.Location = New Point(labelAndControls(0).Label.Location.X + (labelAndControls(0).Label.Width + spacing) * horizontalLeadAdjust, labelAndControls(0).Label.Location.Y + verticalSpacingAdjustment)
                Next
            End If

            _lastPositionedControl = labelAndControls(0)

            For index = 1 To labelAndControls.Length - 1
                'If the labelAndControlSwitchable has controls set the label width to the labelColumnWidth
                If labelAndControls(index).Controls.Length > 0 Then
                    ' Rows with no controls keep their label's own width.
                    labelAndControls(index).Label.Width = labelColumnWidth
                End If

                ' Each row goes below the previous row's label (its Y plus its height plus
                ' spacing), not below that row's controls. A previous label at y = 30 with height
                ' 20 and spacing 6 puts this row at y = 56.
                labelAndControls(index).Label.Location = New Point(0 + _indentationAmount * labelAndControls(index).IndentNumber, _lastPositionedControl.Label.Location.Y + _lastPositionedControl.Label.Height + spacing)

                Dim prevFieldValue As Control = Nothing
                For Each c In labelAndControls(index).Controls
                    Dim adjustVertical = 0
                    'check if need to add vertical leading
                    If Not (TypeOf (c) Is DevComponents.DotNetBar.LabelX Or TypeOf (c) Is DevComponents.DotNetBar.Controls.CheckBoxX) Then
                        ' LabelX and CheckBoxX stay level with the label. Other controls move up 2
                        ' pixels, a MeasureLabel moves up 3 and a PictureBox moves up 4.
                        adjustVertical = verticalSpacingAdjustment
                        If TypeOf (c) Is Belderio.UI.MeasureLabel Then
                            adjustVertical = adjustVertical - 1
                        End If
                        If TypeOf (c) Is PictureBox Then
                            adjustVertical = adjustVertical - 2

                        End If
                    End If
                    Dim additionalXLeading = 0

                    ' A control that follows a measure text box gets 60 extra pixels of lead. So
                    ' does one that follows a measure combo box, unless it is a PictureBox. For
                    ' the first control prevFieldValue is Nothing, so neither test matches.
                    If TypeOf prevFieldValue Is Belderio.UI.MeasureInputTextBox Or (TypeOf prevFieldValue Is Belderio.UI.MeasureInputComboBox And Not (TypeOf c Is PictureBox)) Then
                        additionalXLeading = 60
                    End If

                    ' The first control starts one spacing past the label's right edge. Each later
                    ' control starts one spacing, plus any extra lead, past the previous control's
                    ' right edge.
                    If prevFieldValue Is Nothing Then
                        c.Location = New Point(labelAndControls(index).Label.Location.X + labelAndControls(index).Label.Width + spacing,
                                              labelAndControls(index).Label.Location.Y + adjustVertical)
                    Else
                        c.Location = New Point(prevFieldValue.Location.X + prevFieldValue.Width + spacing + additionalXLeading,
                                              labelAndControls(index).Label.Location.Y + adjustVertical)
                    End If

                    prevFieldValue = c
                Next

                ' After the loop this holds the bottom row, which LastPositionedControl returns.
                _lastPositionedControl = labelAndControls(index)
            Next
        End Sub

        Public Sub CreateAndAddDisclaimerLink(parentControl As Control, method As ISnowMeltMethod, fieldLabels() As Control, fieldValues() As Control)
            Dim lastFieldValue = fieldValues(fieldValues.Length - 1)
            Dim lastLabelHeight = fieldLabels(0).Height
            Dim disclaimerLink As New SnowMeltMethodDisclaimerLinkButton(method)
            parentControl.Controls.Add(disclaimerLink)
            ' The link is aligned with the last value's left edge and placed one row below it,
            ' using the first label's height and the standard field spacing.
            disclaimerLink.Location = New Point(lastFieldValue.Location.X,
                                                lastFieldValue.Location.Y + lastLabelHeight + SnowMeltLoadMethodControlsSettingsValues.FieldColumnSpacing)
        End Sub

        Public Sub CreateAndAddDisclaimerLink(parentControl As Control, method As ISnowMeltMethod, bottomPositionedControl As SnowMeltMethodUIPositioningControl)
            Dim lastLabelHeight = bottomPositionedControl.Label.Height
            Dim disclaimerLink As New SnowMeltMethodDisclaimerLinkButton(method)
            parentControl.Controls.Add(disclaimerLink)
            ' The x position comes from the row's first control, so the row needs at least one
            ' control. The y position is one label height plus field spacing below the row's
            ' label.
            disclaimerLink.Location = New Point(bottomPositionedControl.Controls(0).Location.X,
                                                bottomPositionedControl.Label.Location.Y + lastLabelHeight + SnowMeltLoadMethodControlsSettingsValues.FieldColumnSpacing)
        End Sub

        Public Function CreateAndAddHelpLink(parentControl As Control, method As ISnowMeltMethod, fieldLabels() As Control, fieldValues() As Control, helpTopic As String) As DevComponents.DotNetBar.LabelX
            Dim lastFieldValue = fieldValues(fieldValues.Length - 1)
            Dim lastLabelHeight = fieldLabels(0).Height
            ' The method ID goes into both the name and the Tag. No click handler is attached
            ' here; the label is returned to the caller.
            Dim helpLabel As New DevComponents.DotNetBar.LabelX With {.AutoSize = True, .Name = "HelpLink" & method.ID, .Text = "<a>Help?</a>", .Tag = method.ID, .Margin = New Padding(3, 5, 3, 3)}
            parentControl.Controls.Add(helpLabel)
            ' Right-aligns the link with the last value's right edge, shifted 5 pixels to the
            ' right, using the label's width after it has been added to the parent.
            helpLabel.Location = New Point(lastFieldValue.Location.X + lastFieldValue.Width - helpLabel.Width + 5,
                                                lastFieldValue.Location.Y + lastLabelHeight + SnowMeltLoadMethodControlsSettingsValues.FieldColumnSpacing)
            Return helpLabel
        End Function

        Public ReadOnly Property LastPositionedControl As SnowMeltMethodUIPositioningControl
            Get
                Return _lastPositionedControl
            End Get
        End Property

    End Class

    ''' <summary>
    ''' One row for the row-based PositionControls: a label, the controls placed after it from left
    ''' to right, and an indent level that is multiplied by the positioner's indentation amount.
    ''' </summary>
    Public Class SnowMeltMethodUIPositioningControl
        Public ReadOnly Property Label As Control
        Public ReadOnly Property Controls() As Control()
        Public ReadOnly Property IndentNumber As Integer

        Public Sub New(label As Control, controls() As Control, indentNumber As Integer)
            Me.Label = label
            Me.Controls = controls
            Me.IndentNumber = indentNumber
        End Sub

    End Class

End Namespace
