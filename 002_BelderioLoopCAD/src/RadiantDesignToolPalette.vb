' A side palette that lists the current view's rendering views as an option group, so only one
' button is checked at a time. Enable rebuilds every button from scratch, marking the views
' already active. Clicking a view button makes that view the only active rendering view and
' refreshes the drawing. Two extra buttons open the manifold/circuit tree view or run the radiant
' calculation update.
Imports DevComponents.DotNetBar
Imports Belderio.CAD.Application

Public Class RadiantDesignToolPalette
    Implements IToolPalette
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub Disable() Implements IToolPalette.Disable

    End Sub

    ''' <summary>
    ''' Clears and rebuilds the list, so repeated calls never stack duplicate buttons.
    ''' </summary>
    Public Sub Enable() Implements IToolPalette.Enable
        ItemPanel1.Items.Clear()
        ' If the view list cannot be built, the error is ignored and the "OtherTools" section is
        ' still added below.
        Try
            Dim pview As DrawingViewBase = App.AW.CurrentView
            Dim buttoNN As New ButtonItem
            With buttoNN
                .Visible = True
                .Text = "Design and Analysis Views"
                .FontBold = True
            End With
            Me.ItemPanel1.Items.Add(buttoNN)
            For Each rv As IRenderView In pview.RenderingViews
                buttoNN = New ButtonItem
                With buttoNN
                    .Visible = True
                    ' Five leading spaces indent view names under the bold header button.
                    .Text = Space(5) & rv.Name
                    Me.ItemPanel1.Items.Add(buttoNN)
                    ' The shared option group together with auto-check keeps a single view button
                    ' checked.
                    .OptionGroup = "VIEWS"
                    .AutoCheckOnClick = True
                    ' The view is stored in Tag, and ItemClick reads it back from there.
                    .Tag = rv
                    If pview.ActiveRenderingViews.Contains(rv) Then
                        buttoNN.Checked = True
                    End If
                End With
            Next
        Catch

        End Try
        Dim buttonII As New ButtonItem
        With buttonII
            .Visible = True
            .Text = "OtherTools"
            .FontBold = True
        End With
        Me.ItemPanel1.Items.Add(buttonII)
        Dim mbutton As New ButtonItem
        With mbutton
            .Text = Space(5) & "Manifolds/Circuit Tree View"
            .BeginGroup = True
            Me.ItemPanel1.Items.Add(mbutton)
            ' Stored in the field whose Click handler opens the manifolds view.
            m_ManifoldCircuitsButton = mbutton
        End With

        Dim rbutton As New ButtonItem
        With rbutton
            .Text = Space(5) & "Update Calculations"
            .BeginGroup = False
            Me.ItemPanel1.Items.Add(rbutton)
            ' Stored in the field whose Click handler runs the recalculation command.
            m_ReCalcButton = rbutton
        End With

        ' Layout is recalculated after all buttons are added, so the panel shows the new items.
        Me.ItemPanel1.RecalcLayout()
        Me.ItemPanel1.Refresh()
    End Sub

    Private ReadOnly Property ID As String Implements IToolPalette.ID
        Get
            Return "RADIANTDESIGN"
        End Get
    End Property

    Private ReadOnly Property Image As System.Drawing.Image Implements IToolPalette.Image
        Get
            Return Nothing
        End Get
    End Property

    Private Property LayoutData As String Implements IToolPalette.LayoutData
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Private ReadOnly Property Title As String Implements IToolPalette.Title
        Get
            Return "Radiant Design Tools"
        End Get
    End Property
    Private ReadOnly Property Control As System.Windows.Forms.Control Implements IToolPalette.Control
        Get
            Return Me
        End Get
    End Property

    Private ReadOnly Property DefaultWidth As Integer Implements IToolPalette.DefaultWidth
        Get
            Return Me.Width
        End Get
    End Property

    ''' <summary>
    ''' Header and tool buttons have no IRenderView tag, so only view buttons change the active
    ''' rendering.
    ''' </summary>
    Private Sub ItemPanel1_ItemClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ItemPanel1.ItemClick
        If TypeOf sender Is ButtonItem Then
            Dim bi As ButtonItem = sender
            If Not bi.Tag Is Nothing AndAlso TypeOf bi.Tag Is IRenderView Then
                Try
                    Dim pview As DrawingViewBase = App.AW.CurrentView
                    ' Clearing before adding makes the clicked view the only active one, as in
                    ' ShowStep's starting view.
                    pview.ActiveRenderingViews.Clear()
                    pview.ActiveRenderingViews.Add(bi.Tag)
                    pview.Refresh()
                Catch

                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the same calculation command that RadiantDesignStep.ShowStep runs when circuit areas
    ''' are invalid.
    ''' </summary>
    Private Sub m_ReCalcButton_Click(sender As Object, e As EventArgs) Handles m_ReCalcButton.Click
        Dim calcCommand As New UpdateRadiantCalculationsCommand
        calcCommand.Execute()
    End Sub

    Private Sub m_ManifoldCircuitsButton_Click(sender As Object, e As EventArgs) Handles m_ManifoldCircuitsButton.Click
        App.AW.MainForm.ShowViewByName("MANIFOLDS")
    End Sub
End Class
