Namespace PropertyControls.SnowMeltLoadCalculation
Partial Public Class SnowMeltMethodDisclaimerLinkButton

    Private _method As ISnowMeltMethod

    ''' <summary>
    ''' _method stays Nothing here, so clicking shows no message box. The name becomes just
    ''' "DisclaimerLink".
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        setControlProperties(String.Empty, String.Empty)
    End Sub

    Public Sub New(method As ISnowMeltMethod)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _method = method
        setControlProperties(_method.Name, _method.ID)
    End Sub

    Private Sub setControlProperties(methodName As String, methodID As String)
        If Not String.IsNullOrEmpty(methodName) Then methodName &= " "
        Me.AutoSize = True
        Me.BackgroundStyle.Class = ""
        Me.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        ' Name and Tag carry the method ID so links for different methods on one parent can be
        ' told apart.
        Me.Name = "DisclaimerLink" & methodID
        Me.Text = "<a>Disclaimer</a>"
        Me.Tag = methodID
        Me.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        AddHandler Me.Click, AddressOf SnowMeltMethodDisclaimerLinkButton_Click
    End Sub

    Private Sub SnowMeltMethodDisclaimerLinkButton_Click(sender As Object, e As EventArgs)
        If _method IsNot Nothing Then MsgBox(_method.Disclaimer, MsgBoxStyle.Information, "Disclaimer")
    End Sub

End Class
End Namespace
