' Fills a two-column table panel with a project's snow-melt report rows, or hides the panel and
' collapses its parent's third row when the document is drawing-only. Initialize stores the
' document, the panel and the name-column width, then runs the fill at once. The fill switches the
' panel to autosize growth, adds one name/value label pair per report item, and appends a Unit
' Load row at the index just after the last item. Every other method reads the stored fields, so
' Initialize is the only entry point.
Imports Belderio.Units
Imports DevComponents.DotNetBar
Imports Belderio.CAD.Document

Namespace PropertyControls.ProjectSummary
Public Class ProjectSummarySnowMeltLoadCalcInitializer

    Private m_document As CADDocument
    Private m_tableLayoutPanel As TableLayoutPanel

    ''' <summary>
    ''' Fixed width given to the name column (column 0), while the value column autosizes to its
    ''' text.
    ''' </summary>
    Private m_columnWidth As Integer

    Public Sub Initialize(ByVal project As CADDocument, ByVal tableLayoutContainer As TableLayoutPanel, ByVal columnWidth As Integer)

        m_document = project
        m_tableLayoutPanel = tableLayoutContainer
        Me.m_columnWidth = columnWidth

        FillSnowMeltEnergy()

    End Sub

    Private Sub FillSnowMeltEnergy()

        If Not m_document.DesignSettings.DrawingOnly Then

            FillFieldValues(m_document)

        Else
            m_tableLayoutPanel.Visible = False
            ' The parent must be a TableLayoutPanel with at least three row styles, or the cast or
            ' the index fails; zeroing row 2 keeps the hidden panel from leaving an empty band.
            CType(m_tableLayoutPanel.Parent, TableLayoutPanel).RowStyles(2).Height = 0
        End If

    End Sub


    Private Sub FillFieldValues(ByVal document As CADDocument)

        Dim snowmelt_method = LoopCADAddOnBase.Instance.SafeGetSnowMeltMethod(document)

        Dim reportItems = snowmelt_method.ReportSummaryDefaults(document)

        InitTableLayoutPanelForAutoSizeContainer()
        AddFieldsToTableLayoutPanel(reportItems)

        ' The Unit Load row goes at index Count, right after the item rows: with 3 items in rows 0
        ' to 2, it lands in row 3, which GrowStyle AddRows lets the panel create.
        AddSnowMeltFields(snowmelt_method, reportItems.Count)

    End Sub

    Private Sub InitTableLayoutPanelForAutoSizeContainer()

        m_tableLayoutPanel.AutoSize = True
        m_tableLayoutPanel.AutoSizeMode = AutoSizeMode.GrowAndShrink
        m_tableLayoutPanel.GrowStyle = TableLayoutPanelGrowStyle.AddRows
        m_tableLayoutPanel.RowStyles(0).SizeType = SizeType.AutoSize

        m_tableLayoutPanel.ColumnStyles(0).SizeType = SizeType.Absolute
        m_tableLayoutPanel.ColumnStyles(0).Width = Me.m_columnWidth
        m_tableLayoutPanel.ColumnStyles(1).SizeType = SizeType.AutoSize

    End Sub

    Private Sub AddFieldsToTableLayoutPanel(ByVal reportItems As ReportItemCollection)

        For i = 0 To reportItems.Count - 1

            Dim fieldLabel = AddFieldNameLabel(reportItems(i))

            Dim labelValue = AddFieldValueLabel(reportItems(i))

            m_tableLayoutPanel.Controls.Add(fieldLabel, 0, i)
            m_tableLayoutPanel.Controls.Add(labelValue, 1, i)

            If i <= (m_tableLayoutPanel.RowStyles.Count - 1) Then
            Else
                m_tableLayoutPanel.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            End If

            m_tableLayoutPanel.RowStyles(i).SizeType = SizeType.AutoSize

        Next

    End Sub

    Private Function AddFieldNameLabel(ByVal item As ReportItem) As LabelX

        Dim fieldLabel = InitBaseLabel()
        fieldLabel.Anchor = (AnchorStyles.Top Or AnchorStyles.Right)
        ' Control names come from the item name, so two items with the same name give two controls
        ' with the same Name.
        fieldLabel.Name = "LabelField" + item.Name
        fieldLabel.Text = item.Name & ":"

        Return fieldLabel

    End Function

    Private Function AddFieldValueLabel(ByVal item As ReportItem) As LabelX

        Dim labelValue = InitBaseLabel()
        labelValue.Anchor = (AnchorStyles.Top Or AnchorStyles.Left)
        labelValue.Name = "LabelValue" + item.Name
        ' Value and suffix are joined by a space, so an empty suffix leaves a trailing space.
        labelValue.Text = item.Value & " " & item.Suffix

        Return labelValue

    End Function

    Private Function InitBaseLabel() As LabelX

        Dim labelValue = New LabelX
        labelValue.AutoSize = True
        labelValue.BackgroundStyle.Class = ""
        labelValue.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square

        Return labelValue

    End Function

    Private Sub AddSnowMeltFields(ByVal snowMeltMethod As ISnowMeltMethod, ByVal rowIndex As Integer)

        ' The caption label goes in column 0 and the formatted load in column 1 of rowIndex. The
        ' load is computed from the document's radiant design defaults and rendered as value plus
        ' units by the unit load template.
        Dim lblValueUnitLoad = InitBaseLabel()
        lblValueUnitLoad.Anchor = (AnchorStyles.Top Or AnchorStyles.Right)
        lblValueUnitLoad.Name = "LabelValueUnitLoad"
        lblValueUnitLoad.Text = "Unit Load:"

        Dim lblFieldUnitLoad = InitBaseLabel()
        lblFieldUnitLoad.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        lblFieldUnitLoad.Name = "LabelFieldUnitLoad"

        lblFieldUnitLoad.Text = LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.ValueUnitsText(snowMeltMethod.Load(m_document.RadiantDesignDefaults))

        m_tableLayoutPanel.Controls.Add(lblValueUnitLoad, 0, rowIndex)
        m_tableLayoutPanel.Controls.Add(lblFieldUnitLoad, 1, rowIndex)

    End Sub

End Class
End Namespace
