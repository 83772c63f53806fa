' Lets the user edit the current document's Manual J hot water pipe list in a grid and writes the
' result back to the document as an undoable change. ReadProperties wraps a clone of the
' document's pipe collection in a view object. It rebuilds the grid columns when needed and binds
' the grid to the view through a BindingSource. Adding, removing and editing rows change only that
' clone, and each change refreshes the labels showing total exposed length and heat loss.
' ApplyProperties commits the clone only when it differs from the document's collection.
' ReadProperties must run before the buttons or ApplyProperties are used, because they depend on
' the view and binding source it creates.
Imports System.Windows.Forms
Imports Belderio.CAD.Application
Imports Belderio.EnumHelper
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Library
Imports Belderio.UI
Imports Belderio.Units
Imports DevComponents.DotNetBar.Controls

Public Class MJHotWaterPipesSettings
    Inherits UserControl
    Implements ISettingsTab

#Region " Private Fields "
    ''' <summary>
    ''' Wraps the cloned collection that the grid edits, and supplies the TotalExposedLength and
    ''' TotalHeatloss values shown in the labels.
    ''' </summary>
    Private m_JHotWaterPiping_MJHotWaterPipeSettingsView As JHotWaterPipingCollection_MJHotWaterPipeSettingsView
    Private m_BindingSource As BindingSource
    Private m_HotWaterPipeTypes As List(Of String)
    ''' <summary>
    ''' Unit system the current columns were built for; ReadProperties compares it with the
    ''' document's units to decide whether the headers, which carry unit symbols, must be rebuilt.
    ''' </summary>
    Private m_UnitSystem As UnitSystem
    ''' <summary>
    ''' Returned through ISettingsTab.ID; Description below serves as both the tab's description and
    ''' its name.
    ''' </summary>
    Private Const ID As String = "MJHOTWATERPIPES"
    Private Const Description As String = "Hot Water Pipes"
#End Region

