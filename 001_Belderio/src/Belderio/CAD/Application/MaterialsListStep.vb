' Shows the current document's materials list in a grid and, through IViewInterface, presents
' itself to the host as a step. The constructor arranges the panes so that the materials grid
' fills the products area. RefreshMaterials asks App.AW to rebuild the list from the current
' document and only then calls ShowMaterials, so the grid reflects the new list. ShowStep and
' RefreshView only call ShowMaterials and never rebuild, so the Refresh button is the one path
' shown here that makes the list again. The step is enabled only while App.AW has a current
' document, and it always passes validation.
Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The materials list step: the products of the current project's quotation in a grid, with the
    ''' errors found while listing them. Refresh makes the list again from the design.
    ''' </summary>
    Partial Public Class MaterialsListStep
        Implements IViewInterface

#Region "Designer fields"
        ''' <summary>
        ''' Holds the designer's non-visual components; Dispose releases it only when it was
        ''' created.
        ''' </summary>
        Private components As System.ComponentModel.IContainer
        Friend WithEvents MaterialsGridView As DevComponents.DotNetBar.Controls.DataGridViewX
        Friend WithEvents DotNetBarManager1 As DevComponents.DotNetBar.DotNetBarManager
        Friend WithEvents DockSite4 As DevComponents.DotNetBar.DockSite
        Friend WithEvents Bar2 As DevComponents.DotNetBar.Bar
        Friend WithEvents ProdDetailsPanelDockContainer As DevComponents.DotNetBar.PanelDockContainer
        Friend WithEvents CompInfoPanelparent As System.Windows.Forms.Panel
        Friend WithEvents CompInfoPanel As System.Windows.Forms.Panel
        Friend WithEvents CompDescription As System.Windows.Forms.RichTextBox
        Friend WithEvents CompPartnum As System.Windows.Forms.Label
        Friend WithEvents DetailsLink As System.Windows.Forms.LinkLabel
        Friend WithEvents EditLink As System.Windows.Forms.LinkLabel
        Friend WithEvents DockContainerItem2 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockSite9 As DevComponents.DotNetBar.DockSite
        Friend WithEvents Bar4 As DevComponents.DotNetBar.Bar
        Friend WithEvents SelProdsPanelDockContainer As DevComponents.DotNetBar.PanelDockContainer
        Friend WithEvents ItemPanel1 As DevComponents.DotNetBar.ItemPanel
        Friend WithEvents AddProductBtn As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents AddFromCatalogBtn As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents AddOneTimeItemBtn As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents UpdatePricesButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents UpdateAllPricesBtn As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents UpdateCurrentPriceBtn As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents DeleteProductBtn As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents RefreshMaterialsButtonItem As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents MultipliersButtonItem As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents GridViewMenuButtonItem As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents GridViewButtonItem As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents ImageViewButtonItem As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents ExportMenuButtonItem As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents CopyToClipboardButtonItem As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents ExportToExcelButtonItem As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents ReportsButtonItem As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents GridPanel As System.Windows.Forms.Panel
        Friend WithEvents ErrorsDataGridViewX As DevComponents.DotNetBar.Controls.DataGridViewX
        Friend WithEvents ProgressBarPanel As System.Windows.Forms.Panel
        Friend WithEvents ProgressLabelX As DevComponents.DotNetBar.LabelX
        Friend WithEvents ProgressBarX As DevComponents.DotNetBar.Controls.ProgressBarX
        Friend WithEvents ProductsAsyncListView As Belderio.UI.AsyncImageListView
        Friend WithEvents DockContainerItem4 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockSite1 As DevComponents.DotNetBar.DockSite
        Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
        Friend WithEvents ProdGrpsPanelDockContainer As DevComponents.DotNetBar.PanelDockContainer
        Friend WithEvents GroupsItemPanel As DevComponents.DotNetBar.ItemPanel
        Friend WithEvents DockContainerItem1 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockSite2 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite8 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite5 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite6 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite7 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite3 As DevComponents.DotNetBar.DockSite
        Friend WithEvents Bar3 As DevComponents.DotNetBar.Bar
        Friend WithEvents PanelDockContainer3 As DevComponents.DotNetBar.PanelDockContainer
        Friend WithEvents Panel1 As System.Windows.Forms.Panel
        Friend WithEvents PricingTextLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents OEMLogo As Belderio.UI.HQPictureBox
        Friend WithEvents CustomersTextBox As DevComponents.DotNetBar.Controls.TextBoxX
        Friend WithEvents LabelCustomerVal As System.Windows.Forms.Label
        Friend WithEvents LabelCustomer As System.Windows.Forms.Label
        Friend WithEvents lblName As System.Windows.Forms.Label
        Friend WithEvents lblProject As System.Windows.Forms.Label
        Friend WithEvents lblTotalPrice As DevComponents.DotNetBar.LabelX
        Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
        Friend WithEvents lblNameVal As System.Windows.Forms.Label
        Friend WithEvents lblProjectVal As System.Windows.Forms.Label
        Friend WithEvents DockContainerItem3 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
        Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
        Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
        Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
        Friend WithEvents SuperToolTipDelayTimer As System.Windows.Forms.Timer
