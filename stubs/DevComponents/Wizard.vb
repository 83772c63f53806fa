' Stands in for DevComponents DotNetBar (no registry serves it): the Wizard control and its pages.
' The wizard shows one page at a time between a header (title, description, image) and a footer of
' Back, Next, Finish, Cancel and Help buttons, and steps through WizardPages raising its events.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar

    ''' <summary>Where a page change comes from.</summary>
    Public Enum eWizardPageChangeSource
        BackButton
        NextButton
        Code
    End Enum

    ''' <summary>Enabled state of a wizard button for a page.</summary>
    Public Enum eWizardButtonState
        [Auto]
        [True]
        [False]
    End Enum

    ''' <summary>Arguments of a page change that can be cancelled or redirected.</summary>
    Public Class WizardCancelPageChangeEventArgs
        Inherits CancelEventArgs

        Public Sub New(newPage As WizardPage, oldPage As WizardPage, source As eWizardPageChangeSource)
            Me.NewPage = newPage
            Me.OldPage = oldPage
            Me.PageChangeSource = source
        End Sub

        Public Property NewPage As WizardPage
        Public ReadOnly Property OldPage As WizardPage
        Public ReadOnly Property PageChangeSource As eWizardPageChangeSource
    End Class

    ''' <summary>Arguments of a page change that happened.</summary>
    Public Class WizardPageChangeEventArgs
        Inherits EventArgs

        Public Sub New(newPage As WizardPage, oldPage As WizardPage, source As eWizardPageChangeSource)
            Me.NewPage = newPage
            Me.OldPage = oldPage
            Me.PageChangeSource = source
        End Sub

        Public ReadOnly Property NewPage As WizardPage
        Public ReadOnly Property OldPage As WizardPage
        Public ReadOnly Property PageChangeSource As eWizardPageChangeSource
    End Class

    Public Delegate Sub WizardCancelPageChangeEventHandler(sender As Object, e As WizardCancelPageChangeEventArgs)
    Public Delegate Sub WizardPageChangeEventHandler(sender As Object, e As WizardPageChangeEventArgs)

    ''' <summary>A page of a Wizard: a panel with a title and description.</summary>
    <ToolboxItem(False)>
    Public Class WizardPage
        Inherits Panel

        ''' <summary>Raised before the page is shown; Cancel keeps the current page.</summary>
        Public Event BeforePageDisplayed As WizardCancelPageChangeEventHandler
        ''' <summary>Raised after the page is shown.</summary>
        Public Event AfterPageDisplayed As WizardPageChangeEventHandler
        ''' <summary>Raised before the page is left; Cancel keeps it.</summary>
        Public Event BeforePageHidden As WizardCancelPageChangeEventHandler
        ''' <summary>Raised when Next is clicked on this page; Cancel stays.</summary>
        Public Event NextButtonClick As CancelEventHandler
        ''' <summary>Raised when Back is clicked on this page; Cancel stays.</summary>
        Public Event BackButtonClick As CancelEventHandler
        ''' <summary>Raised when Finish is clicked on this page; Cancel stays.</summary>
        Public Event FinishButtonClick As CancelEventHandler
        ''' <summary>Raised when Cancel is clicked on this page; Cancel stays.</summary>
        Public Event CancelButtonClick As CancelEventHandler

        Public Property PageTitle As String = ""
        Public Property PageDescription As String = ""
        Public Property PageHeaderImage As Image
        Public Property InteriorPage As Boolean = True
        Public Property AntiAlias As Boolean
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public Property DialogResult As DialogResult
        Public Property Style As New ElementStyle
        Public Property StyleMouseDown As New ElementStyle
        Public Property StyleMouseOver As New ElementStyle
        Public Property NextButtonEnabled As eWizardButtonState
        Public Property BackButtonEnabled As eWizardButtonState
        Public Property FinishButtonEnabled As eWizardButtonState
        Public Property CancelButtonEnabled As eWizardButtonState
        ''' <summary>
        ''' The stub reads only the four Enabled states when it sets its buttons, and keeps these
        ''' three Visible states without using them, so a page shows Help, Next and Back whatever
        ''' they hold. In DotNetBar these page states decide whether the wizard shows those buttons
        ''' while the page is active.
        ''' </summary>
        Public Property HelpButtonVisible As eWizardButtonState
        Public Property NextButtonVisible As eWizardButtonState
        Public Property BackButtonVisible As eWizardButtonState

        Friend Sub RaiseBeforeDisplayed(e As WizardCancelPageChangeEventArgs)
            RaiseEvent BeforePageDisplayed(Me, e)
        End Sub

        Friend Sub RaiseAfterDisplayed(e As WizardPageChangeEventArgs)
            RaiseEvent AfterPageDisplayed(Me, e)
        End Sub

        Friend Sub RaiseBeforeHidden(e As WizardCancelPageChangeEventArgs)
            RaiseEvent BeforePageHidden(Me, e)
        End Sub

        Friend Sub RaiseButton(button As eWizardButton, e As CancelEventArgs)
            Select Case button
                Case eWizardButton.Next : RaiseEvent NextButtonClick(Me, e)
                Case eWizardButton.Back : RaiseEvent BackButtonClick(Me, e)
                Case eWizardButton.Finish : RaiseEvent FinishButtonClick(Me, e)
                Case eWizardButton.Cancel : RaiseEvent CancelButtonClick(Me, e)
            End Select
        End Sub

        Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            Style.Paint(e.Graphics, ClientRectangle)
        End Sub
    End Class

    ''' <summary>The buttons of a Wizard.</summary>
    Public Enum eWizardButton
        Back
        [Next]
        Finish
        Cancel
        Help
    End Enum

    ''' <summary>The pages of a Wizard, in order.</summary>
    Public Class WizardPageCollection
        Inherits CollectionBase

        Private ReadOnly m_Owner As Wizard

        Friend Sub New(owner As Wizard)
            m_Owner = owner
        End Sub

        ''' <summary>Adds a page at the end.</summary>
        Public Function Add(page As WizardPage) As Integer
            Return List.Add(page)
        End Function

        ''' <summary>Adds pages in order.</summary>
        Public Sub AddRange(pages As WizardPage())
            For Each p In pages
                List.Add(p)
            Next
        End Sub

        ''' <summary>Inserts a page.</summary>
        Public Sub Insert(index As Integer, page As WizardPage)
            List.Insert(index, page)
        End Sub

        ''' <summary>Removes a page.</summary>
        Public Sub Remove(page As WizardPage)
            If List.Contains(page) Then List.Remove(page)
        End Sub

        ''' <summary>True when the page is held.</summary>
        Public Function Contains(page As WizardPage) As Boolean
            Return List.Contains(page)
        End Function

        ''' <summary>Index of a page, -1 if absent.</summary>
        Public Function IndexOf(page As WizardPage) As Integer
            Return List.IndexOf(page)
        End Function

        ''' <summary>The page at an index.</summary>
        Default Public ReadOnly Property Item(index As Integer) As WizardPage
            Get
                Return CType(List(index), WizardPage)
            End Get
        End Property

        Protected Overrides Sub OnInsertComplete(index As Integer, value As Object)
            m_Owner.PageAdded(CType(value, WizardPage))
        End Sub

        Protected Overrides Sub OnRemoveComplete(index As Integer, value As Object)
            m_Owner.PageRemoved(index, CType(value, WizardPage))
        End Sub

        Protected Overrides Sub OnClear()
            For Each p As WizardPage In InnerList.Cast(Of WizardPage)().ToList()
                m_Owner.PageRemoved(InnerList.IndexOf(p), p)
            Next
        End Sub
    End Class

    ''' <summary>A wizard: header, one page at a time, and a footer of Back/Next/Finish/Cancel/Help buttons.</summary>
    Public Class Wizard
        Inherits UserControl