#Region " ISettingsTab Implementation "

    Public Sub ApplyProperties() Implements ISettingsTab.ApplyProperties
        Dim newJHotWaterPiping = m_JHotWaterPiping_MJHotWaterPipeSettingsView.InnerJHotWaterPipingCollection

        ' When the edited list equals the stored one, nothing is written, so no empty undo step is
        ' recorded.
        If newJHotWaterPiping.IsEqualTo(App.AW.CurrentDocument.DesignSettings.ManualJ.HotWaterPipes) = False Then
            App.AW.BeginTransaction("Edit Hot Water Pipes")
            ' The design settings are pushed before the assignment so that undo restores the
            ' previous pipe list; swapping these two lines would record the new list instead.
            App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument.DesignSettings)
            App.AW.CurrentDocument.DesignSettings.ManualJ.HotWaterPipes = newJHotWaterPiping
            App.AW.CommitTransaction()
        End If

    End Sub

    Private ReadOnly Property ItemID() As String Implements ISettingsTab.ID
        Get
            Return ID
        End Get
    End Property

    Private ReadOnly Property ItemDescription() As String Implements ISettingsTab.Description
        Get
            Return Description
        End Get
    End Property

    ''' <summary>
    ''' Setup the work grid with data from the design manager.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReadProperties() Implements ISettingsTab.ReadProperties
        ' A clone keeps grid edits off the document until ApplyProperties compares and commits
        ' them.
        m_JHotWaterPiping_MJHotWaterPipeSettingsView = New JHotWaterPipingCollection_MJHotWaterPipeSettingsView(App.AW.CurrentDocument.DesignSettings.ManualJ.HotWaterPipes.Clone())
        ' Columns are rebuilt when the grid has none or when the document's unit system differs
        ' from the one seen at the last read, for example after switching from one unit system to
        ' another.
        If DataGridViewHotWaterPipes.Columns.Count = 0 Or m_UnitSystem <> App.AW.CurrentDocument.DesignUnits.UnitSystem Then InitializeDataGridViewColumns()
        ' Recorded after the check so that the next read compares against the units the columns
        ' were just built for.
        m_UnitSystem = App.AW.CurrentDocument.DesignUnits.UnitSystem

        ' A new BindingSource is created on every read, so rows left over from a previous read are
        ' dropped.
        InitializeDataSource()
    End Sub

    Private ReadOnly Property IsEnabled() As Boolean Implements ISettingsTab.TabEnabled
        Get
            ' The tab is enabled only when the add-on is in Manual J mode.
            Return LoopCADAddOnBase.Instance.IsManualJ
        End Get
    End Property

    Private ReadOnly Property ItemName() As String Implements ISettingsTab.TabName
        Get
            Return Description
        End Get
    End Property

    ''' <summary>
    ''' Always passes; bad cell input is reported by the DataError handler instead.
    ''' </summary>
    Public Function ValidateTab() As Boolean Implements ISettingsTab.ValidateTab
        Return True
    End Function
#End Region

#Region " Properties "

    ''' <summary>
    ''' Gets the LoopCAD MeasureInputTemplates
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Private ReadOnly Property MeasureInputTemplates() As LoopCADInputTemplates
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates
        End Get
    End Property

    ''' <summary>
    ''' Gets the air temperature input template.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Private ReadOnly Property MeasureInputTemplateAirTemperature() As MeasureInputTemplate(Of UnitTemperature)
        Get
            ' The air temperature column takes its template from the application's outdoor heating
            ' design temperature template, so it uses that template's unit rather than a LoopCAD
            ' template.
            Return App.AW.MeasureInputTemplates.OutdoorHeatingDesignTemperatureInputTemplate
        End Get
    End Property

    ''' <summary>
    ''' Gets the measure display templates.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Private ReadOnly Property MeasureDisplayTemplates() As Units.Templates.UnitTemplates
        Get
            Return App.AW.MeasureDisplayTemplates
        End Get
    End Property

    ''' <summary>
    ''' Lazy load this list because creating it takes a while for some reason.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Private ReadOnly Property HotWaterPipeTypes() As List(Of String)
        Get
            ' The list is built on first access and reused by every later column rebuild.
            If m_HotWaterPipeTypes Is Nothing Then
                m_HotWaterPipeTypes = New List(Of String)
                ' Each item from EnumToList is cast to a pair of enum value and text, and only the
                ' text is kept, so the combo column offers and binds those strings for PipeType.
                For Each o As Object In EnumHelper.EnumHelper.EnumToList(GetType(JHotWaterPipeType))
                    Dim kvp As KeyValuePair(Of System.Enum, String) = CType(o, KeyValuePair(Of System.Enum, String))
                    m_HotWaterPipeTypes.Add(kvp.Value)
                Next
            End If
            Return m_HotWaterPipeTypes
        End Get
    End Property


#End Region

#Region " Public Methods "

    Public Sub New()
        InitializeComponent()
        ' Columns are built here so the grid has them before the first read; ReadProperties
        ' rebuilds them only when the units change.
        InitializeDataGridViewColumns()
    End Sub
#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Setup the binding to the design manager data
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeDataSource()
        m_BindingSource = New BindingSource()
        m_BindingSource.DataSource = m_JHotWaterPiping_MJHotWaterPipeSettingsView

        ' The grid is bound only when a view exists, while the binding source is created either
        ' way.
        If Not m_JHotWaterPiping_MJHotWaterPipeSettingsView Is Nothing Then
            ' Assign the DataGridView to the BindingSource.
            DataGridViewHotWaterPipes.DataSource = m_BindingSource
        End If

        ' Update Calculated values
        UpdateCalculatedValues()

    End Sub

    ''' <summary>
    ''' Setup the columns
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub InitializeDataGridViewColumns()
        ' Existing columns are cleared first, so a rebuild replaces the columns instead of adding
        ' a second set.
        DataGridViewHotWaterPipes.Columns.Clear()
        ' Prevent columns from being added automatically.
        DataGridViewHotWaterPipes.AutoGenerateColumns = False

        ' A DropDownList style allows only the listed type strings for PipeType, with no free
        ' text.
        Dim columnSizeType As New DataGridViewComboBoxExColumn With
        {
            .HeaderText = "Size/Type",
            .Name = "ColumnSizeType",
            .DataPropertyName = "PipeType",
            .Visible = True,
            .Width = 60,
            .DropDownStyle = ComboBoxStyle.DropDownList,
            .DataSource = HotWaterPipeTypes
            }

        ' The header's unit symbol is fixed at build time, which is why a change of units needs a
        ' rebuild.
        Dim ColumnExposedLength As New MeasureDataViewColumn(MeasureInputTemplates.ExposedLengthInputTemplate) With
        {
            .HeaderText = String.Format("Exposed Length ({0})", MeasureInputTemplates.ExposedLengthInputTemplate.Unit.UnitSymbol),
            .Name = "ColumnExposedLength",
            .DataPropertyName = "ExposedLength",
            .Visible = True,
            .Width = 60
            }
        ColumnExposedLength.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ColumnExposedLength.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        Dim ColumnIsInsulated = New DevComponents.DotNetBar.Controls.DataGridViewCheckBoxXColumn() With
        {
        .HeaderText = "Insulated",
            .Name = "ColumnInsulated",
            .DataPropertyName = "Insulated",
            .Visible = True,
            .Width = 60
        }
        ColumnIsInsulated.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ColumnIsInsulated.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter


        Dim ColumnWaterTemp As New MeasureDataViewColumn(MeasureInputTemplates.WaterTemperatureTemplate) With
        {
            .HeaderText = String.Format("Water Temp ({0})", MeasureInputTemplates.WaterTemperatureTemplate.Unit.UnitSymbol),
            .Name = "ColumnWaterTemp",
            .DataPropertyName = "WaterTemp",
            .Visible = True,
            .Width = 60
            }
        ColumnWaterTemp.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ColumnWaterTemp.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        Dim ColumnAirTemp As New MeasureDataViewColumn(MeasureInputTemplateAirTemperature) With
        {
            .HeaderText = String.Format("Air Temp ({0})", MeasureInputTemplateAirTemperature.Unit.UnitSymbol),
            .Name = "ColumnAirTemp",
            .DataPropertyName = "AirTemp",
            .Visible = True,
            .Width = 60
            }
        ColumnAirTemp.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ColumnAirTemp.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' Shows the computed Heatloss value, so it is read-only and shaded to set it apart from
        ' the input columns.
        Dim ColumnPipeLoss As New MeasureDataViewColumn(MeasureInputTemplates.HeatLossTemplate) With
        {
            .DataPropertyName = "Heatloss",
            .HeaderText = String.Format("Pipe Loss ({0})", MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol),
            .ReadOnly = True
            }
        ColumnPipeLoss.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ColumnPipeLoss.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        ColumnPipeLoss.DefaultCellStyle.BackColor = SystemColors.GradientInactiveCaption

        ' Attach the columns to the grid.
        With DataGridViewHotWaterPipes.Columns
            ' The order of these Add calls sets the left-to-right column order in the grid.
            .Add(columnSizeType)
            .Add(ColumnExposedLength)
            .Add(ColumnIsInsulated)
            .Add(ColumnWaterTemp)
            .Add(ColumnAirTemp)
            .Add(ColumnPipeLoss)

        End With

    End Sub

#End Region

#Region " Event Handlers "

    Private Sub AddHotWaterPipe(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAddHotWaterPipe.Click
        ' Appends a new item to the cloned list; the totals update on the next cell value change.
        m_BindingSource.AddNew()
    End Sub

    Private Sub RemoveHotWaterPipe(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonRemoveHotWaterPipe.Click
        ' The guard skips removal when there is no current row; for example, an empty list has
        ' Position -1 and Count 0.
        If m_BindingSource.Position >= 0 AndAlso m_BindingSource.Position < m_BindingSource.Count Then
            m_BindingSource.RemoveCurrent()
            ' Removing a row does not raise CellValueChanged, so the totals are refreshed here
            ' directly.
            UpdateCalculatedValues()
        End If
    End Sub

    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewHotWaterPipes.CellValueChanged
        ' Every committed cell edit recomputes both totals from the view.
        UpdateCalculatedValues()
    End Sub

    ''' <summary>
    ''' Formats the view's totals with units; exposed length uses the input template, and heat loss
    ''' uses the display template.
    ''' </summary>
    Private Sub UpdateCalculatedValues()
        ' Update Calculated values
        LabelExposedLength.Text = MeasureInputTemplates.ExposedLengthInputTemplate.ValueUnitsText(m_JHotWaterPiping_MJHotWaterPipeSettingsView.TotalExposedLength)
        LabelSegmentLoss.Text = MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(m_JHotWaterPiping_MJHotWaterPipeSettingsView.TotalHeatloss)
    End Sub

    Private Sub DataGridView1_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridViewHotWaterPipes.DataError
        ' Errors raised while only displaying a cell are ignored, as are errors with a negative
        ' column index; the rest are shown with the column header as the title.
        If e.Context <> DataGridViewDataErrorContexts.Display AndAlso
        e.ColumnIndex >= 0 Then
            Dim columnName As String = DataGridViewHotWaterPipes.Columns(e.ColumnIndex).HeaderText
            Dim errorContent As String
            ' A range error shows only its message; any other exception shows its full text,
            ' including the stack trace.
            If TypeOf e.Exception Is ArgumentOutOfRangeException Then
                errorContent = e.Exception.Message
            Else
                errorContent = e.Exception.ToString
            End If
            MsgBox(errorContent, MsgBoxStyle.OkOnly, columnName)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Nothing is reset here; every ReadProperties call rebuilds the view and the binding anew.
    ''' </summary>
    Public Sub Clear() Implements ISettingsTab.Clear

    End Sub
End Class
