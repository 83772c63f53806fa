' Stands in for DevComponents DotNetBar (no registry serves it): DevComponents.Editors, the combo
' entries, button settings and the integer and double input boxes (a text box that parses, keeps the
' value in range, steps it with the arrow keys and formats it with DisplayFormat).
Imports System.ComponentModel
Imports System.Globalization
Imports DevComponents.DotNetBar

Namespace DevComponents.Editors

    ''' <summary>An entry of a combo box: text, value, image.</summary>
    Public Class ComboItem
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        Public Property Text As String = ""
        Public Property Value As Object
        Public Property Tag As Object
        Public Property Image As Image
        Public Property ImageIndex As Integer = -1
        Public Property ForeColor As Color = Color.Empty
        Public Property FontStyle As FontStyle
        Public Property TextAlignment As StringAlignment
        Public Property TextLineAlignment As StringAlignment
        Public Property IsSeparator As Boolean

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    ''' <summary>Settings of a button of an input control; Changed is raised when one is set.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class InputButtonSettings

        Private m_Visible As Boolean
        Private m_Text As String = ""
        Private m_Enabled As Boolean = True
        Private m_Image As Image

        ''' <summary>Raised when a setting changes.</summary>
        Public Event Changed As EventHandler

        Public Property Shortcut As eShortcut
        Public Property Tooltip As String = ""
        Public Property DisplayPosition As Integer

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                m_Visible = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Text As String
            Get
                Return m_Text
            End Get
            Set(value As String)
                m_Text = If(value, "")
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return m_Enabled
            End Get
            Set(value As Boolean)
                m_Enabled = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Image As Image
            Get
                Return m_Image
            End Get
            Set(value As Image)
                m_Image = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    ''' <summary>Base of IntegerInput and DoubleInput: a text box holding a number within MinValue..MaxValue.</summary>
    <ToolboxItem(False)>
    Public MustInherit Class NumericInputBase
        Inherits TextBox
        Implements ISupportInitialize

#Region "Fields"
        Private m_Value As Double
        Private m_IsEmpty As Boolean
        Private m_DisplayFormat As String = ""
        Private m_Updating As Boolean
        Private ReadOnly m_ButtonFreeText As New InputButtonSettings
        Private m_HorizontalAlignment As eHorizontalAlignment = eHorizontalAlignment.Right
