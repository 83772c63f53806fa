Imports System.ComponentModel

Namespace Belderio.UI

    ''' <summary>
    ''' A label that keeps its width and grows or shrinks in height so that all of its text,
    ''' wrapped to that width, is shown.
    ''' </summary>
    <DesignerCategory("Code")>
    Public Class AutoSizeHeightLabelX
        Inherits DevComponents.DotNetBar.LabelX

        Public Sub New()
            MyBase.New()
            WordWrap = True
        End Sub

        ''' <summary>
        ''' The height the text needs when wrapped to the label's width.
        ''' </summary>
        Public Function TextHeight() As Integer
            Dim width = Math.Max(1, ClientSize.Width - Padding.Horizontal)
            Dim size = TextRenderer.MeasureText(If(Text, String.Empty), Font, New Size(width, Integer.MaxValue), TextFormatFlags.WordBreak Or TextFormatFlags.TextBoxControl)
            Return size.Height + Padding.Vertical
        End Function

        Private Sub FitHeight()
            If String.IsNullOrEmpty(Text) Then Return
            Dim needed = TextHeight()
            If Height <> needed Then Height = needed
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            FitHeight()
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            FitHeight()
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            FitHeight()
        End Sub

    End Class

End Namespace
