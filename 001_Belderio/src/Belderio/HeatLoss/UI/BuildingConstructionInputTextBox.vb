Imports System.ComponentModel
Imports Belderio.Units
Imports Belderio.HeatLoss

Namespace Belderio.Heatloss.UI
    ''' <summary>
    ''' Shows a construction (its name and R value) in a text box with a button beside it that
    ''' picks another. It can be bound to a construction property of an object: a pick is written
    ''' back to it.
    ''' </summary>
    <DesignerCategory("Code")>
    Public Class BuildingConstructionInputTextBox
        Inherits UserControl

        ''' <summary>Work to run after a construction is picked.</summary>
        Public Delegate Sub AfterWorkOperations()

#Region "Fields"
        Private WithEvents m_TextBox As TextBox
        Private WithEvents m_Button As Button
        Private m_Watermark As Label
        Private m_UnitsLabel As Label
        Private m_AdditionalLabel As Label
        Private m_Selected As BuildingConstruction
        Private m_StructureType As StructureConstructionTypes = StructureConstructionTypes.Undefined
        Private m_Template As IMeasureInputTemplate
        Private m_AllowEmpty As Boolean = True
        Private m_ShowUnits As Boolean = True
        Private m_WatermarkEnabled As Boolean
        Private m_BoundSource As Object
        Private m_BoundProperty As Reflection.PropertyInfo
        Private m_AfterConstructionSelectionOperations As AfterWorkOperations
#End Region

        ''' <summary>Raised when the button beside the box is clicked.</summary>
        Public Event ButtonClick As EventHandler
        ''' <summary>Raised when the construction shown changes.</summary>
        Public Event SelectedChanged As EventHandler

        Public Sub New()
            m_TextBox = New TextBox With {.Width = 200, .ReadOnly = True}
            m_Button = New Button With {.Text = "...", .Width = 24, .FlatStyle = FlatStyle.System}
            m_Watermark = New Label With {.AutoSize = False, .ForeColor = SystemColors.GrayText, .BackColor = SystemColors.Window, .Visible = False}
            m_UnitsLabel = New Label With {.AutoSize = True}
            m_AdditionalLabel = New Label With {.AutoSize = True, .Visible = False}
            m_TextBox.Controls.Add(m_Watermark)
            Controls.AddRange(New Control() {m_TextBox, m_Button, m_UnitsLabel, m_AdditionalLabel})
            LayoutParts()
        End Sub

#Region "Properties"
        ''' <summary>The construction shown.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Selected As BuildingConstruction
            Get
                Return m_Selected
            End Get
            Set(value As BuildingConstruction)
                m_Selected = value
                ShowSelected()
                RaiseEvent SelectedChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Kind of element the box picks constructions for.</summary>
        Public Property StructureType As StructureConstructionTypes
            Get
                Return m_StructureType
            End Get
            Set(value As StructureConstructionTypes)
                m_StructureType = value
            End Set
        End Property

        ''' <summary>Template the R value is shown through; Nothing shows the name only.</summary>
        <Browsable(False)>
        Public Property Template As IMeasureInputTemplate
            Get
                Return m_Template
            End Get
            Set(value As IMeasureInputTemplate)
                m_Template = value
                ShowSelected()
            End Set
        End Property

        ''' <summary>True where no construction is an acceptable value.</summary>
        Public Property AllowEmpty As Boolean
            Get
                Return m_AllowEmpty
            End Get
            Set(value As Boolean)
                m_AllowEmpty = value
            End Set
        End Property

        ''' <summary>Width of the text box part.</summary>
        Public Property TextBoxWidth As Integer
            Get
                Return m_TextBox.Width
            End Get
            Set(value As Integer)
                m_TextBox.Width = value
                LayoutParts()
            End Set
        End Property

        ''' <summary>True where the text cannot be typed in.</summary>
        Public Property TextBoxReadonly As Boolean
            Get
                Return m_TextBox.ReadOnly
            End Get
            Set(value As Boolean)
                m_TextBox.ReadOnly = value
            End Set
        End Property

        ''' <summary>Background colour of the text box.</summary>
        Public Property TextBoxBackColor As Color
            Get
                Return m_TextBox.BackColor
            End Get
            Set(value As Color)
                m_TextBox.BackColor = value
                m_Watermark.BackColor = value
            End Set
        End Property

        ''' <summary>True to show the pick button.</summary>
        Public Property ShowButton As Boolean
            Get
                Return m_Button.Visible
            End Get
            Set(value As Boolean)
                m_Button.Visible = value
                LayoutParts()
            End Set
        End Property

        ''' <summary>True to show the R value unit after the box.</summary>
        Public Property ShowUnits As Boolean
            Get
                Return m_ShowUnits
            End Get
            Set(value As Boolean)
                m_ShowUnits = value
                ShowSelected()
            End Set
        End Property

        ''' <summary>Text shown after the box; Nothing or empty for none.</summary>
        Public Property AdditionalText As String
            Get
                Return If(m_AdditionalLabel.Visible, m_AdditionalLabel.Text, Nothing)
            End Get
            Set(value As String)
                m_AdditionalLabel.Text = value
                m_AdditionalLabel.Visible = Not String.IsNullOrEmpty(value)
                LayoutParts()
            End Set
        End Property

        ''' <summary>Text shown greyed in the empty box.</summary>
        Public Property WaterMarkText As String
            Get
                Return m_Watermark.Text
            End Get
            Set(value As String)
                m_Watermark.Text = value
                ShowSelected()
            End Set
        End Property

        ''' <summary>True to show the watermark while no construction is set.</summary>
        Public Property WatermarkEnabled As Boolean
            Get
                Return m_WatermarkEnabled
            End Get
            Set(value As Boolean)
                m_WatermarkEnabled = value
                ShowSelected()
            End Set
        End Property

        ''' <summary>Colour of the watermark.</summary>
        Public Property WatermarkColor As Color
            Get
                Return m_Watermark.ForeColor
            End Get
            Set(value As Color)
                m_Watermark.ForeColor = value
            End Set
        End Property

        ''' <summary>Font of the watermark; Nothing for the box's font.</summary>
        Public Property WatermarkFont As Font
            Get
                Return m_Watermark.Font
            End Get
            Set(value As Font)
                m_Watermark.Font = If(value, m_TextBox.Font)
            End Set
        End Property

        ''' <summary>Work run after each construction picked with <see cref="SelectConstruction"/>.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property AfterConstructionSelectionOperations As AfterWorkOperations
            Get
                Return m_AfterConstructionSelectionOperations
            End Get
            Set(value As AfterWorkOperations)
                m_AfterConstructionSelectionOperations = value
            End Set
        End Property