#End Region

        ''' <summary>Raised when the value changes.</summary>
        Public Event ValueChanged As EventHandler

        Public Sub New()
            TextAlign = HorizontalAlignment.Right
            AddHandler m_ButtonFreeText.Changed, Sub() Me.ReadOnly = Not m_ButtonFreeText.Visible AndAlso Me.ReadOnly
        End Sub

        Public Property BackgroundStyle As New ElementStyle
        ''' <summary>
        ''' Nothing in this class reads ShowUpDown, WatermarkText or the ButtonClear, ButtonCustom
        ''' and ButtonDropDown settings below. So this stub draws no up-down buttons, watermark or
        ''' input buttons, unlike DotNetBar, whose input boxes show them when these are set.
        ''' </summary>
        Public Property ShowUpDown As Boolean
        Public Property AllowEmptyState As Boolean = True
        Public Property WatermarkText As String = ""
        Public Property FreeTextEntryMode As Boolean
        Public Property LockUpdateChecked As Boolean
        Public Property ButtonClear As New InputButtonSettings
        Public Property ButtonCustom As New InputButtonSettings
        Public Property ButtonDropDown As New InputButtonSettings

        ''' <summary>Whether typing into the box is refused.</summary>
        Public Property IsInputReadOnly As Boolean
            Get
                Return Me.ReadOnly
            End Get
            Set(value As Boolean)
                Me.ReadOnly = value
            End Set
        End Property

        ''' <summary>Settings of the free text button.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ButtonFreeText As InputButtonSettings
            Get
                Return m_ButtonFreeText
            End Get
        End Property

        ''' <summary>Alignment of the number in the box.</summary>
        Public Property InputHorizontalAlignment As eHorizontalAlignment
            Get
                Return m_HorizontalAlignment
            End Get
            Set(value As eHorizontalAlignment)
                m_HorizontalAlignment = value
                TextAlign = If(value = eHorizontalAlignment.Left, HorizontalAlignment.Left, If(value = eHorizontalAlignment.Center, HorizontalAlignment.Center, HorizontalAlignment.Right))
            End Set
        End Property

        ''' <summary>.NET format of the number shown.</summary>
        Public Property DisplayFormat As String
            Get
                Return m_DisplayFormat
            End Get
            Set(value As String)
                m_DisplayFormat = If(value, "")
                ShowValue()
            End Set
        End Property

        ''' <summary>True when the box holds no value.</summary>
        Public Property IsEmpty As Boolean
            Get
                Return m_IsEmpty
            End Get
            Set(value As Boolean)
                If value = m_IsEmpty Then Return
                m_IsEmpty = value
                ShowValue()
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The value, or Nothing when empty.</summary>
        Public Property ValueObject As Object
            Get
                If m_IsEmpty Then Return Nothing
                Return Box(m_Value)
            End Get
            Set(value As Object)
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    IsEmpty = True
                Else
                    SetValue(Convert.ToDouble(value, CultureInfo.InvariantCulture))
                End If
            End Set
        End Property

        ''' <summary>The text shown; text set in code is taken as the value, as a typed entry is.</summary>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                If Not m_Updating Then Commit(True)
            End Set
        End Property

        ''' <summary>Smallest value, as a double.</summary>
        Protected MustOverride ReadOnly Property Low As Double
        ''' <summary>Largest value, as a double.</summary>
        Protected MustOverride ReadOnly Property High As Double
        ''' <summary>Step of the arrow keys, as a double.</summary>
        Protected MustOverride ReadOnly Property [Step] As Double
        ''' <summary>Rounds a number to the value type.</summary>
        Protected MustOverride Function Normalize(v As Double) As Double
        ''' <summary>Boxes a number as the value type.</summary>
        Protected MustOverride Function Box(v As Double) As Object

        ''' <summary>The value as a double.</summary>
        Protected ReadOnly Property RawValue As Double
            Get
                Return m_Value
            End Get
        End Property

        ''' <summary>Sets the value, within MinValue..MaxValue unless inRange is False; raises ValueChanged when it changes.</summary>
        Protected Sub SetValue(v As Double, Optional inRange As Boolean = True)
            v = Normalize(If(inRange, Math.Max(Low, Math.Min(High, v)), v))
            Dim changed = v <> m_Value OrElse m_IsEmpty
            m_Value = v
            m_IsEmpty = False
            If Not Focused OrElse Not m_Updating Then ShowValue()
            If changed Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Clamps the value again after MinValue or MaxValue changed.</summary>
        Protected Sub RangeChanged()
            If Not m_IsEmpty AndAlso (m_Value < Low OrElse m_Value > High) Then SetValue(m_Value)
        End Sub

        Private Sub ShowValue()
            m_Updating = True
            Try
                If m_IsEmpty Then
                    Text = ""
                Else
                    Text = If(m_DisplayFormat = "", Box(m_Value).ToString(), CType(Box(m_Value), IFormattable).ToString(m_DisplayFormat, CultureInfo.CurrentCulture))
                End If
            Finally
                m_Updating = False
            End Try
        End Sub

        ''' <summary>
        ''' Takes the typed text as the value; text that is not a number, or a number outside
        ''' MinValue..MaxValue, restores the value. Text set in code (fromCode) is the program's own
        ''' value, taken as it stands.
        ''' </summary>
        Private Sub Commit(Optional fromCode As Boolean = False)
            Dim s = Text.Trim()
            If s = "" AndAlso AllowEmptyState Then
                IsEmpty = True
                Return
            End If
            Dim d As Double
            Dim digits = New String(s.Where(Function(c) Char.IsDigit(c) OrElse c = "-"c OrElse c = "+"c OrElse c = "e"c OrElse c = "E"c OrElse CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator.Contains(c)).ToArray())
            If Double.TryParse(s, NumberStyles.Any, CultureInfo.CurrentCulture, d) OrElse Double.TryParse(digits, NumberStyles.Any, CultureInfo.CurrentCulture, d) Then
                If fromCode OrElse (d >= Low AndAlso d <= High) Then SetValue(d, Not fromCode)
            End If
            ShowValue()
        End Sub

        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            Commit()
            MyBase.OnValidating(e)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down Then
                Commit()
                SetValue(m_Value + If(e.KeyCode = Keys.Up, [Step], -[Step]))
                e.Handled = True
            ElseIf e.KeyCode = Keys.Enter Then
                Commit()
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If Not m_IsEmpty Then ShowValue()
        End Sub
    End Class

    ''' <summary>An integer input box.</summary>
    Public Class IntegerInput
        Inherits NumericInputBase

        Private m_MinValue As Integer = Integer.MinValue
        Private m_MaxValue As Integer = Integer.MaxValue

        Public Sub New()
            SetValue(0)
        End Sub

        Public Property Increment As Integer = 1

        Public Property MinValue As Integer
            Get
                Return m_MinValue
            End Get
            Set(value As Integer)
                m_MinValue = value
                RangeChanged()
            End Set
        End Property

        Public Property MaxValue As Integer
            Get
                Return m_MaxValue
            End Get
            Set(value As Integer)
                m_MaxValue = value
                RangeChanged()
            End Set
        End Property

        ''' <summary>The value, kept within MinValue..MaxValue.</summary>
        Public Property Value As Integer
            Get
                Return CInt(RawValue)
            End Get
            Set(v As Integer)
                SetValue(v)
            End Set
        End Property

        Protected Overrides ReadOnly Property Low As Double
            Get
                Return m_MinValue
            End Get
        End Property

        Protected Overrides ReadOnly Property High As Double
            Get
                Return m_MaxValue
            End Get
        End Property

        Protected Overrides ReadOnly Property [Step] As Double
            Get
                Return Increment
            End Get
        End Property

        Protected Overrides Function Normalize(v As Double) As Double
            Return Math.Round(v)
        End Function

        Protected Overrides Function Box(v As Double) As Object
            Return CInt(v)
        End Function
    End Class

    ''' <summary>A double input box.</summary>
    Public Class DoubleInput
        Inherits NumericInputBase

        Private m_MinValue As Double = Double.MinValue
        Private m_MaxValue As Double = Double.MaxValue

        Public Sub New()
            SetValue(0)
        End Sub

        Public Property Increment As Double = 1

        Public Property MinValue As Double
            Get
                Return m_MinValue
            End Get
            Set(value As Double)
                m_MinValue = value
                RangeChanged()
            End Set
        End Property

        Public Property MaxValue As Double
            Get
                Return m_MaxValue
            End Get
            Set(value As Double)
                m_MaxValue = value
                RangeChanged()
            End Set
        End Property

        ''' <summary>The value, kept within MinValue..MaxValue.</summary>
        Public Property Value As Double
            Get
                Return RawValue
            End Get
            Set(v As Double)
                SetValue(v)
            End Set
        End Property

        Protected Overrides ReadOnly Property Low As Double
            Get
                Return m_MinValue
            End Get
        End Property

        Protected Overrides ReadOnly Property High As Double
            Get
                Return m_MaxValue
            End Get
        End Property

        Protected Overrides ReadOnly Property [Step] As Double
            Get
                Return Increment
            End Get
        End Property

        Protected Overrides Function Normalize(v As Double) As Double
            Return v
        End Function

        Protected Overrides Function Box(v As Double) As Object
            Return v
        End Function
    End Class

End Namespace
