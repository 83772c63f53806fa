' A user control that edits a DrawingReportOptions object: printer, paper size, scale, north
' indicator position, pen thickness, margins, layers, and the color, title block and logo flags.
' On Load it fills each combo from installed printers, the printerSettings field's paper sizes,
' the standard scales and the NorthIndicatorLocation enum, and writes printer and paper defaults
' back into the options. Each committed combo choice, checkbox change or accepted dialog copies
' the new value into reportOptionsValue and then raises ReportOptionsChanged so the host can
' react. Load both reads and writes reportOptionsValue, so the options in place when the control
' loads are the ones that receive these defaults.
Imports Belderio.CAD.AutoCAD
Imports Belderio.CAD.Document.Collections
Imports Belderio.EnumHelper
Imports Belderio.CAD.Document

Namespace Belderio.CAD.Application
Public Class DrawingReportOptionControl
    Implements IReportOptionControl

    ''' <summary>
    ''' Printer whose paper sizes LoadPaperSizes lists and whose page settings seed the margins
    ''' dialog. It is retargeted only when the user commits a printer choice, not by LoadPrinters.
    ''' </summary>
    Private printerSettings As New Printing.PrinterSettings
    Public Event ReportOptionsChanged As IReportOptionControl.ReportOptionsChangedEventHandler Implements IReportOptionControl.ReportOptionsChanged

    Private reportOptionsValue As DrawingReportOptions
    Public Property ReportOptions() As DrawingReportOptions
        Get
            Return reportOptionsValue
        End Get
        Set(ByVal value As DrawingReportOptions)
            reportOptionsValue = value
            ' Setting Checked can fire the checkbox handlers below, which write the same values
            ' back and raise ReportOptionsChanged.
            Me.RefreshCheckBoxes()
        End Set
    End Property

    Private Sub RefreshCheckBoxes()
        Me.ColorCheckbox.Checked = reportOptionsValue.PrintColor
        Me.ShowLegendCheckBox.Checked = reportOptionsValue.TitleBlock
        Me.LogoCheckBox.Checked = reportOptionsValue.ShowLogo
    End Sub

    ''' <summary>
    ''' Only the three checkboxes are toggled; combos and buttons keep their enabled state.
    ''' </summary>
    Public Sub ReportOptionsEnabled(ByVal val As Boolean) Implements IReportOptionControl.ReportOptionsEnabled
        Me.ColorCheckbox.Enabled = val
        Me.ShowLegendCheckBox.Enabled = val
        Me.LogoCheckBox.Enabled = val
    End Sub

    Private Sub DrawingReportOptionControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Hiding the logo checkbox does not clear ShowLogo; RefreshCheckBoxes still sets its
        ' Checked value.
        If Not App.AW.MainAddOn.Info.AllowReportLogoCustomization Then
            LogoCheckBox.Visible = False
        Else
            LogoCheckBox.Visible = True
        End If

        Me.LoadPrinters()
        Me.LoadPaperSizes()
        Me.LoadScales()
        Me.LoadNorthIndicatorLocations()
        Me.RefreshCheckBoxes()

        'Thickness
        Me.LineThicknessCombo.Items.Clear()
        ' Pen thickness choices are the integers 1 to 15. If PenThickness is not one of these
        ' items, the combo shows no selection.
        For i As Int32 = 1 To 15
            Me.LineThicknessCombo.Items.Add(i)
        Next
        Me.LineThicknessCombo.SelectedItem = reportOptionsValue.PenThickness
    End Sub

    Private Sub LoadPrinters()
        Dim defaultPrinter As String = String.Empty
        Dim printerName As String
        Dim settings As New Printing.PrinterSettings
        ' With no stored printer name, the system default printer is selected and stored.
        ' Otherwise only an installed printer whose name matches exactly is selected.
        For Each installedPrinter As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            printerName = installedPrinter
            Me.PrinterCombo.Items.Add(printerName)
            ' The probe settings object is pointed at each printer in turn, only to ask whether it
            ' is the default.
            settings.PrinterName = Me.PrinterCombo.Items(Me.PrinterCombo.Items.Count - 1)
            If reportOptionsValue.PrinterName = String.Empty Then
                If settings.IsDefaultPrinter Then
                    defaultPrinter = printerName
                    Me.PrinterCombo.SelectedItem = printerName
                    reportOptionsValue.PrinterName = printerName
                End If
            ElseIf reportOptionsValue.PrinterName = printerName Then
                Me.PrinterCombo.SelectedItem = printerName
            End If
        Next

        ' When nothing matched, for example a stored name that is not installed, the first
        ' printer's name goes into the options but the combo stays blank.
        If Me.PrinterCombo.SelectedItem Is Nothing AndAlso Me.PrinterCombo.Items.Count > 0 Then
            reportOptionsValue.PrinterName = Me.PrinterCombo.Items((0))
        End If
    End Sub

    Private Sub LoadPaperSizes()
        Me.PaperSizeCombo.DisplayMember = "PaperName"
        Me.PaperSizeCombo.Items.Clear()
        Dim paperName As String

        ' An invalid printer yields no default paper name. The fallback below then picks the first
        ' size, if the printer reports any.
        If printerSettings.IsValid Then
            paperName = printerSettings.DefaultPageSettings.PaperSize.PaperName
        Else
            paperName = ""
        End If

        Dim found As Boolean = False
        For Each Ps As Printing.PaperSize In printerSettings.PaperSizes
            Me.PaperSizeCombo.Items.Add(Ps)
            If paperName = Ps.PaperName Then
                Me.PaperSizeCombo.SelectedItem = Ps
                ' Each reload replaces the stored PaperSize with the printer's default, so a
                ' printer change drops the earlier paper choice.
                reportOptionsValue.PaperSize = Ps
                found = True
            End If
        Next

        If found = False AndAlso _
            Not printerSettings Is Nothing AndAlso _
            printerSettings.PaperSizes.Count > 0 Then
            reportOptionsValue.PaperSize = printerSettings.PaperSizes(0)
            Me.PaperSizeCombo.SelectedItem = Me.PaperSizeCombo.Items(0)
        End If
    End Sub

    Private Sub LoadScales()
        Me.ScaleCombo.Items.Clear()
        Me.ScaleCombo.DisplayMember = "Name"
        For Each kd As DrawingReportScale In GetScales()
            Me.ScaleCombo.Items.Add(kd)
        Next
        ' The combo shows the first standard scale while DefaultDrawingScale is cleared to
        ' Nothing. A scale is stored only after the user commits one.
        Me.ScaleCombo.SelectedIndex = 0
        reportOptionsValue.DefaultDrawingScale = Nothing
    End Sub

    Private Sub LoadNorthIndicatorLocations()
        Me.NorthIndicatorCombo.Items.Clear()
        Me.NorthIndicatorCombo.DisplayMember = "Name"
        With Me.NorthIndicatorCombo
            ' The list pairs each enum value (Key) with its display text (Value), in the order
            ' EnumToList returns them.
            .DataSource = Belderio.EnumHelper.EnumHelper.EnumToList(GetType(NorthIndicatorLocation))
            .DisplayMember = "Value"
            .ValueMember = "Key"
        End With
        ' Selection by index relies on the enum's numeric value matching its position in the list;
        ' a value of 2 selects the third entry.
        Me.NorthIndicatorCombo.SelectedIndex = reportOptionsValue.NorthIndicatorLocation
        ' The indicator choice stays enabled if either cooling load is included or the north arrow
        ' report setting is on.
        If Not App.AW.CurrentDocument.DesignSettings.IncludeCoolingLoad AndAlso _
            Not App.AW.Settings.ReportSettings.ShowNorthArrowOnDrawing Then
            Me.NorthIndicatorCombo.Enabled = False
        End If
    End Sub

    Private Function GetScales() As DrawingReportScaleCollection
        Return DrawingReportScaleCollection.StandardScales()
    End Function

    ''' <summary>
    ''' The options are updated first, then printerSettings is retargeted so LoadPaperSizes lists
    ''' the new printer's sizes and resets PaperSize. One event covers both changes.
    ''' </summary>
    Private Sub PrinterCombo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrinterCombo.SelectionChangeCommitted
        reportOptionsValue.PrinterName = Me.PrinterCombo.SelectedItem
        printerSettings.PrinterName = Me.PrinterCombo.SelectedItem
        Me.LoadPaperSizes()
        RaiseEvent ReportOptionsChanged()
    End Sub

    Private Sub PaperSizeCombo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles PaperSizeCombo.SelectionChangeCommitted
        reportOptionsValue.PaperSize = Me.PaperSizeCombo.SelectedItem
        RaiseEvent ReportOptionsChanged()
    End Sub

    Private Sub ScaleCombo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScaleCombo.SelectionChangeCommitted
        reportOptionsValue.DefaultDrawingScale = Me.ScaleCombo.SelectedItem
        RaiseEvent ReportOptionsChanged()
    End Sub

    Private Sub NorthIndicatorCombo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles NorthIndicatorCombo.SelectionChangeCommitted
        ' SelectedItem is late-bound here; its Key is the enum value.
        reportOptionsValue.NorthIndicatorLocation = Me.NorthIndicatorCombo.SelectedItem.Key
        RaiseEvent ReportOptionsChanged()
    End Sub

    Private Sub ShowLegendCheckBox_CheckValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowLegendCheckBox.CheckValueChanged
        reportOptionsValue.TitleBlock = Me.ShowLegendCheckBox.Checked
        RaiseEvent ReportOptionsChanged()
    End Sub

    Private Sub PageMarginsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageMarginsButton.Click
        Dim dialog As New PageSetupDialog

        Dim pageSettings As New System.Drawing.Printing.PageSettings
        ' The dialog starts from a clone of the printer's defaults, overlaid with the stored
        ' color, margins and paper and forced to landscape. Only margins and paper size are copied
        ' back on OK.
        If printerSettings.IsValid Then
            dialog.AllowOrientation = False
            dialog.AllowPaper = True
            dialog.AllowPrinter = False
            pageSettings = printerSettings.DefaultPageSettings.Clone()
            pageSettings.Color = reportOptionsValue.PrintColor
            ' Margins are cloned both ways so the dialog and the stored options never share one
            ' Margins instance.
            pageSettings.Margins = reportOptionsValue.Margins.Clone
            pageSettings.Landscape = True
            pageSettings.PaperSize = reportOptionsValue.PaperSize

            dialog.EnableMetric = True

            dialog.PageSettings = pageSettings

            If dialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                reportOptionsValue.Margins = dialog.PageSettings.Margins.Clone
                reportOptionsValue.PaperSize = dialog.PageSettings.PaperSize
                RaiseEvent ReportOptionsChanged()
            End If
        Else
            MsgBox("You must select a printer.", MsgBoxStyle.OkOnly, "Valid Printer Required")
        End If
    End Sub

    Private Sub ColorCheckbox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorCheckbox.CheckedChanged
        reportOptionsValue.PrintColor = Me.ColorCheckbox.Checked
        RaiseEvent ReportOptionsChanged()
    End Sub

    Private Sub LineThicknessCombo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles LineThicknessCombo.SelectionChangeCommitted
        reportOptionsValue.PenThickness = Me.LineThicknessCombo.SelectedItem
        RaiseEvent ReportOptionsChanged()
    End Sub

    Private Sub LayersButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LayersButton.Click
        Dim layersDialog As New CustomizeLayersDialog
        Dim layers As LayersCollection
        ' The first edit works on a deep clone of the document's layers, so the drawing's own
        ' layers are left as they are. Later edits reuse the stored LayerSettings object.
        If reportOptionsValue.LayerSettings Is Nothing Then
            layers = App.AW.CurrentDocument.Layers.DeepClone
        Else
            layers = reportOptionsValue.LayerSettings
        End If

        If layersDialog.ShowDialog(layers) = DialogResult.OK Then
            reportOptionsValue.LayerSettings = layers
            RaiseEvent ReportOptionsChanged()
        End If
        layersDialog.Dispose()
    End Sub

    Public Sub SaveSettings(Optional ByVal saveProgramDefault As Boolean = False) Implements IReportOptionControl.SaveSettings
        'nothing
    End Sub

    Public Sub LoadSettings(Optional ByVal loadProgramDefault As Boolean = False) Implements IReportOptionControl.LoadSettings
        'nothing
    End Sub

    ''' <summary>
    ''' Fires for every Checked change, including those made by RefreshCheckBoxes, and raises
    ''' ReportOptionsChanged each time.
    ''' </summary>
    Private Sub LogoCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogoCheckBox.CheckedChanged
        reportOptionsValue.ShowLogo = Me.LogoCheckBox.Checked
        RaiseEvent ReportOptionsChanged()
    End Sub
End Class
End Namespace