#Region "Fields"
        Private ReadOnly m_Pages As WizardPageCollection
        Private ReadOnly m_Header As New Panel With {.Dock = DockStyle.Top, .Height = 60}
        Private ReadOnly m_Footer As New Panel With {.Dock = DockStyle.Bottom, .Height = 44}
        Private ReadOnly m_Body As New Panel With {.Dock = DockStyle.Fill}
        Private ReadOnly m_Back As New Button With {.Text = "< Back"}
        Private ReadOnly m_Next As New Button With {.Text = "Next >"}
        Private ReadOnly m_Finish As New Button With {.Text = "Finish"}
        Private ReadOnly m_Cancel As New Button With {.Text = "Cancel"}
        Private ReadOnly m_Help As New Button With {.Text = "Help"}
        Private m_Selected As WizardPage
        ' While Back or Next raises its click events: where the shown page stood when a handler
        ' removed it (-1 while it stays), so that the step is taken once, from there.
        Private m_Clicking As Boolean
        Private m_SelectedRemovedAt As Integer = -1
        Private m_HeaderImage As Image
        Private m_FormAcceptButton As eWizardFormAcceptButton = eWizardFormAcceptButton.FinishAndNext
#End Region

#Region "Events"
        ''' <summary>Raised when Next is clicked; Cancel stays on the page.</summary>
        Public Event NextButtonClick As CancelEventHandler
        ''' <summary>Raised when Back is clicked; Cancel stays on the page.</summary>
        Public Event BackButtonClick As CancelEventHandler
        ''' <summary>Raised when Finish is clicked.</summary>
        Public Event FinishButtonClick As CancelEventHandler
        ''' <summary>Raised when Cancel is clicked; unless cancelled the form closes with DialogResult.Cancel.</summary>
        Public Event CancelButtonClick As CancelEventHandler
        ''' <summary>Raised when Help is clicked.</summary>
        Public Event HelpButtonClick As CancelEventHandler
        ''' <summary>Raised before the page changes; Cancel keeps it, NewPage redirects it.</summary>
        Public Event WizardPageChanging As WizardCancelPageChangeEventHandler
        ''' <summary>Raised after the page changed.</summary>
        Public Event WizardPageChanged As WizardPageChangeEventHandler
#End Region

        Public Sub New()
            m_Pages = New WizardPageCollection(Me)
            Controls.Add(m_Body)
            Controls.Add(m_Header)
            Controls.Add(m_Footer)
            For Each b In {m_Help, m_Back, m_Next, m_Finish, m_Cancel}
                b.Size = New Size(75, 23)
                m_Footer.Controls.Add(b)
            Next
            ' On each layout of the footer (not only its resizing): the form's scaling sizes the buttons after the footer.
            AddHandler m_Footer.Layout, Sub() LayoutButtons()
            AddHandler m_Footer.Paint, Sub(s, e) FooterStyle.Paint(e.Graphics, m_Footer.ClientRectangle)
            AddHandler m_Header.Paint, AddressOf Header_Paint
            AddHandler m_Header.Resize, Sub() m_Header.Invalidate()
            AddHandler m_Back.Click, Sub() NavigateBack()
            AddHandler m_Next.Click, Sub() NavigateNext()
            AddHandler m_Finish.Click, Sub() ClickButton(eWizardButton.Finish)
            AddHandler m_Cancel.Click, Sub() ClickButton(eWizardButton.Cancel)
            AddHandler m_Help.Click, Sub() ClickButton(eWizardButton.Help)
            LayoutButtons()
        End Sub

#Region "Properties"
        Public Property LicenseKey As String = ""
        Public Property HeaderStyle As New ElementStyle
        Public Property FooterStyle As New ElementStyle
        Public Property HeaderCaptionFont As Font
        Public Property HeaderDescriptionFont As Font
        Public Property HeaderDescriptionIndent As Integer = 16
        Public Property HeaderImageSize As Size = New Size(48, 48)
        Public Property HeaderImageAlignment As Integer
        Public Property ButtonStyle As Integer

        ''' <summary>The pages, in order.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property WizardPages As WizardPageCollection
            Get
                Return m_Pages
            End Get
        End Property

        ''' <summary>The page shown.</summary>
        Public Property SelectedPage As WizardPage
            Get
                Return m_Selected
            End Get
            Set(value As WizardPage)
                ChangePage(value, eWizardPageChangeSource.Code)
            End Set
        End Property

        ''' <summary>Index of the page shown.</summary>
        Public Property SelectedPageIndex As Integer
            Get
                Return m_Pages.IndexOf(m_Selected)
            End Get
            Set(value As Integer)
                If value >= 0 AndAlso value < m_Pages.Count Then SelectedPage = m_Pages(value)
            End Set
        End Property

        ''' <summary>Image at the right of the header.</summary>
        Public Property HeaderImage As Image
            Get
                Return m_HeaderImage
            End Get
            Set(value As Image)
                m_HeaderImage = value
                m_Header.Invalidate()
            End Set
        End Property

        Public Property HeaderHeight As Integer
            Get
                Return m_Header.Height
            End Get
            Set(value As Integer)
                m_Header.Height = value
            End Set
        End Property

        Public Property FooterHeight As Integer
            Get
                Return m_Footer.Height
            End Get
            Set(value As Integer)
                m_Footer.Height = value
            End Set
        End Property

        Public Property BackButtonText As String
            Get
                Return m_Back.Text
            End Get
            Set(value As String)
                m_Back.Text = value
            End Set
        End Property

        Public Property NextButtonText As String
            Get
                Return m_Next.Text
            End Get
            Set(value As String)
                m_Next.Text = value
            End Set
        End Property

        Public Property FinishButtonText As String
            Get
                Return m_Finish.Text
            End Get
            Set(value As String)
                m_Finish.Text = value
            End Set
        End Property

        Public Property CancelButtonText As String
            Get
                Return m_Cancel.Text
            End Get
            Set(value As String)
                m_Cancel.Text = value
            End Set
        End Property

        Public Property HelpButtonText As String
            Get
                Return m_Help.Text
            End Get
            Set(value As String)
                m_Help.Text = value
            End Set
        End Property

        Public Property HelpButtonVisible As Boolean
            Get
                Return m_Help.Visible
            End Get
            Set(value As Boolean)
                m_Help.Visible = value
                LayoutButtons()
            End Set
        End Property

        Public Property BackButtonTabIndex As Integer
            Get
                Return m_Back.TabIndex
            End Get
            Set(value As Integer)
                m_Back.TabIndex = value
            End Set
        End Property

        Public Property NextButtonTabIndex As Integer
            Get
                Return m_Next.TabIndex
            End Get
            Set(value As Integer)
                m_Next.TabIndex = value
            End Set
        End Property

        Public Property FinishButtonTabIndex As Integer
            Get
                Return m_Finish.TabIndex
            End Get
            Set(value As Integer)
                m_Finish.TabIndex = value
            End Set
        End Property

        Public Property CancelButtonTabIndex As Integer
            Get
                Return m_Cancel.TabIndex
            End Get
            Set(value As Integer)
                m_Cancel.TabIndex = value
            End Set
        End Property

        Public Property HelpButtonTabIndex As Integer
            Get
                Return m_Help.TabIndex
            End Get
            Set(value As Integer)
                m_Help.TabIndex = value
            End Set
        End Property

        ''' <summary>Which button the parent form's Enter key clicks.</summary>
        Public Property FormAcceptButton As eWizardFormAcceptButton
            Get
                Return m_FormAcceptButton
            End Get
            Set(value As eWizardFormAcceptButton)
                m_FormAcceptButton = value
                UpdateButtons()
            End Set
        End Property
