' Shows and edits a wall's heat-loss settings in a Windows Forms control, with a binding wrapper
' as its data source. LinkToObjects stores the wrapper and then calls LoadControls, which binds
' panel visibility, check states, measure boxes and the HTML summary browser to it. Check-box
' handlers write only user-made changes back to the wrapper. A PropertyChanged handler refreshes
' input templates when the wall height changes. A nested builder assembles HTML table markup in a
' single buffer that is wrapped in a table header and footer when read.
Imports Belderio.CAD.Application

Class MJWallPropertiesControl

    ''' <summary>
    ''' Collects table rows as HTML in stringBuild. The Add methods append rows in call order.
    ''' FormattedHTMLText then puts the table header (and the caption, if one is set) in front and
    ''' the footer at the end. Reading that property changes the buffer itself, so read it once per
    ''' table and call Clear before building another.
    ''' </summary>
    Private Class HTMLTableBuilder

        Private stringBuild As New Text.StringBuilder

        ''' <summary>
        ''' The brace placeholders are filled in by GetTableHeader. The width is always 100%.
        ''' </summary>
        Private Const CTableHeader = "<Table cellSpacing={CellSpacing} cellPadding={CellPadding} width=100% border={BorderSize}>"
        Private Const CTableFooter = "</Table>"

        Public Property HeaderTextSize As Integer = 3
        Public Property NormalTextSize As Integer = 1
        Public Property FontFace As String = "Arial"
        Public Property CellSpacing As Integer = 0
        Public Property CellPadding As Integer = 0
        Public Property BorderSize As Integer = 1

        ''' <summary>
        ''' Caption state set by SetFormattedHeader. Empty or Nothing text means no caption is
        ''' emitted.
        ''' </summary>
        Private fhText As String
        Private fhSize As Integer
        Private fhBold As Boolean

        ''' <summary>
        ''' Replaces each placeholder with the current property value, which Replace turns into a
        ''' string. With the defaults it yields cellSpacing=0 cellPadding=0 border=1.
        ''' </summary>
        Private Function GetTableHeader() As String
            Dim tableHeader As New Text.StringBuilder
            tableHeader.Append(CTableHeader)
            tableHeader.Replace("{CellPadding}", CellPadding)
            tableHeader.Replace("{CellSpacing}", CellSpacing)
            tableHeader.Replace("{BorderSize}", BorderSize)
            Return tableHeader.ToString
        End Function

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Runs the parameterless constructor first, then overrides the two text sizes and the font
        ''' face for the cells.
        ''' </summary>
        Public Sub New(hTextSize As Integer, nTextSize As Integer, ftFace As String)
            Me.New
            HeaderTextSize = hTextSize
            NormalTextSize = nTextSize
            FontFace = ftFace
        End Sub

        Public ReadOnly Property FormattedHTMLText As String
            Get
                ' Without caption text, only the table header is prepended. Otherwise a Caption
                ' element follows the header, ahead of any rows.
                If String.IsNullOrEmpty(fhText) Then
                    stringBuild.Insert(0, GetTableHeader)
                Else
                    stringBuild.Insert(0, GetTableHeader + GetFormattedHeader)
                End If

                stringBuild.Append(CTableFooter)
                Return stringBuild.ToString
            End Get
        End Property

        Public Sub SetFormattedHeader(s As String, bold As Boolean, fontSize As Integer)
            fhBold = bold
            fhSize = fontSize
            fhText = s
        End Sub

        ''' <summary>
        ''' Builds the Caption from the fields set by SetFormattedHeader. The face is written as
        ''' Arial here whatever FontFace holds. For example, bold=True and size 2 give style
        ''' FONT-WEIGHT:bold and font size=2.
        ''' </summary>
        Public Function GetFormattedHeader() As String
            Dim boldstring As String
            If fhBold Then
                boldstring = "bold"
            Else
                boldstring = "normal"
            End If

            Dim html = "<Caption style=""text-align:left"">" + "<font size=" + fhSize.ToString + " face=Arial" +
                                " style=""FONT-WEIGHT:" + boldstring + """>" _
                          + fhText + "</font>" + "</Caption>"
            Return html
        End Function

        Public Sub AddBreak()
            stringBuild.Append("<BR>")
        End Sub

        ''' <summary>
        ''' Header rows use HeaderTextSize and bold weight. Data rows use NormalTextSize and normal
        ''' weight.
        ''' </summary>
        Public Sub AddHeaderSection(items() As String, columnWidths() As Integer)
            AddRowOfTextBoxesWithHeaderOption(items, columnWidths, HeaderTextSize, True)
        End Sub

        Public Sub AddDataSection(items() As String, columnWidths() As Integer)
            AddRowOfTextBoxesWithHeaderOption(items, columnWidths, NormalTextSize, False)
        End Sub

        ''' <summary>
        ''' Same output as AddEmptyRow: a row holding one empty cell.
        ''' </summary>
        Public Sub AddBlankRow()
            AddEmptyRow()
        End Sub

        Public Sub AddEmptyRow()
            stringBuild.Append("<TR><TD></TD></TR>")
        End Sub

        ''' <summary>
        ''' Styled like a data row. The overload below takes an explicit font size instead of
        ''' NormalTextSize.
        ''' </summary>
        Public Sub AddOtherHeader(Items() As String, columnWidths() As Integer)
            AddRowOfTextBoxesWithHeaderOption(Items, columnWidths, NormalTextSize, False)
        End Sub

        Public Sub AddOtherHeader(Items() As String, columnWidths() As Integer, newSize As Integer)
            AddRowOfTextBoxesWithHeaderOption(Items, columnWidths, newSize, False)
        End Sub

        ''' <summary>
        ''' Writes one centered cell per entry of Items. Each cell's percentage width is taken from
        ''' columnWidths at the same index, so columnWidths needs at least as many entries as Items.
        ''' For example, items {"A","B"} with widths {30,70} give cells of width=30% and width=70%.
        ''' </summary>
        Public Sub AddRowOfTextBoxesWithHeaderOption(Items() As String, columnWidths() As Integer, FontSize As Integer, Bold As Boolean)

            Dim BoldString As String
            If Bold = True Then
                BoldString = "bold"
            Else
                BoldString = "normal"
            End If

            stringBuild.Append("<TR>")


            For ColumnIndex As Integer = Items.GetLowerBound(0) To Items.GetUpperBound(0)

                If ColumnIndex > Items.GetUpperBound(0) Then
                    stringBuild.Append("<TD align=center>" + "<font size=" + FontSize.ToString + " face=" + FontFace + " style=" + """" + "FONT-WEIGHT:" + BoldString + """" + ">" + "&nbsp" + "</font>" + "</TD>")
                Else
                    stringBuild.Append("<TD align=center width=" + columnWidths(ColumnIndex).ToString + "%>" + "<font size=" + FontSize.ToString + " face=" + FontFace + " style=" + """" + "FONT-WEIGHT:" + BoldString + """" + ">" + Items(ColumnIndex) + "</font>" + "</TD>")
                End If

            Next ColumnIndex
            stringBuild.Append("</TR>")
        End Sub

        ''' <summary>
        ''' Drops the caption and starts an empty buffer, so the next FormattedHTMLText holds only
        ''' rows added after this call.
        ''' </summary>
        Public Sub Clear()
            fhText = String.Empty
            stringBuild = New Text.StringBuilder
        End Sub
    End Class


    ''' <summary>
    ''' Declared WithEvents so that assigning it in LinkToObjects hooks the PropertyChanged handler
    ''' below.
    ''' </summary>
    Private WithEvents m_WallBinder As PropertyControls.BindingWrapperClasses.WallSummaryTabControl

    ''' <summary>
    ''' Must be called before LoadControls runs, because LoadControls reads m_WallBinder everywhere.
    ''' </summary>
    Public Sub LinkToObjects(wall As PropertyControls.BindingWrapperClasses.WallSummaryTabControl)
        Me.m_WallBinder = wall
        LoadControls()
    End Sub

    ''' <summary>
    ''' Each control's bindings are cleared before adding new ones, because adding a second binding
    ''' for the same control property throws. That makes this method repeatable each time a new
    ''' wrapper is linked.
    ''' </summary>
    Public Sub LoadControls()


        ExcludeFromHLCalcCheckBoxX.DataBindings.Clear()
        AllowCircuitsBelowCheckBoxX.DataBindings.Clear()

        BasementPanel.DataBindings.Clear()
        BasementPanel.DataBindings.Add("Visible", m_WallBinder, "IsBasementFieldVisible")

        DepthPanel.DataBindings.Clear()
        DepthPanel.DataBindings.Add("Visible", m_WallBinder, "IsDepthBelowGradeVisible")

        ' Clearing again discards the binding just added, so BasementPanel's visibility ends up
        ' following IsBasementConstructionVisible.
        BasementPanel.DataBindings.Clear()
        BasementPanel.DataBindings.Add("Visible", m_WallBinder, "IsBasementConstructionVisible")

        BasementHeightPanel.DataBindings.Clear()
        BasementHeightPanel.DataBindings.Add("Visible", m_WallBinder, "IsBasementAboveGradeVisible")

        TotalAreaBelowGradePanel.DataBindings.Clear()
        TotalAreaBelowGradePanel.DataBindings.Add("Visible", m_WallBinder, "IsTotalAreaBGVisible")

        FullHBasementCheckBoxX.DataBindings.Clear()
        FullHBasementCheckBoxX.DataBindings.Add("Visible", m_WallBinder, "IsBasementFieldVisible")

        TotalLengthPanel.DataBindings.Clear()
        TotalLengthPanel.DataBindings.Add("Visible", m_WallBinder, "IsTotalLengthVisible")


        TotalGrossAreaPanel.DataBindings.Clear()
        TotalGrossAreaPanel.DataBindings.Add("Visible", m_WallBinder, "IsTotalGrossAreaVisible")


        ' The full-height state is copied only when exposed basement walls exist. Otherwise the
        ' check box keeps its previous state.
        If m_WallBinder.HasExposedBasementWalls Then
            FullHBasementCheckBoxX.CheckState = m_WallBinder.FullHeightBasement
        End If

        ExcludeFromHLCalcCheckBoxX.CheckState = m_WallBinder.ExcludeFromHeatloss
        ExcludeFromHLCalcCheckBoxX.Visible = True

        ' The circuits-below option appears only when the selection has non-boundary walls and no
        ' room-boundary walls. In every other case it is hidden.
        If m_WallBinder.HasNonBoundaryWalls = True And m_WallBinder.HasRoomBoundaryWalls = False Then

            AllowCircuitsBelowCheckBoxX.CheckState = m_WallBinder.AllowCircuitsBelow
            AllowCircuitsBelowCheckBoxX.Visible = True
        Else
            AllowCircuitsBelowCheckBoxX.Visible = False
        End If

        TotalWallHeightInputBox.BindValue(m_WallBinder, "TotalWallHeight", App.AW.MeasureInputTemplates.CeilingHeightInputTemplate)
        DepthBelowGradeInputBox.BindValue(m_WallBinder, "DepthBelowGrade", m_WallBinder.BasementDepthBGInputTemplate)
        BasementHeightAGInputBox.BindValue(m_WallBinder, "BasementHeightAboveGrade", m_WallBinder.BasementHeightAboveGradeInputTemplate)


        BasementHeightAGInputBox.DataBindings.Clear()
        BasementHeightAGInputBox.DataBindings.Add("Enabled", m_WallBinder, "IsBasementAboveGradeEnabled")

        ' The visibility set to True above is from here on driven by IsExcludeFromHLVisible.
        ExcludeFromHLCalcCheckBoxX.DataBindings.Clear()
        ExcludeFromHLCalcCheckBoxX.DataBindings.Add("Visible", m_WallBinder, "IsExcludeFromHLVisible")

        WallConstructionInputTextBox.BindValue(m_WallBinder, "AboveGradeConstruction", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        WallConstructionInputTextBox.StructureType = HeatLoss.StructureConstructionTypes.GenericBuildingConstruction

        BasementConstructionInputTextBox.BindValue(m_WallBinder, "BasementWallConstruction", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        BasementConstructionInputTextBox.StructureType = HeatLoss.StructureConstructionTypes.BasementConstruction

        TotalAreaBelowGradeMeasureLabel.BindValue(m_WallBinder, "TotalBelowGradeArea", App.AW.MeasureInputTemplates.RoomAreaInputTemplate)
        TotalGrossAreaMeasureLabel.BindValue(m_WallBinder, "TotalGrossArea", App.AW.MeasureInputTemplates.RoomAreaInputTemplate)
        TotalLengthMeasureLabel.BindValue(m_WallBinder, "TotalExposedLength", App.AW.MeasureInputTemplates.ExposedWallLengthInputTemplate)

        ' One Clear covers both bindings, so Enabled and Visible are both rebuilt here.
        OverrideDesignTempsCheckBoxX.DataBindings.Clear()
        OverrideDesignTempsCheckBoxX.DataBindings.Add("Enabled", m_WallBinder, "IsDesignTempOverrideOptionEnabled")
        OverrideDesignTempsCheckBoxX.DataBindings.Add("Visible", m_WallBinder, "IsDesignTempOverrideOptionVisible")
        OverrideDesignTempsCheckBoxX.CheckState = m_WallBinder.OverrideDesignTemps

        DesignTempOverridesPanel.DataBindings.Clear()
        DesignTempOverridesPanel.DataBindings.Add("Visible", m_WallBinder, "AreDesignTempOverridesVisible")

        ExteriorWinterTempMeasureInputTextBox.BindValue(m_WallBinder, "ExteriorWinterTemp", m_WallBinder.ExteriorWinterTempOverrideInputTemplate)
        ExteriorSummerTempMeasureInputTextBox.BindValue(m_WallBinder, "ExteriorSummerTemp", m_WallBinder.ExteriorSummerTempOverrideInputTemplate)


        ' Stops any pending load before the DocumentText binding is replaced with the wrapper's
        ' SummaryHTML.
        WebBrowser1.Stop()
        WebBrowser1.DataBindings.Clear()
        WebBrowser1.DataBindings.Add("DocumentText", m_WallBinder, "SummaryHTML")
    End Sub

    ''' <summary>
    ''' Binding.ReadValue pushes each data-source value back into its control property. Only direct
    ''' children of this control are walked, so bindings on controls nested inside panels are not
    ''' re-read.
    ''' </summary>
    Public Sub ReadControls()
        Dim c As Control
        For Each c In Me.Controls
            For Each b As Binding In c.DataBindings
                b.ReadValue()
            Next
        Next

    End Sub


    Public ReadOnly Property Title() As String
        Get
            Return "Wall Properties"
        End Get
    End Property

    ''' <summary>
    ''' When TotalWallHeight changes, the two basement templates are re-read from the wrapper so the
    ''' input boxes use whatever templates it now returns.
    ''' </summary>
    Private Sub m_WallBinder_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Handles m_WallBinder.PropertyChanged
        Select Case e.PropertyName

            Case "TotalWallHeight"
                BasementHeightAGInputBox.Template = m_WallBinder.BasementHeightAboveGradeInputTemplate
                DepthBelowGradeInputBox.Template = m_WallBinder.BasementDepthBGInputTemplate


        End Select
    End Sub

    Private Sub MeasureInputTextBox1_ButtonClick(sender As Object, e As EventArgs) Handles WallConstructionInputTextBox.ButtonClick, BasementConstructionInputTextBox.ButtonClick

        ' The implicit conversion of sender requires both handled boxes to be
        ' BuildingConstructionInputTextBox.
        Dim BCInputTextBox As Belderio.Heatloss.UI.BuildingConstructionInputTextBox = sender

        ' The heat-loss method is looked up by the current document's HeatlossMethodID. Its
        ' construction selection controls are handed to the picker.
        Dim ho As IHeatlossMethod = LoopCADAddOnBase.HeatlossMethods(True)(App.AW.CurrentDocument.DesignSettings.HeatlossMethodID)

        BCInputTextBox.SelectConstruction(BCInputTextBox, App.AW.MeasureDisplayTemplates, ho.ConstructionSelectionControls, App.AW.MainAddOn.SettingsPath)

    End Sub


    Private Sub FullHBasementCheckBoxX_CheckedChangedEx(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles FullHBasementCheckBoxX.CheckedChangedEx

        ' Changes made from code, such as assigning CheckState in LoadControls, are skipped, so
        ' loading values never writes back into the wrapper.
        If e.EventSource <> DevComponents.DotNetBar.eEventSource.Code Then m_WallBinder.FullHeightBasement = e.NewChecked.CheckState

    End Sub

    Private Sub AllowCircuitsBelowCheckBoxX_CheckedChangedEx(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles AllowCircuitsBelowCheckBoxX.CheckedChangedEx
        If e.EventSource <> DevComponents.DotNetBar.eEventSource.Code Then m_WallBinder.AllowCircuitsBelow = e.NewChecked.CheckState
    End Sub

    Private Sub ExcludeFromHLCalcCheckBoxX_CheckedChangedEx(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles ExcludeFromHLCalcCheckBoxX.CheckedChangedEx
        If e.EventSource <> DevComponents.DotNetBar.eEventSource.Code Then m_WallBinder.ExcludeFromHeatloss = e.NewChecked.CheckState
    End Sub

    Private Sub OverrideDesignTempsCheckBoxX_CheckedChangedEx(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles OverrideDesignTempsCheckBoxX.CheckedChangedEx

        If e.EventSource <> DevComponents.DotNetBar.eEventSource.Code Then m_WallBinder.OverrideDesignTemps = e.NewChecked.CheckState
    End Sub

    Private Sub UnconditionedAmbientTextBox_ButtonClick(sender As Object, e As EventArgs) Handles ExteriorSummerTempMeasureInputTextBox.ButtonClick, ExteriorWinterTempMeasureInputTextBox.ButtonClick
        ' Only clicks whose event args are exactly MouseEventArgs open the dialog. Other click
        ' sources do nothing.
        If e.GetType().Equals(GetType(MouseEventArgs)) Then
            Using d As New UnconditionedSpaceAmbientDialog(True, True, App.AW.CurrentDocument.DesignSettings.DesignLocation)

            ' On OK, the winter and summer temperatures are both written, whichever of the two
            ' buttons was clicked.
            If d.ShowDialog() = DialogResult.OK Then

                WinterTempValueChanged(d.HeatingAmbientTemperature)
                SummerTempValueChanged(d.CoolingAmbientTemperature)

            End If
            End Using

        End If
    End Sub

    ''' <summary>
    ''' Sets the wrapper value first, then the box directly, and forces an immediate repaint rather
    ''' than waiting for binding to refresh the display.
    ''' </summary>
    Private Sub WinterTempValueChanged(temp As Units.Measure(Of Units.UnitTemperature))
        m_WallBinder.ExteriorWinterTemp = temp
        ExteriorWinterTempMeasureInputTextBox.SetValue(temp)
        ExteriorWinterTempMeasureInputTextBox.Update()
        ExteriorWinterTempMeasureInputTextBox.Refresh()
    End Sub

    Private Sub SummerTempValueChanged(temp As Units.Measure(Of Units.UnitTemperature))
        m_WallBinder.ExteriorSummerTemp = temp
        ExteriorSummerTempMeasureInputTextBox.SetValue(temp)
        ExteriorSummerTempMeasureInputTextBox.Update()
        ExteriorSummerTempMeasureInputTextBox.Refresh()
    End Sub


End Class
