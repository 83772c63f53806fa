Imports System.ComponentModel
Imports Belderio.Units

Namespace Belderio.UI

    ''' <summary>
    ''' Shows a measure as text through its template: the value in the template's unit and format
    ''' followed by the unit symbol. Shows nothing for no value.
    ''' </summary>
    <DesignerCategory("Code")>
    Public Class MeasureLabel
        Inherits MeasureValueControl

        ' The label showing the text: a DotNetBar LabelX, the first child the property controls recolour.
        Private m_Label As DevComponents.DotNetBar.LabelX

        Public Sub New()
            MyBase.New()
            m_Label = New DevComponents.DotNetBar.LabelX With {.AutoSize = True, .Location = New Point(0, 0)}
            Controls.Add(m_Label)
            TabStop = False
        End Sub

        ''' <summary>The text shown.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overrides Property Text As String
            Get
                Return m_Label.Text
            End Get
            Set(value As String)
                m_Label.Text = value
            End Set
        End Property

        Protected Overrides Sub ShowValue()
            If m_Label Is Nothing Then Return
            Dim valueText = Me.ValueText
            m_Label.Text = If(valueText.Length = 0, String.Empty, (valueText & " " & UnitsText).TrimEnd)
            If AutoSize Then Size = m_Label.PreferredSize
        End Sub

        Public Overrides Function GetPreferredSize(proposedSize As Size) As Size
            Return m_Label.PreferredSize
        End Function

        Protected Overrides Sub OnForeColorChanged(e As EventArgs)
            MyBase.OnForeColorChanged(e)
            m_Label.ForeColor = ForeColor
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            m_Label.Font = Font
            ShowValue()
        End Sub

    End Class

End Namespace