#End Region

        Public Sub New()
            InitializeComponent()
            ' The designer leaves the grid area where it was drawn: it fills the products pane
            ' below its tool bar and the materials grid fills it; the product browser, the errors
            ' grid and the progress panel stay hidden until used.
            Me.GridPanel.Dock = DockStyle.Fill
            ' WinForms docks controls from the back of the z-order to the front, so bringing the
            ' Fill panel to the front makes it take only the space left after the other docked
            ' controls instead of lying under them.
            Me.GridPanel.BringToFront()
            ' Filling GridPanel makes the materials grid the only visible content of the products
            ' area until the hidden panes are shown.
            Me.MaterialsGridView.Dock = DockStyle.Fill
            Me.ProductsAsyncListView.Visible = False
            Me.ErrorsDataGridViewX.Visible = False
            Me.ProgressBarPanel.Visible = False
        End Sub

        ''' <summary>
        ''' The Try/Finally makes the base Dispose run even if releasing components throws.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                ' When disposing is False the call comes from finalization, so the managed
                ' components are left alone.
                If disposing AndAlso components IsNot Nothing Then components.Dispose()
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

        ''' <summary>Shows the products of the current project's quotation (once the document has one).</summary>
        Partial Private Sub ShowMaterials()
        End Sub

        ''' <summary>Makes the materials list again from the design and shows it.</summary>
        Public Sub RefreshMaterials()
            ' With no document there is nothing to list, so the method returns without touching
            ' the label or the grid.
            If App.AW.CurrentDocument Is Nothing Then Exit Sub
            ' The label is set before the rebuild and cleared after the grid is refilled; an
            ' exception from either call leaves this text showing, because nothing clears it on
            ' that path.
            Me.ProgressLabelX.Text = "Updating materials..."
            ' The rebuild must come before ShowMaterials, or the grid would be refilled from the
            ' previous list.
            App.AW.UpdateMaterialsList()
            ShowMaterials()
            Me.ProgressLabelX.Text = ""
        End Sub

        ''' <summary>
        ''' The button runs the same rebuild as RefreshMaterials, including its return when no
        ''' document is open.
        ''' </summary>
        Private Sub RefreshMaterialsButtonItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshMaterialsButtonItem.Click
            RefreshMaterials()
        End Sub

#Region "IViewInterface"
        ''' <summary>
        ''' A fixed value that is the same for every instance of the step.
        ''' </summary>
        Public ReadOnly Property ID As String Implements IViewInterface.ID
            Get
                Return "MATERIALS"
            End Get
        End Property

        Public ReadOnly Property Title As String Implements IViewInterface.Title
            Get
                Return "Materials List"
            End Get
        End Property

        ''' <summary>
        ''' The step supplies no image of its own.
        ''' </summary>
        Public ReadOnly Property Image As Image Implements IViewInterface.Image
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property HelpTopicID As String Implements IViewInterface.HelpTopicID
            Get
                ' A fixed help topic path for this step.
                Return "/Materials_List.htm"
            End Get
        End Property

        ''' <summary>
        ''' The step is itself the control the host shows.
        ''' </summary>
        Public ReadOnly Property Control As Control Implements IViewInterface.Control
            Get
                Return Me
            End Get
        End Property

        ''' <summary>Enabled while a document is open.</summary>
        Public ReadOnly Property IsEnabled As Boolean Implements IViewInterface.IsEnabled
            Get
                ' Evaluated on every read, so the result follows documents opening and closing
                ' without any notification from the step.
                Return App.AW.CurrentDocument IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property IsVisible As Boolean Implements IViewInterface.IsVisible
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property ToolPalettes As ToolPaletteCollection Implements IViewInterface.ToolPalettes
            Get
                ' Each read returns a new, empty collection: the step contributes no tool
                ' palettes, and a caller that changes the returned collection does not affect
                ' later reads.
                Return New ToolPaletteCollection
            End Get
        End Property

        ''' <summary>Shows the list as it stands.</summary>
        Public Sub ShowStep() Implements IViewInterface.ShowStep
            ' Entering the step refills the grid from the list as last built; it does not call
            ' UpdateMaterialsList.
            ShowMaterials()
        End Sub

        ''' <summary>
        ''' Leaving does nothing, so the grid keeps its contents until the next ShowStep or
        ''' RefreshView refills it.
        ''' </summary>
        Public Sub LeaveStep() Implements IViewInterface.LeaveStep
        End Sub

        ''' <summary>
        ''' Hiding does nothing either; the panes keep their state while the step is hidden.
        ''' </summary>
        Public Sub HideStep() Implements IViewInterface.HideStep
        End Sub

        Public Sub RefreshView() Implements IViewInterface.RefreshView
            ' Does the same as ShowStep: the grid is refilled without a rebuild, so changes to the
            ' design appear only after RefreshMaterials.
            ShowMaterials()
        End Sub

        Public Function ValidateStep() As Boolean Implements IViewInterface.ValidateStep
            ' Always True, so this step never stops the user from moving on.
            Return True
        End Function
#End Region

    End Class

End Namespace