#End Region

#Region "Navigation"
        ''' <summary>Goes to the next page unless a NextButtonClick handler cancels it.</summary>
        Public Sub NavigateNext()
            Navigate(eWizardButton.Next, eWizardPageChangeSource.NextButton)
        End Sub

        ''' <summary>Goes to the previous page unless a BackButtonClick handler cancels it.</summary>
        Public Sub NavigateBack()
            Navigate(eWizardButton.Back, eWizardPageChangeSource.BackButton)
        End Sub

        ''' <summary>
        ''' Raises button's click events, then steps one page on or back from the page shown. Its
        ''' handlers may remove and add pages: a removed shown page is stepped from where it stood.
        ''' </summary>
        Private Sub Navigate(button As eWizardButton, source As eWizardPageChangeSource)
            m_SelectedRemovedAt = -1
            m_Clicking = True
            Dim clicked As Boolean
            Try
                clicked = ClickButton(button)
            Finally
                m_Clicking = False
            End Try
            Dim target As Integer
            If m_Selected Is Nothing AndAlso m_SelectedRemovedAt >= 0 Then
                ' The pages after the removed one moved up into its place.
                target = If(Not clicked, m_SelectedRemovedAt, If(button = eWizardButton.Back, m_SelectedRemovedAt - 1, m_SelectedRemovedAt))
                target = Math.Max(0, Math.Min(target, m_Pages.Count - 1))
                source = If(clicked, source, eWizardPageChangeSource.Code)
            ElseIf clicked Then
                target = m_Pages.IndexOf(m_Selected) + If(button = eWizardButton.Back, -1, 1)
            Else
                Return
            End If
            If target >= 0 AndAlso target < m_Pages.Count Then ChangePage(m_Pages(target), source)
        End Sub

        ''' <summary>Raises the events of a button; returns False when a handler cancelled.</summary>
        Private Function ClickButton(button As eWizardButton) As Boolean
            Dim e As New CancelEventArgs
            If m_Selected IsNot Nothing Then m_Selected.RaiseButton(button, e)
            If e.Cancel Then Return False
            Select Case button
                Case eWizardButton.Next : RaiseEvent NextButtonClick(Me, e)
                Case eWizardButton.Back : RaiseEvent BackButtonClick(Me, e)
                Case eWizardButton.Finish : RaiseEvent FinishButtonClick(Me, e)
                Case eWizardButton.Help : RaiseEvent HelpButtonClick(Me, e)
                Case eWizardButton.Cancel
                    RaiseEvent CancelButtonClick(Me, e)
                    Dim f = FindForm()
                    If Not e.Cancel AndAlso f IsNot Nothing Then
                        f.DialogResult = DialogResult.Cancel
                        If Not f.Modal Then f.Close()
                    End If
            End Select
            Return Not e.Cancel
        End Function

        Private Sub ChangePage(page As WizardPage, source As eWizardPageChangeSource)
            If page Is m_Selected Then Return
            Dim old = m_Selected
            Dim ce As New WizardCancelPageChangeEventArgs(page, old, source)
            RaiseEvent WizardPageChanging(Me, ce)
            If ce.Cancel Then Return
            If old IsNot Nothing Then
                old.RaiseBeforeHidden(ce)
                If ce.Cancel Then Return
            End If
            If ce.NewPage IsNot Nothing Then
                ce.NewPage.RaiseBeforeDisplayed(ce)
                If ce.Cancel Then Return
            End If
            page = ce.NewPage
            m_Selected = page
            ShowSelected()
            Dim e As New WizardPageChangeEventArgs(page, old, source)
            If page IsNot Nothing Then page.RaiseAfterDisplayed(e)
            RaiseEvent WizardPageChanged(Me, e)
        End Sub

        Friend Sub PageAdded(page As WizardPage)
            page.Visible = False
            m_Body.Controls.Add(page)
            If m_Selected Is Nothing AndAlso Not m_Clicking Then
                ChangePage(page, eWizardPageChangeSource.Code)
            Else
                UpdateButtons()
            End If
        End Sub

        Friend Sub PageRemoved(index As Integer, page As WizardPage)
            If page.Parent Is m_Body Then m_Body.Controls.Remove(page)
            If page Is m_Selected Then
                m_Selected = Nothing
                If m_Clicking Then
                    m_SelectedRemovedAt = index
                ElseIf m_Pages.Count > 0 Then
                    ChangePage(m_Pages(Math.Max(0, m_Pages.Count - 1)), eWizardPageChangeSource.Code)
                End If
            End If
            UpdateButtons()
        End Sub

        Private Sub ShowSelected()
            For Each p As WizardPage In m_Pages
                If p Is m_Selected Then
                    Dim margin = If(p.InteriorPage, 7, 0)
                    p.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                    p.Bounds = New Rectangle(margin, margin, Math.Max(0, m_Body.ClientSize.Width - 2 * margin), Math.Max(0, m_Body.ClientSize.Height - 2 * margin))
                    p.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
                    p.Visible = True
                    p.BringToFront()
                Else
                    p.Visible = False
                End If
            Next
            m_Header.Invalidate()
            UpdateButtons()
        End Sub
#End Region

#Region "Drawing and layout"
        Private Shared Function State(s As eWizardButtonState, auto As Boolean) As Boolean
            Return If(s = eWizardButtonState.Auto, auto, s = eWizardButtonState.True)
        End Function

        Private Sub UpdateButtons()
            Dim i = m_Pages.IndexOf(m_Selected)
            Dim p = m_Selected
            Dim isLast = i = m_Pages.Count - 1
            m_Back.Enabled = If(p Is Nothing, False, State(p.BackButtonEnabled, i > 0))
            m_Next.Enabled = If(p Is Nothing, False, State(p.NextButtonEnabled, i >= 0 AndAlso Not isLast))
            m_Finish.Enabled = If(p Is Nothing, True, State(p.FinishButtonEnabled, True))
            m_Cancel.Enabled = If(p Is Nothing, True, State(p.CancelButtonEnabled, True))
            Dim f = FindForm()
            If f IsNot Nothing Then
                Select Case m_FormAcceptButton
                    Case eWizardFormAcceptButton.Next : f.AcceptButton = m_Next
                    Case eWizardFormAcceptButton.Finish : f.AcceptButton = m_Finish
                    Case eWizardFormAcceptButton.FinishAndNext : f.AcceptButton = If(m_Next.Enabled, m_Next, m_Finish)
                End Select
            End If
        End Sub

        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            UpdateButtons()
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If m_Selected IsNot Nothing AndAlso m_Selected.Dock = DockStyle.None Then
                Dim margin = If(m_Selected.InteriorPage, 7, 0)
                m_Selected.Bounds = New Rectangle(margin, margin, Math.Max(0, m_Body.ClientSize.Width - 2 * margin), Math.Max(0, m_Body.ClientSize.Height - 2 * margin))
            End If
        End Sub

        Private Sub LayoutButtons()
            Dim x = m_Footer.Width - 8
            Dim y = (m_Footer.Height - 23) \ 2
            For Each b In {m_Cancel, m_Finish, m_Next, m_Back}
                x -= b.Width
                b.Location = New Point(x, y)
                x -= If(b Is m_Next, 0, 6)
            Next
            m_Help.Location = New Point(8, y)
        End Sub

        Private Sub Header_Paint(sender As Object, e As PaintEventArgs)
            Dim r = m_Header.ClientRectangle
            If HeaderStyle.GetBackColor().IsEmpty Then e.Graphics.Clear(Color.White)
            HeaderStyle.Paint(e.Graphics, r)
            Dim img = If(m_Selected IsNot Nothing AndAlso m_Selected.PageHeaderImage IsNot Nothing, m_Selected.PageHeaderImage, m_HeaderImage)
            Dim textRight = r.Right - 8
            If img IsNot Nothing Then
                Dim s = HeaderImageSize
                e.Graphics.DrawImage(img, New Rectangle(r.Right - s.Width - 8, (r.Height - s.Height) \ 2, s.Width, s.Height))
                textRight -= s.Width + 8
            End If
            If m_Selected Is Nothing Then Return
            Dim captionFont = If(HeaderCaptionFont, New Font(Font, FontStyle.Bold))
            Dim descFont = If(HeaderDescriptionFont, Font)
            Dim tc = HeaderStyle.GetTextColor()
            If tc.IsEmpty Then tc = ForeColor
            TextRenderer.DrawText(e.Graphics, m_Selected.PageTitle, captionFont, New Rectangle(8, 8, textRight - 8, captionFont.Height + 2), tc, TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
            TextRenderer.DrawText(e.Graphics, Markup.PlainText(m_Selected.PageDescription), descFont, New Rectangle(8 + HeaderDescriptionIndent, 12 + captionFont.Height, textRight - 8 - HeaderDescriptionIndent, r.Height - 14 - captionFont.Height), tc, TextFormatFlags.Left Or TextFormatFlags.WordBreak Or TextFormatFlags.EndEllipsis)
        End Sub
#End Region

    End Class

End Namespace
