' Stands in for DevComponents DotNetBar (no registry serves it): super tooltips and balloon tips
' (kept per control and shown with a WinForms ToolTip) and the task dialog (a small modal form with
' header, markup text, an optional check box command and the buttons asked for).
Imports System.ComponentModel
Imports DevComponents.DotNetBar.Controls

Namespace DevComponents.DotNetBar

    ''' <summary>Content of a super tooltip: header, body, footer, images and colour.</summary>
    Public Class SuperTooltipInfo

        Public Sub New()
        End Sub

        Public Sub New(headerText As String, footerText As String, bodyText As String, bodyImage As Image, footerImage As Image, color As eTooltipColor)
            Me.HeaderText = headerText
            Me.FooterText = footerText
            Me.BodyText = bodyText
            Me.BodyImage = bodyImage
            Me.FooterImage = footerImage
            Me.Color = color
        End Sub

        Public Property HeaderText As String = ""
        Public Property FooterText As String = ""
        Public Property BodyText As String = ""
        Public Property BodyImage As Image
        Public Property FooterImage As Image
        Public Property Color As eTooltipColor
        Public Property CustomSize As Size
        Public Property HeaderVisible As Boolean = True
        Public Property FooterVisible As Boolean = True

        ''' <summary>The text shown: header, body and footer on their own lines.</summary>
        Public Function ToText() As String
            ' Images, Color, CustomSize and the header and footer visibility flags are not used,
            ' so the tooltip is plain text in a standard ToolTip in this stub; DotNetBar shows a
            ' styled window with header, body and footer images.
            Dim parts = {HeaderText, Markup.PlainText(BodyText), FooterText}.Where(Function(s) Not String.IsNullOrEmpty(s))
            Return String.Join(vbCrLf, parts)
        End Function
    End Class

    ''' <summary>Keeps a super tooltip per control and shows it on hover.</summary>
    <ProvideProperty("SuperTooltip", GetType(Control))>
    Public Class SuperTooltip
        Inherits Component
        Implements IExtenderProvider

        Private ReadOnly m_Infos As New Dictionary(Of Object, SuperTooltipInfo)
        Private ReadOnly m_ToolTip As New ToolTip

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property LicenseKey As String = ""
        Public Property CheckTooltipPosition As Boolean
        Public Property IgnoreFormActiveState As Boolean
        Public Property PositionBelowControl As Boolean = True
        Public Property ShowTooltipForFocusedControl As Boolean
        Public Property DefaultTooltipSettings As New SuperTooltipInfo

        ''' <summary>Milliseconds before the tooltip hides.</summary>
        Public Property DelayTooltipHideDuration As Integer
            Get
                Return m_ToolTip.AutoPopDelay
            End Get
            Set(value As Integer)
                If value > 0 Then m_ToolTip.AutoPopDelay = value
            End Set
        End Property

        ''' <summary>Milliseconds the tooltip is shown.</summary>
        Public Property TooltipDuration As Integer
            Get
                ' Both this property and DelayTooltipHideDuration read and write the same
                ' AutoPopDelay, so setting one replaces the other in this stub; in DotNetBar they
                ' are separate settings.
                Return m_ToolTip.AutoPopDelay \ 1000
            End Get
            Set(value As Integer)
                If value > 0 Then m_ToolTip.AutoPopDelay = value * 1000
            End Set
        End Property

        Public Function CanExtend(extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
            Return TypeOf extendee Is Control
        End Function

        ''' <summary>Sets (or with Nothing removes) the tooltip of a control or item.</summary>
        Public Sub SetSuperTooltip(target As Object, info As SuperTooltipInfo)
            If info Is Nothing Then
                m_Infos.Remove(target)
            Else
                m_Infos(target) = info
            End If
            Dim c = TryCast(target, Control)
            If c IsNot Nothing Then
                m_ToolTip.SetToolTip(c, If(info Is Nothing, Nothing, info.ToText()))
            ElseIf TypeOf target Is BaseItem Then
                CType(target, BaseItem).Tooltip = If(info Is Nothing, "", info.ToText())
            End If
        End Sub

        ''' <summary>The tooltip of a control or item, or Nothing.</summary>
        Public Function GetSuperTooltip(target As Object) As SuperTooltipInfo
            Dim info As SuperTooltipInfo = Nothing
            m_Infos.TryGetValue(target, info)
            Return info
        End Function

        ''' <summary>Shows the tooltip of a control at once.</summary>
        Public Sub ShowTooltip(target As Object)
            Dim c = TryCast(target, Control)
            Dim info = GetSuperTooltip(target)
            If c IsNot Nothing AndAlso info IsNot Nothing Then m_ToolTip.Show(info.ToText(), c, 0, c.Height, m_ToolTip.AutoPopDelay)
        End Sub

        ''' <summary>Hides the tooltip shown.</summary>
        Public Sub HideTooltip()
            For Each c In m_Infos.Keys.OfType(Of Control)()
                m_ToolTip.Hide(c)
            Next
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then m_ToolTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>Balloon tips per control, shown on hover with a balloon ToolTip.</summary>
    <ProvideProperty("BalloonText", GetType(Control)), ProvideProperty("BalloonCaption", GetType(Control))>
    Public Class BalloonTip
        Inherits Component
        Implements IExtenderProvider

        Private ReadOnly m_ToolTip As New ToolTip With {.IsBalloon = True}
        Private ReadOnly m_Texts As New Dictionary(Of Control, String)
        Private ReadOnly m_Captions As New Dictionary(Of Control, String)

        ''' <summary>
        ''' Style, AutoClose, AutoCloseTimeOut, Enabled and CaptionImage are only stored and change
        ''' nothing in this stub; in DotNetBar, setting Enabled to False stops balloons from
        ''' showing.
        ''' </summary>
        Public Property Style As eBallonStyle
        Public Property AutoClose As Boolean = True
        Public Property AutoCloseTimeOut As Integer
        Public Property Enabled As Boolean = True
        Public Property CaptionImage As Image

        Public Function CanExtend(extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
            Return TypeOf extendee Is Control
        End Function

        ''' <summary>Sets the balloon text of a control.</summary>
        Public Sub SetBalloonText(c As Control, text As String)
            m_Texts(c) = text
            m_ToolTip.SetToolTip(c, text)
        End Sub

        ''' <summary>The balloon text of a control.</summary>
        Public Function GetBalloonText(c As Control) As String
            Dim s As String = Nothing
            m_Texts.TryGetValue(c, s)
            Return s
        End Function

        ''' <summary>Sets the balloon caption of a control.</summary>
        Public Sub SetBalloonCaption(c As Control, caption As String)
            m_Captions(c) = caption
            ' The caption goes to the one ToolTipTitle shared by every control, so on hover each
            ' control shows the caption set last in this stub, while DotNetBar shows each
            ' control's own caption; ShowBalloon sets the control's own caption first.
            m_ToolTip.ToolTipTitle = caption
        End Sub

        ''' <summary>The balloon caption of a control.</summary>
        Public Function GetBalloonCaption(c As Control) As String
            Dim s As String = Nothing
            m_Captions.TryGetValue(c, s)
            Return s
        End Function

        ''' <summary>Shows the balloon of a control now.</summary>
        Public Sub ShowBalloon(c As Control)
            m_ToolTip.ToolTipTitle = GetBalloonCaption(c)
            m_ToolTip.Show(GetBalloonText(c), c, c.Width \ 2, c.Height)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then m_ToolTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>What a task dialog shows.</summary>
    Public Class TaskDialogInfo
        Public Property Title As String = ""
        Public Property Header As String = ""
        Public Property Text As String = ""
        Public Property FooterText As String = ""
        Public Property TaskDialogIcon As eTaskDialogIcon
        Public Property DialogButtons As eTaskDialogButton = eTaskDialogButton.Ok
        Public Property DefaultButton As eTaskDialogButton
        Public Property DialogColor As eTaskDialogBackgroundColor
        Public Property CheckBoxCommand As Command
        Public Property TopMost As Boolean
    End Class

    ''' <summary>A modal dialog with header, markup text, an optional check box and standard buttons.</summary>
    Public NotInheritable Class TaskDialog

        Private Sub New()
        End Sub

        ''' <summary>Raised when a link of the dialog text is clicked.</summary>
        Public Shared Event MarkupLinkClick As MarkupLinkClickEventHandler

        ''' <summary>Shows the dialog and returns the button that closed it.</summary>
        Public Shared Function Show(info As TaskDialogInfo) As eTaskDialogResult
            Return Show(Nothing, info)
        End Function

        ''' <summary>Shows the dialog over an owner and returns the button that closed it.</summary>
        Public Shared Function Show(owner As IWin32Window, info As TaskDialogInfo) As eTaskDialogResult
            Dim result = eTaskDialogResult.None
            Using f As New Form With {.Text = info.Title, .FormBorderStyle = FormBorderStyle.FixedDialog, .MinimizeBox = False, .MaximizeBox = False, .ShowInTaskbar = False, .StartPosition = FormStartPosition.CenterParent, .ClientSize = New Size(420, 200), .TopMost = info.TopMost}
                Dim header As New LabelX With {.Text = info.Header, .Font = New Font(SystemFonts.MessageBoxFont.FontFamily, 11, FontStyle.Bold), .Dock = DockStyle.Top, .Height = 32, .PaddingLeft = 8}
                Dim body As New LabelX With {.Text = info.Text, .WordWrap = True, .Dock = DockStyle.Fill, .TextLineAlignment = StringAlignment.Near, .PaddingLeft = 8, .PaddingRight = 8}
                AddHandler body.MarkupLinkClick, Sub(s, e) RaiseEvent MarkupLinkClick(s, e)
                Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36, .Padding = New Padding(4)}
                For Each pair In {New KeyValuePair(Of eTaskDialogButton, eTaskDialogResult)(eTaskDialogButton.Close, eTaskDialogResult.Close),
                                  New KeyValuePair(Of eTaskDialogButton, eTaskDialogResult)(eTaskDialogButton.Cancel, eTaskDialogResult.Cancel),
                                  New KeyValuePair(Of eTaskDialogButton, eTaskDialogResult)(eTaskDialogButton.No, eTaskDialogResult.No),
                                  New KeyValuePair(Of eTaskDialogButton, eTaskDialogResult)(eTaskDialogButton.Yes, eTaskDialogResult.Yes),
                                  New KeyValuePair(Of eTaskDialogButton, eTaskDialogResult)(eTaskDialogButton.Ok, eTaskDialogResult.Ok)}
                    If (info.DialogButtons And pair.Key) = 0 Then Continue For
                    Dim r = pair.Value
                    Dim b As New Button With {.Text = If(r = eTaskDialogResult.Ok, "OK", r.ToString())}
                    AddHandler b.Click, Sub()
                                            result = r
                                            f.DialogResult = DialogResult.OK
                                        End Sub
                    buttons.Controls.Add(b)
                    If pair.Key = info.DefaultButton OrElse (info.DefaultButton = eTaskDialogButton.None AndAlso r = eTaskDialogResult.Ok) Then f.AcceptButton = b
                    If r = eTaskDialogResult.Cancel OrElse r = eTaskDialogResult.Close Then f.CancelButton = b
                Next
                f.Controls.Add(body)
                If info.CheckBoxCommand IsNot Nothing Then
                    Dim cmd = info.CheckBoxCommand
                    Dim check As New CheckBoxX With {.Text = cmd.Text, .Checked = cmd.Checked, .Dock = DockStyle.Bottom, .Height = 24, .Padding = New Padding(8, 0, 0, 0)}
                    AddHandler check.CheckedChanged, Sub()
                                                         cmd.Checked = check.Checked
                                                         cmd.Execute(check)
                                                     End Sub
                    f.Controls.Add(check)
                End If
                f.Controls.Add(buttons)
                f.Controls.Add(header)
                f.ShowDialog(owner)
            End Using
            If result = eTaskDialogResult.None Then result = If((info.DialogButtons And eTaskDialogButton.Cancel) <> 0, eTaskDialogResult.Cancel, eTaskDialogResult.Close)
            Return result
        End Function
    End Class

End Namespace
