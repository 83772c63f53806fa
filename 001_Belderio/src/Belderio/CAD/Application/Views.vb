Namespace Belderio.CAD.Application

    ''' <summary>
    ''' A step or view of the main window: the control it shows, its title and image in the step
    ''' list, the tool palettes it brings, and what it does when shown, left and hidden.
    ''' </summary>
    Public Interface IViewInterface
        ''' <summary>The key the view is found by (ShowViewByName).</summary>
        ReadOnly Property ID As String
        ''' <summary>The title in the step list and above the view.</summary>
        ReadOnly Property Title As String
        ''' <summary>The image in the step list.</summary>
        ReadOnly Property Image As System.Drawing.Image
        ''' <summary>The help page of the view, under the root help topic.</summary>
        ReadOnly Property HelpTopicID As String
        ''' <summary>The control shown in the main panel.</summary>
        ReadOnly Property Control As System.Windows.Forms.Control
        ''' <summary>False when the view cannot be entered now (greyed in the step list).</summary>
        ReadOnly Property IsEnabled As Boolean
        ''' <summary>False when the view is not listed at all for the current document.</summary>
        ReadOnly Property IsVisible As Boolean
        ''' <summary>The palettes shown beside the view while it is current.</summary>
        ReadOnly Property ToolPalettes As ToolPaletteCollection
        ''' <summary>Called when the view becomes the current one.</summary>
        Sub ShowStep()
        ''' <summary>Called when another view is shown instead.</summary>
        Sub LeaveStep()
        ''' <summary>Called when the view is taken off the screen (document closed ...).</summary>
        Sub HideStep()
        ''' <summary>Redraws the view from the current document.</summary>
        Sub RefreshView()
        ''' <summary>False keeps the user on the view (invalid input).</summary>
        Function ValidateStep() As Boolean
    End Interface

    ''' <summary>
    ''' The views of the main window, in step-list order, found by ID.
    ''' </summary>
    Public Class ViewCollection
        Inherits System.Collections.ObjectModel.Collection(Of IViewInterface)

        ''' <summary>The view whose ID is id (case-insensitive), or Nothing.</summary>
        Public Function FindByID(ByVal id As String) As IViewInterface
            For Each view As IViewInterface In Me
                If String.Equals(view.ID, id, StringComparison.OrdinalIgnoreCase) Then Return view
            Next
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' A palette of tools docked beside a view.
    ''' </summary>
    Public Interface IToolPalette
        ''' <summary>The key of the palette; its layout is stored under it.</summary>
        ReadOnly Property ID As String
        ''' <summary>The palette's caption.</summary>
        ReadOnly Property Title As String
        ''' <summary>The palette's image.</summary>
        ReadOnly Property Image As System.Drawing.Image
        ''' <summary>The control shown in the palette.</summary>
        ReadOnly Property Control As System.Windows.Forms.Control
        ''' <summary>The width the palette opens with.</summary>
        ReadOnly Property DefaultWidth As Integer
        ''' <summary>The palette's own layout, kept between sessions.</summary>
        Property LayoutData As String
        ''' <summary>Enables the palette's tools.</summary>
        Sub Enable()
        ''' <summary>Disables the palette's tools (while an operation runs).</summary>
        Sub Disable()
    End Interface

    ''' <summary>
    ''' The tool palettes a view brings.
    ''' </summary>
    Public Class ToolPaletteCollection
        Inherits System.Collections.ObjectModel.Collection(Of IToolPalette)
    End Class

    ''' <summary>
    ''' A tab of the settings dialog: reads the settings into its controls, checks them and writes
    ''' them back.
    ''' </summary>
    Public Interface ISettingsTab
        ''' <summary>The key of the tab.</summary>
        ReadOnly Property ID As String
        ''' <summary>The text on the tab.</summary>
        ReadOnly Property TabName As String
        ''' <summary>A line saying what the tab sets.</summary>
        ReadOnly Property Description As String
        ''' <summary>False hides the tab.</summary>
        ReadOnly Property TabEnabled As Boolean
        ''' <summary>Fills the controls from the settings.</summary>
        Sub ReadProperties()
        ''' <summary>Writes the controls back into the settings.</summary>
        Sub ApplyProperties()
        ''' <summary>False when a control holds a value that cannot be applied.</summary>
        Function ValidateTab() As Boolean
        ''' <summary>Empties the controls.</summary>
        Sub Clear()
    End Interface

    ''' <summary>
    ''' The tabs of the settings dialog, in order.
    ''' </summary>
    Public Class SettingsTabCollection
        Inherits System.Collections.ObjectModel.Collection(Of ISettingsTab)
    End Class

    ''' <summary>
    ''' A report that can be previewed, printed or exported: its place in the report list, its
    ''' options panel and the report it makes from the current document.
    ''' </summary>
    Public Interface IReport
        ''' <summary>The key of the report; its options are stored under it.</summary>
        ReadOnly Property ID As String
        ''' <summary>The report's name in the list.</summary>
        ReadOnly Property Name As String
        ''' <summary>The group of the list it is shown in.</summary>
        ReadOnly Property Category As String
        ''' <summary>A line saying what the report shows.</summary>
        ReadOnly Property Description As String
        ''' <summary>"True" when the report can be made now (a Boolean as text).</summary>
        ReadOnly Property Enabled As String
        ''' <summary>The options panel, or Nothing.</summary>
        ReadOnly Property OptionsControl As IReportOptionControl
        ''' <summary>A new report from the current document.</summary>
        ReadOnly Property CreateReport As DataDynamics.ActiveReports.ActiveReport
    End Interface

    ''' <summary>
    ''' Reports, in list order.
    ''' </summary>
    Public Class ReportCollection
        Inherits System.Collections.ObjectModel.Collection(Of IReport)

        ''' <summary>The reports that can be made now (Enabled reads as True).</summary>
        Public Function EnabledReports() As ReportCollection
            Dim result As New ReportCollection
            For Each report As IReport In Me
                Dim enabled As Boolean
                If Boolean.TryParse(report.Enabled, enabled) AndAlso enabled Then result.Add(report)
            Next
            Return result
        End Function

        ''' <summary>The report whose ID is id, or Nothing.</summary>
        Public Function FindByID(ByVal id As String) As IReport
            For Each report As IReport In Me
                If report.ID = id Then Return report
            Next
            Return Nothing
        End Function
    End Class

End Namespace