#End Region

#Region "Binding"
        ''' <summary>
        ''' Shows the construction held by <paramref name="source"/>'s property and writes picks back to it.
        ''' </summary>
        Public Sub BindValue(source As Object, propertyName As String, template As IMeasureInputTemplate)
            If source Is Nothing Then Throw New ArgumentNullException(NameOf(source))
            ' The name is matched as Visual Basic and the form bindings match it: in any case ("value").
            Dim prop = source.GetType.GetProperty(propertyName, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
            If prop Is Nothing Then Throw New ArgumentException("'" & source.GetType.Name & "' has no property '" & propertyName & "'.", NameOf(propertyName))
            m_BoundSource = source
            m_BoundProperty = prop
            m_Template = template
            Selected = TryCast(prop.GetValue(source, Nothing), BuildingConstruction)
        End Sub

        ''' <summary>Shows the bound property's construction again.</summary>
        Public Sub Rebind()
            If m_BoundProperty IsNot Nothing Then Selected = TryCast(m_BoundProperty.GetValue(m_BoundSource, Nothing), BuildingConstruction)
        End Sub
#End Region

        ''' <summary>
        ''' Lets the user pick a construction for <see cref="StructureType"/> from the method's
        ''' choices. A pick is shown, written to the bound property and followed by
        ''' <see cref="AfterConstructionSelectionOperations"/>. Returns True where one was picked.
        ''' </summary>
        Public Function SelectConstruction(owner As IWin32Window, templates As Belderio.Units.Templates.UnitTemplates, controls As HeatlossConstructionSelectionControls, settingsPath As String) As Boolean
            If controls Is Nothing Then Throw New ArgumentNullException(NameOf(controls))
            Dim picked = controls.ShowSelectionDialog(owner, m_Selected, m_StructureType, settingsPath)
            If picked Is Nothing Then Return False
            If picked.StructureType = StructureConstructionTypes.Undefined Then picked.StructureType = m_StructureType
            Selected = picked
            If m_BoundProperty IsNot Nothing AndAlso m_BoundProperty.CanWrite Then m_BoundProperty.SetValue(m_BoundSource, picked, Nothing)
            m_AfterConstructionSelectionOperations?.Invoke()
            Return True
        End Function

#Region "Layout and display"
        Private Sub ShowSelected()
            If m_TextBox Is Nothing Then Return
            If m_Selected Is Nothing Then
                m_TextBox.Text = ""
                m_UnitsLabel.Text = ""
            Else
                Dim text = If(m_Selected.Name, "")
                If m_Template IsNot Nothing AndAlso m_Selected.Rv IsNot Nothing Then
                    text &= If(text.Length > 0, " - ", "") & m_Template.Format(m_Selected.Rv)
                    m_UnitsLabel.Text = If(m_ShowUnits, m_Template.UnitsText, "")
                Else
                    m_UnitsLabel.Text = ""
                End If
                m_TextBox.Text = text
            End If
            m_Watermark.Visible = m_WatermarkEnabled AndAlso m_TextBox.Text.Length = 0 AndAlso Not String.IsNullOrEmpty(m_Watermark.Text)
            LayoutParts()
        End Sub

        Private Sub LayoutParts()
            If m_TextBox Is Nothing Then Return
            Dim x = m_TextBox.Width
            m_Watermark.Bounds = New Rectangle(1, 1, Math.Max(0, m_TextBox.ClientSize.Width - 2), Math.Max(0, m_TextBox.ClientSize.Height - 2))
            If m_Button.Visible Then
                m_Button.SetBounds(x + 2, 0, m_Button.Width, m_TextBox.Height)
                x += m_Button.Width + 2
            End If
            m_UnitsLabel.Location = New Point(x + 3, 3)
            If m_UnitsLabel.Text.Length > 0 Then x += m_UnitsLabel.Width + 3
            m_AdditionalLabel.Location = New Point(x + 3, 3)
        End Sub

        Public Overrides Function GetPreferredSize(proposedSize As Size) As Size
            Dim w = m_TextBox.Width
            If m_Button.Visible Then w += m_Button.Width + 2
            If m_UnitsLabel.Text.Length > 0 Then w += m_UnitsLabel.PreferredWidth + 3
            If m_AdditionalLabel.Visible Then w += m_AdditionalLabel.PreferredWidth + 3
            Return New Size(w, m_TextBox.Height)
        End Function

        Private Sub m_Button_Click(sender As Object, e As EventArgs) Handles m_Button.Click
            RaiseEvent ButtonClick(Me, e)
        End Sub
#End Region
    End Class
End Namespace
