' A user control that edits one DrawingReportOptions object for printed drawings, and saves or
' loads it either as program defaults or in the current document. On Load, Initialize fills the
' combos in a fixed order: printers first, so that _printerSettings holds the chosen printer
' before its paper sizes are listed; then scales and north indicator locations; then the
' checkboxes. Each user edit writes straight into _reportOptions and raises ReportOptionsChanged.
' The printer name is kept in two places, _printerSettings and _reportOptions, and both are
' updated through ReportPrinterName.
Imports Belderio.CAD.Application

Public Class DrawingReportOptionControl
    Implements IReportOptionControl

    ''' <summary>
    ''' The chosen printer. Its PaperSizes feed the paper combo and its DefaultPageSettings seed the
    ''' margins dialog, so most of the printer-dependent steps check IsValid first.
    ''' </summary>
    Private _printerSettings As New Printing.PrinterSettings

    ''' <summary>
    ''' The options object that every handler edits in place. Replacing it through ReportOptions
    ''' swaps the whole object.
    ''' </summary>
    Private _reportOptions As DrawingReportOptions = New DrawingReportOptions

    ''' <summary>
    ''' Raised after each user edit and after the margin and layer dialogs close with OK, so the
    ''' host can react to the change.
    ''' </summary>
    Private Event ReportOptionsChanged() Implements IReportOptionControl.ReportOptionsChanged

    ''' <summary>
    ''' The setter refreshes only the three checkboxes. The combos are filled from _reportOptions
    ''' only in Initialize, so they keep showing the old object's values until the next Load.
    ''' </summary>
    Public Property ReportOptions As DrawingReportOptions
        Get
            Return _reportOptions
        End Get
        Set(value As DrawingReportOptions)
            _reportOptions = value
            UpdateView()
        End Set
    End Property

    ''' <summary>
    ''' The getter reads the name from _printerSettings, not from _reportOptions.
    ''' </summary>
    Private Property ReportPrinterName As String
        Get
            Return _printerSettings.PrinterName
        End Get
        Set(value As String)
            ' Each assignment has its own Try, so an error in one still lets the other run, and
            ' both errors are discarded.
            Try
                _printerSettings.PrinterName = value
            Catch
            End Try


            Try
                _reportOptions.PrinterName = value
            Catch
            End Try
        End Set
    End Property

    Private Sub DrawingReportOptionControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Initialize()
    End Sub

    ''' <summary>
    ''' This runs on every Load, so a control that is shown again is rebuilt from the current
    ''' _reportOptions.
    ''' </summary>
    Private Sub Initialize()

        ' The logo option is shown only when the add-on allows logo customization; it stays hidden
        ' otherwise.
        If App.AW.MainAddOn.Info.AllowReportLogoCustomization = True Then
            LogoCheckBox.Visible = True
        Else
            LogoCheckBox.Visible = False
        End If

        ' The order matters: LoadPrinterCombo sets the printer that LoadPaperSizes then reads
        ' paper sizes from.
        LoadPrinterCombo()
        LoadPaperSizes()
        LoadScaleCombo()
        InitializeNorthIndicatorLocationCombo()

        ' Changing a checkbox state here fires its change handler, which writes the same value
        ' back and raises ReportOptionsChanged.
        UpdateView()

        Dim thicks As Integer

        ' The list offers thicknesses 1 to 15. A stored PenThickness that equals none of these
        ' items leaves the combo with no selection.
        LineThicknessCombo.Items.Clear()
        For thicks = 1 To 15

            LineThicknessCombo.Items.Add(thicks)

        Next

        LineThicknessCombo.SelectedItem = _reportOptions.PenThickness


    End Sub

    ''' <summary>
    ''' Only the checkboxes are synced here; the combos are handled by their own loaders.
    ''' </summary>
    Private Sub UpdateView()

        ColorCheckbox.Checked = _reportOptions.PrintColor
        ShowLegendCheckBox.Checked = _reportOptions.TitleBlock
        LogoCheckBox.Checked = _reportOptions.ShowLogo

    End Sub

    ''' <summary>
    ''' Only the three checkboxes are switched. The combos and buttons stay usable.
    ''' </summary>
    Public Sub ReportOptionsEnabled(val As Boolean) Implements IReportOptionControl.ReportOptionsEnabled

        ColorCheckbox.Enabled = val
        ShowLegendCheckBox.Enabled = val
        LogoCheckBox.Enabled = val

    End Sub

    ''' <summary>
    ''' Selects either the printer already held in _printerSettings or, when no name is held, the
    ''' system default printer. If neither is found, it falls back to the first installed printer.
    ''' Example: installed A and B, held name C, gives no match, so A is selected and stored. With
    ''' no printers installed, nothing is selected and the held name is left as it is.
    ''' </summary>
    Private Sub LoadPrinterCombo()

        Dim pstring As String = String.Empty
        Dim printer As String
        Dim ps As New Printing.PrinterSettings

        For Each printer In Printing.PrinterSettings.InstalledPrinters

            PrinterCombo.Items.Add(printer)

            ' A separate PrinterSettings is pointed at each printer only to ask whether it is the
            ' default; _printerSettings is not touched here.
            ps.PrinterName = PrinterCombo.Items(PrinterCombo.Items.Count - 1)

            ' Once the default printer has been stored, the name is no longer empty, so later
            ' iterations take the matching branch instead.
            If ReportPrinterName = String.Empty Then
                If ps.IsDefaultPrinter = True Then

                    pstring = printer

                    PrinterCombo.SelectedItem = printer

                    Me.ReportPrinterName = printer

                End If
            Else
                If ReportPrinterName = printer Then
                    PrinterCombo.SelectedItem = printer
                    pstring = printer
                End If
            End If

        Next

        ' pstring stays empty only if no item was selected in the loop.
        If pstring = String.Empty AndAlso PrinterCombo.Items.Count > 0 Then
            Me.ReportPrinterName = PrinterCombo.Items(0)
            PrinterCombo.SelectedItem = PrinterCombo.Items(0)
        End If
    End Sub

    ''' <summary>
    ''' Compares against the installed printer names; an empty or unknown name returns False.
    ''' </summary>
    Private Function CheckValidPrinter(printerName As String) As Boolean
        For Each str As String In Printing.PrinterSettings.InstalledPrinters
            If printerName = str Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Picks a target paper name and then selects the matching paper size of the current printer.
    ''' The name comes from the options first, then from the printer's default page, and is empty
    ''' otherwise. Matching is done by name because the PaperSize objects belong to a particular
    ''' printer.
    ''' </summary>
    Private Sub LoadPaperSizes()

        ' The items are PaperSize objects, so the combo displays their PaperName.
        PaperSizeCombo.DisplayMember = "PaperName"

        PaperSizeCombo.Items.Clear()

        Dim papername As String

        If Not _reportOptions.PaperSize Is Nothing Then
            papername = _reportOptions.PaperSize.PaperName
        ElseIf _printerSettings.IsValid Then
            papername = _printerSettings.DefaultPageSettings.PaperSize.PaperName

        Else
            papername = ""
        End If

        Dim foundpapername As Boolean = False

        ' Without a valid printer there are no paper sizes to list (reading them throws).
        If Not _printerSettings.IsValid Then Exit Sub

        ' There is no Exit For, so if several entries share the target name, the last one ends up
        ' selected and stored.
        For Each paper As Printing.PaperSize In _printerSettings.PaperSizes

            PaperSizeCombo.Items.Add(paper)

            If papername = paper.PaperName Then
                PaperSizeCombo.SelectedItem = paper
                ' The options then hold this printer's own PaperSize instance. After a printer
                ' change, the same paper is kept only if the new printer lists it under the same
                ' name.
                _reportOptions.PaperSize = paper
                foundpapername = True
            End If

        Next

        ' With no name match, the printer's first paper size is used, so the options always hold a
        ' paper size after a valid printer is loaded.
        If foundpapername = False Then

            If _printerSettings IsNot Nothing Then
                If _printerSettings.PaperSizes.Count > 0 Then
                    _reportOptions.PaperSize = _printerSettings.PaperSizes(0)
                    PaperSizeCombo.SelectedItem = PaperSizeCombo.Items(0)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resyncs the combo after the page setup dialog, whose PaperSize may be a different object
    ''' from any combo item. Only the displayed selection changes, and with no name match the
    ''' selection is left as it was.
    ''' </summary>
    Private Sub MatchPaperSize(selectedPaperSize As System.Drawing.Printing.PaperSize)

        Dim _paperSize As Printing.PaperSize

        For Each _paperSize In PaperSizeCombo.Items

            If _paperSize.PaperName = selectedPaperSize.PaperName Then PaperSizeCombo.SelectedItem = _paperSize

        Next

    End Sub

    ''' <summary>
    ''' Lists the standard scales and selects the options' scale by Name.
    ''' </summary>
    Private Sub LoadScaleCombo()

        Dim scale As DrawingReportScale

        ScaleCombo.Items.Clear()

        ScaleCombo.DisplayMember = "Name"

        Dim scales As DrawingReportScaleCollection

        scales = StandardDrawingReportScales()

        For Each scale In scales
            ScaleCombo.Items.Add(scale)
        Next

        ' When the stored scale is missing or unknown, the first scale is shown but
        ' DefaultDrawingScale is set to Nothing. As a result, SaveSettings then writes no
        ' ScaleName.
        Dim foundscale As Boolean = False
        If _reportOptions.DefaultDrawingScale IsNot Nothing Then

            For Each _scale As DrawingReportScale In ScaleCombo.Items
                If _scale.Name = _reportOptions.DefaultDrawingScale.Name Then
                    ' The options keep their own scale object; only the combo selection uses the
                    ' listed instance.
                    ScaleCombo.SelectedItem = _scale
                    foundscale = True
                End If
            Next

            If foundscale = False Then
                ScaleCombo.SelectedIndex = 0
                _reportOptions.DefaultDrawingScale = Nothing
            End If

        Else

            ScaleCombo.SelectedIndex = 0
            _reportOptions.DefaultDrawingScale = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Binds the enum's Key and Value pairs to the combo and sets its enabled state on each Load.
    ''' </summary>
    Private Sub InitializeNorthIndicatorLocationCombo()
        ' The report keeps this control for later Print dialogs, so a later Load finds the combo
        ' still bound to the first list: unbinding empties it (Items.Clear left the binding, whose
        ' position the DisplayMember below then selected in the emptied list).
        NorthIndicatorCombo.DataSource = Nothing
        NorthIndicatorCombo.DisplayMember = "Name"
        With NorthIndicatorCombo
            .DataSource = EnumHelper.EnumHelper.EnumToList(GetType(NorthIndicatorLocation))
            .DisplayMember = "Value"
            .ValueMember = "Key"
        End With
        ' The stored location is used as a list position. It picks the right entry only while the
        ' enum's numeric values match the order in which EnumToList returns the entries.
        NorthIndicatorCombo.SelectedIndex = _reportOptions.NorthIndicatorLocation

        ' The combo is disabled only when both the cooling-load setting and the north-arrow
        ' setting are off (each Load, as a later Print dialog shows the same control). The stored
        ' location is still loaded and saved.
        If App.AW.CurrentDocument.DesignSettings.IncludeCoolingLoad = False AndAlso App.AW.Settings.ReportSettings.ShowNorthArrowOnDrawing = False Then
            NorthIndicatorCombo.Enabled = False
        Else
            NorthIndicatorCombo.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The only source of scales for both the scale combo and LoadSettings' name lookups.
    ''' </summary>
    Private Function StandardDrawingReportScales() As DrawingReportScaleCollection
        Return DrawingReportScaleCollection.StandardScales()
    End Function

    Private Sub PrinterCombo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles PrinterCombo.SelectionChangeCommitted

        ' Updates both _printerSettings and the options before the paper list is rebuilt, because
        ' LoadPaperSizes reads _printerSettings.
        Me.ReportPrinterName = PrinterCombo.SelectedItem

        ' Relists paper for the new printer and keeps the same paper name when the new printer
        ' offers it; otherwise it uses the printer's first paper size.
        LoadPaperSizes()

        RaiseEvent ReportOptionsChanged()

    End Sub

    Private Sub PaperSizeCombo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles PaperSizeCombo.SelectionChangeCommitted

        ' Stores the selected PaperSize object itself; only its name is persisted later.
        _reportOptions.PaperSize = PaperSizeCombo.SelectedItem
        RaiseEvent ReportOptionsChanged()

    End Sub

    Private Sub ScaleCombo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ScaleCombo.SelectionChangeCommitted

        _reportOptions.DefaultDrawingScale = ScaleCombo.SelectedItem

        RaiseEvent ReportOptionsChanged()

    End Sub

    Private Sub NorthIndicatorCombo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles NorthIndicatorCombo.SelectionChangeCommitted

        ' SelectedItem is a Key and Value pair from the bound list; the Key is read late-bound and
        ' converted to the Integer location.
        _reportOptions.NorthIndicatorLocation = CInt(NorthIndicatorCombo.SelectedItem.Key)

        RaiseEvent ReportOptionsChanged()

    End Sub

    ''' <summary>
    ''' This handler uses the checkbox's CheckValueChanged event rather than CheckedChanged.
    ''' </summary>
    Private Sub ShowLegendCheckBox_CheckValueChanged(sender As Object, e As EventArgs) Handles ShowLegendCheckBox.CheckValueChanged
        _reportOptions.TitleBlock = ShowLegendCheckBox.Checked
        RaiseEvent ReportOptionsChanged()
    End Sub

    ''' <summary>
    ''' Opens the standard page setup dialog on a copy of the printer's defaults, overlaid with the
    ''' options' color, margins and paper. Orientation is fixed to landscape, and the printer cannot
    ''' be changed in the dialog.
    ''' </summary>
    Private Sub PageMarginsButton_Click(sender As Object, e As EventArgs) Handles PageMarginsButton.Click

        Dim pageSetupDialog As New System.Windows.Forms.PageSetupDialog
        Dim pageSettings As New System.Drawing.Printing.PageSettings

        If _printerSettings.IsValid Then

            pageSetupDialog.AllowOrientation = False
            pageSetupDialog.AllowPaper = True
            pageSetupDialog.AllowPrinter = False

            ' Cloning keeps the dialog from editing the printer's default page settings.
            pageSettings = _printerSettings.DefaultPageSettings.Clone
            pageSettings.Color = _reportOptions.PrintColor
            ' Margins are cloned in both directions, so a cancelled dialog leaves the options'
            ' margins untouched and the options never share the dialog's object.
            pageSettings.Margins = _reportOptions.Margins.Clone
            pageSettings.Landscape = True
            pageSettings.PaperSize = _reportOptions.PaperSize

            pageSetupDialog.EnableMetric = True
            pageSetupDialog.PageSettings = pageSettings

            ' Only OK copies the margins and paper back; the paper combo is then realigned by
            ' name.
            If pageSetupDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                _reportOptions.Margins = pageSetupDialog.PageSettings.Margins.Clone
                _reportOptions.PaperSize = pageSetupDialog.PageSettings.PaperSize

                MatchPaperSize(pageSetupDialog.PageSettings.PaperSize)

                RaiseEvent ReportOptionsChanged()

            End If

        Else
            ' Without a valid printer there are no default page settings to show, so nothing is
            ' changed.
            MsgBox("You must select a printer.", MsgBoxStyle.OkOnly, "Valid Printer Required")

        End If

    End Sub

    Private Sub ColorCheckbox_CheckedChanged(sender As Object, e As EventArgs) Handles ColorCheckbox.CheckedChanged

        _reportOptions.PrintColor = ColorCheckbox.Checked

        RaiseEvent ReportOptionsChanged()

    End Sub

    Private Sub LineThicknessCombo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles LineThicknessCombo.SelectionChangeCommitted

        ' The items are the Integers 1 to 15, so the stored thickness is one of those values.
        _reportOptions.PenThickness = LineThicknessCombo.SelectedItem

        RaiseEvent ReportOptionsChanged()

    End Sub

    ''' <summary>
    ''' The first time, the dialog gets a deep clone of the document's layers, so the document's own
    ''' layers are not handed to it. After that, it gets the collection stored in the options.
    ''' </summary>
    Private Sub LayersButton_Click(sender As Object, e As EventArgs) Handles LayersButton.Click

        Dim layerdialog As New CustomizeLayersDialog

        Dim layers As CAD.Document.Collections.LayersCollection

        If _reportOptions.LayerSettings Is Nothing Then
            layers = App.AW.CurrentDocument.Layers.DeepClone
        Else
            layers = _reportOptions.LayerSettings
        End If

        ' The collection becomes the options' LayerSettings only when the dialog returns OK.
        If layerdialog.ShowDialog(layers) = Windows.Forms.DialogResult.OK Then
            _reportOptions.LayerSettings = layers

            RaiseEvent ReportOptionsChanged()
        End If


    End Sub

    Private Sub LogoCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles LogoCheckBox.CheckedChanged
        _reportOptions.ShowLogo = LogoCheckBox.Checked

        RaiseEvent ReportOptionsChanged()

    End Sub

    ''' <summary>
    ''' Writes the options under the "ReportSettings.DrawingReportOptions" section, either to
    ''' program settings (True) or to the current document's storage. Both branches write the same
    ''' keys.
    ''' </summary>
    Public Sub SaveSettings(Optional saveProgramDefault As Boolean = False) Implements IReportOptionControl.SaveSettings

        If saveProgramDefault = True Then

            Try
                If _reportOptions IsNot Nothing Then
                    ' The printer name comes from _printerSettings through the ReportPrinterName
                    ' getter.
                    App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "PrinterName") = ReportPrinterName

                    ' Paper and scale are saved by name and only when set, so an older stored name
                    ' stays in place while they are Nothing.
                    If _reportOptions.PaperSize IsNot Nothing Then
                        App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "PaperName") = _reportOptions.PaperSize.PaperName
                    End If

                    If _reportOptions.DefaultDrawingScale IsNot Nothing Then
                        App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "ScaleName") = _reportOptions.DefaultDrawingScale.Name
                    End If
                    App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "NorthIndicatorLocation") = _reportOptions.NorthIndicatorLocation
                    App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "ShowLegend") = _reportOptions.TitleBlock
                    App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "PrintColors") = _reportOptions.PrintColor
                    App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "ShowLogo") = _reportOptions.ShowLogo
                    App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "LineThickness") = _reportOptions.PenThickness
                    App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "PageMargins") = _reportOptions.Margins

                    ' Only the IDs of visible layers are saved; any layer not in the list counts
                    ' as hidden on load.
                    If _reportOptions.LayerSettings IsNot Nothing Then
                        Dim layersList As New List(Of String)
                        For Each layer As CAD.Document.CADLayer In _reportOptions.LayerSettings
                            If layer.Visible = True Then
                                layersList.Add(layer.ID)
                            End If
                        Next
                        App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "LayersIDList") = layersList
                    End If
                End If
            Catch
            End Try
        Else

            ' Errors are discarded, so a failure part way through leaves the earlier keys written
            ' and the later ones unchanged.
            Try
                If _reportOptions IsNot Nothing Then
                    App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "PrinterName") = ReportPrinterName

                    If _reportOptions.PaperSize IsNot Nothing Then
                        App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "PaperName") = _reportOptions.PaperSize.PaperName
                    End If

                    If _reportOptions.DefaultDrawingScale IsNot Nothing Then
                        App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "ScaleName") = _reportOptions.DefaultDrawingScale.Name
                    End If
                    App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "NorthIndicatorLocation") = _reportOptions.NorthIndicatorLocation
                    App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "ShowLegend") = _reportOptions.TitleBlock
                    App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "PrintColors") = _reportOptions.PrintColor
                    App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "ShowLogo") = _reportOptions.ShowLogo
                    App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "LineThickness") = _reportOptions.PenThickness
                    App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "PageMargins") = _reportOptions.Margins

                    If _reportOptions.LayerSettings IsNot Nothing Then
                        Dim layersList As New List(Of String)
                        For Each layer As CAD.Document.CADLayer In _reportOptions.LayerSettings
                            If layer.Visible = True Then
                                layersList.Add(layer.ID)
                            End If
                        Next
                        App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "LayersIDList") = layersList
                    End If
                End If
            Catch
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Reads the same keys that SaveSettings writes, from program settings (True) or from the
    ''' current document. Each read passes the current value as its default, so a missing key leaves
    ''' that option unchanged. The combos reflect the loaded values only if Initialize runs
    ''' afterwards.
    ''' </summary>
    Public Sub LoadSettings(Optional loadProgramDefault As Boolean = False) Implements IReportOptionControl.LoadSettings

        Dim layer As CAD.Document.CADLayer

        If loadProgramDefault = True Then

            Try

                ' A stored scale is applied only if its name is one of the standard scales;
                ' otherwise the current scale stays.
                Dim scaleName As String = App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "ScaleName", "")
                If Not String.IsNullOrEmpty(scaleName) Then
                    If StandardDrawingReportScales.Contains(scaleName) Then
                        _reportOptions.DefaultDrawingScale = StandardDrawingReportScales(scaleName)
                    End If

                End If

                _reportOptions.NorthIndicatorLocation = App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "NorthIndicatorLocation", _reportOptions.NorthIndicatorLocation)
                _reportOptions.TitleBlock = App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "ShowLegend", _reportOptions.TitleBlock)
                _reportOptions.PrintColor = App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "PrintColors", _reportOptions.PrintColor)
                _reportOptions.ShowLogo = App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "ShowLogo", _reportOptions.ShowLogo)
                _reportOptions.PenThickness = App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "LineThickness", _reportOptions.PenThickness)

                ' Layers are rebuilt from the document's current layers rather than from the saved
                ' list. Example: saved list L1, document layers L1 and L2, gives L1 visible and L2
                ' hidden. Saved IDs that the document no longer has are ignored.
                Dim layers As New CAD.Document.Collections.LayersCollection
                Dim currentlayers As CAD.Document.Collections.LayersCollection = App.AW.CurrentDocument.Layers.DeepClone
                Dim layerslist As List(Of String) = App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "LayersIDList", Nothing)
                If layerslist IsNot Nothing Then
                    For Each layer In currentlayers
                        If layerslist.Contains(layer.ID) Then
                            layer.Visible = True
                        Else
                            layer.Visible = False
                        End If
                        layers.Add(layer)
                    Next
                    ' A document with no layers leaves LayerSettings as it was.
                    If layers.Count > 0 Then
                        _reportOptions.LayerSettings = layers
                    End If
                End If

                ' Setting ReportPrinterName also points _printerSettings at the stored printer,
                ' which the paper lookup below depends on.
                ReportPrinterName = (App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "PrinterName", ReportPrinterName))

                ' A stored printer that is not installed is blanked and saved back to the same
                ' store. Loading then stops there, so the paper size and margins keep their
                ' current values.
                If CheckValidPrinter(ReportPrinterName) = False Then

                    ReportPrinterName = ""

                    SaveSettings(True)

                    Exit Sub

                End If

                ' Unlike LoadPaperSizes, the loop stops at the first name match, and no combo is
                ' touched here.
                Dim paperName As String = App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "PaperName", "")
                If Not _printerSettings.IsValid Then
                    paperName = ""
                End If

                Dim foundpapername As Boolean = False

                If _printerSettings.IsValid Then
                    For Each paper As Printing.PaperSize In _printerSettings.PaperSizes

                        If paperName = paper.PaperName Then
                            _reportOptions.PaperSize = paper
                            foundpapername = True
                            Exit For
                        End If

                    Next

                    ' With no stored paper or no match, the printer's first paper size is used.
                    If foundpapername = False Then

                        If _printerSettings IsNot Nothing Then
                            If _printerSettings.PaperSizes.Count > 0 Then
                                _reportOptions.PaperSize = _printerSettings.PaperSizes(0)
                            End If
                        End If
                    End If
                End If

                ' Margins are read last, so any earlier error inside the Try leaves them unloaded.
                _reportOptions.Margins = App.AW.Settings.Generic("ReportSettings.DrawingReportOptions", "PageMargins", _reportOptions.Margins)

            Catch
            End Try

        Else

            ' This branch mirrors the one above, but reads from the current document's storage.
            Try

                Dim scaleName As String = App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "ScaleName", "")
                If Not String.IsNullOrEmpty(scaleName) Then
                    If StandardDrawingReportScales.Contains(scaleName) Then
                        _reportOptions.DefaultDrawingScale = StandardDrawingReportScales(scaleName)
                    End If

                End If

                _reportOptions.NorthIndicatorLocation = App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "NorthIndicatorLocation", _reportOptions.NorthIndicatorLocation)
                _reportOptions.TitleBlock = App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "ShowLegend", _reportOptions.TitleBlock)
                _reportOptions.PrintColor = App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "PrintColors", _reportOptions.PrintColor)
                _reportOptions.ShowLogo = App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "ShowLogo", _reportOptions.ShowLogo)
                _reportOptions.PenThickness = App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "LineThickness", _reportOptions.PenThickness)

                Dim layers As New CAD.Document.Collections.LayersCollection
                Dim currentlayers As CAD.Document.Collections.LayersCollection = App.AW.CurrentDocument.Layers.DeepClone
                Dim layerslist As List(Of String) = App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "LayersIDList", Nothing)
                If layerslist IsNot Nothing Then
                    For Each layer In currentlayers
                        If layerslist.Contains(layer.ID) Then
                            layer.Visible = True
                        Else
                            layer.Visible = False
                        End If
                        layers.Add(layer)
                    Next
                    If layers.Count > 0 Then
                        _reportOptions.LayerSettings = layers
                    End If
                End If

                ReportPrinterName = (App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "PrinterName", ReportPrinterName))

                If CheckValidPrinter(ReportPrinterName) = False Then

                    ReportPrinterName = ""

                    ' The blanked printer is written back into the document's storage, along with
                    ' the other current values.
                    SaveSettings()

                    Exit Sub

                End If
                Dim paperName As String = App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "PaperName", "")
                If Not _printerSettings.IsValid Then
                    paperName = ""
                End If

                Dim foundpapername As Boolean = False

                If _printerSettings.IsValid Then
                    For Each paper As Printing.PaperSize In _printerSettings.PaperSizes

                        If paperName = paper.PaperName Then
                            _reportOptions.PaperSize = paper
                            foundpapername = True
                            Exit For
                        End If

                    Next

                    If foundpapername = False Then

                        If _printerSettings IsNot Nothing Then
                            If _printerSettings.PaperSizes.Count > 0 Then
                                _reportOptions.PaperSize = _printerSettings.PaperSizes(0)
                            End If
                        End If
                    End If
                End If

                ' Margins come last here too; the early exit on an unknown printer skips this step
                ' as well.
                _reportOptions.Margins = App.AW.CurrentDocument.GenericStorage("ReportSettings.DrawingReportOptions", "PageMargins", _reportOptions.Margins)

            Catch
            End Try

        End If

    End Sub

End Class
