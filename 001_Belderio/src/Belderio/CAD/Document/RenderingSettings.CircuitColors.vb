Namespace Belderio.CAD.Document

    Partial Public Class RenderingSettings

        ''' <summary>The colours circuits are given in turn (CircuitColorCount of them, then round again).</summary>
        Public Shared ReadOnly CircuitColors As Color() = {
            Color.Red, Color.Blue, Color.Green, Color.Magenta, Color.DarkOrange, Color.DarkCyan,
            Color.Purple, Color.Brown, Color.DeepPink, Color.DarkGoldenrod, Color.SteelBlue, Color.OliveDrab}

    End Class

End Namespace
