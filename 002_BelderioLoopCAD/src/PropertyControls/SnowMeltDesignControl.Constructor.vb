Namespace PropertyControls

    Partial Public Class SnowMeltDesignControl

        ''' <summary>Makes the control with the labels, page and panel its designer lays out.</summary>
        Public Sub New()
            InitializeComponent()
        End Sub

    End Class

End Namespace
