Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Radiant.ISO11855
Imports Belderio.Units

''' <summary>
''' The panel temperature test: for a panel structure and tube of the radiant provider, at a tube
''' spacing and floor covering, the panel's heating and cooling KH values, and for a supply,
''' return and room temperature the heat flux the floor gives and its mean surface temperature
''' (ISO 11855: q = KH·ΔθH with the log mean water to room temperature difference; the surface is
''' q / 10.8 W/m²·K above the room).
''' </summary>
Public Class PanelCalcTestDialog
    Inherits Form

#Region "Fields"
    Private m_Provider As LoopCADData
    Private ReadOnly m_Layout As New TableLayoutPanel
    Private ReadOnly m_PanelList As New ComboBox
    Private ReadOnly m_TubeList As New ComboBox
    Private ReadOnly m_Spacing As New NumericUpDown
    Private ReadOnly m_Covering As New NumericUpDown
    Private ReadOnly m_Supply As New NumericUpDown
    Private ReadOnly m_Return As New NumericUpDown
    Private ReadOnly m_Room As New NumericUpDown
    Private ReadOnly m_Result As New TextBox
    Private WithEvents m_Calculate As New Button
#End Region

#Region "Construction"
    ''' <summary>Makes the dialog: the inputs in imperial units, a Calculate button and the results.</summary>
    Public Sub New()
        Me.Text = "Test Panel Temperatures"
        Me.Size = New Size(520, 560)
        Me.StartPosition = FormStartPosition.CenterParent
        m_Layout.Dock = DockStyle.Fill
        m_Layout.ColumnCount = 2
        m_PanelList.DropDownStyle = ComboBoxStyle.DropDownList
        m_TubeList.DropDownStyle = ComboBoxStyle.DropDownList
        SetRange(m_Spacing, 2, 48, 12, 1)
        SetRange(m_Covering, 0, 10, 1, 2)
        SetRange(m_Supply, 33, 212, 120, 1)
        SetRange(m_Return, 33, 212, 100, 1)
        SetRange(m_Room, 33, 100, 68, 1)
        AddRow("Panel structure", m_PanelList)
        AddRow("Tube", m_TubeList)
        AddRow("Tube spacing (in)", m_Spacing)
        AddRow("Floor covering (R)", m_Covering)
        AddRow("Supply water (°F)", m_Supply)
        AddRow("Return water (°F)", m_Return)
        AddRow("Room (°F)", m_Room)
        m_Calculate.Text = "Calculate"
        m_Layout.Controls.Add(m_Calculate)
        m_Layout.SetColumnSpan(m_Calculate, 2)
        m_Result.Multiline = True
        m_Result.ReadOnly = True
        m_Result.ScrollBars = ScrollBars.Vertical
        m_Result.Dock = DockStyle.Fill
        m_Result.Height = 160
        m_Layout.Controls.Add(m_Result)
        m_Layout.SetColumnSpan(m_Result, 2)
        Me.Controls.Add(m_Layout)
    End Sub

    Private Shared Sub SetRange(box As NumericUpDown, min As Decimal, max As Decimal, value As Decimal, decimals As Integer)
        box.Minimum = min
        box.Maximum = max
        box.DecimalPlaces = decimals
        box.Value = value
    End Sub

    Private Sub AddRow(caption As String, input As Control)
        m_Layout.Controls.Add(New Label With {.Text = caption, .AutoSize = True, .Anchor = AnchorStyles.Left})
        input.Dock = DockStyle.Fill
        m_Layout.Controls.Add(input)
    End Sub

    ''' <summary>Lists the provider's panel structures and tubes to choose from.</summary>
    Public Sub Init(provider As LoopCADData)
        m_Provider = provider
        m_PanelList.Items.Clear()
        m_TubeList.Items.Clear()
        If provider Is Nothing Then Return
        For Each panel In provider.PanelStructures
            m_PanelList.Items.Add(panel)
        Next
        For Each tube In provider.TubeTypes
            m_TubeList.Items.Add(tube)
        Next
        m_PanelList.DisplayMember = "Name"
        If m_PanelList.Items.Count > 0 Then m_PanelList.SelectedIndex = 0
        If m_TubeList.Items.Count > 0 Then m_TubeList.SelectedIndex = 0
    End Sub
#End Region

#Region "Calculation"
    ''' <summary>
    ''' The log mean temperature difference between the water (supply to return) and the room:
    ''' (θV − θR) / ln((θV − θi) / (θR − θi)); the plain difference when supply and return are equal.
    ''' Any unit of temperature difference, the same for all three.
    ''' </summary>
    Public Shared Function LogMeanTemperatureDifference(supply As Double, returnTemp As Double, room As Double) As Double
        Dim dSupply As Double = supply - room
        Dim dReturn As Double = returnTemp - room
        If dSupply <= 0 OrElse dReturn <= 0 Then
            Throw New ArgumentException("The supply and return water must both be warmer than the room.")
        End If
        If Math.Abs(dSupply - dReturn) < 0.000001 Then Return dSupply
        Return (dSupply - dReturn) / Math.Log(dSupply / dReturn)
    End Function

    ''' <summary>The mean surface temperature (°C) of a floor heating a room at roomC with flux q (W/m²).</summary>
    Public Shared Function AverageSurfaceTemperature(q As Double, roomC As Double) As Double
        Return roomC + q / ISO11855Functions.FloorHeatingSurfaceCoefficient
    End Function

    Private Sub m_Calculate_Click(sender As Object, e As EventArgs) Handles m_Calculate.Click
        Dim panel = TryCast(m_PanelList.SelectedItem, RadiantPanelStructure)
        Dim tube = TryCast(m_TubeList.SelectedItem, TubeType)
        If panel Is Nothing OrElse tube Is Nothing Then
            m_Result.Text = "Choose a panel structure and a tube."
            Return
        End If
        Try
            Dim spacing As Measure(Of UnitLength) = CDbl(m_Spacing.Value) * UnitLength.Inches
            Dim covering As Measure(Of UnitRValue) = CDbl(m_Covering.Value) * UnitRValue.R
            Dim calc As New FloorCalculations
            Dim khHeating As Double = calc.KH_Heating(panel, tube, spacing, covering).ConvertTo(UnitUValue.USI)
            Dim khCooling As Double = calc.KH_Cooling(panel, tube, spacing, covering).ConvertTo(UnitUValue.USI)
            Dim supplyC As Double = (CDbl(m_Supply.Value) * UnitTemperature.Fahernheit).ConvertTo(UnitTemperature.Celcius)
            Dim returnC As Double = (CDbl(m_Return.Value) * UnitTemperature.Fahernheit).ConvertTo(UnitTemperature.Celcius)
            Dim roomC As Double = (CDbl(m_Room.Value) * UnitTemperature.Fahernheit).ConvertTo(UnitTemperature.Celcius)
            Dim dT As Double = LogMeanTemperatureDifference(supplyC, returnC, roomC)
            Dim q As Double = khHeating * dT
            Dim surface As Measure(Of UnitTemperature) = AverageSurfaceTemperature(q, roomC) * UnitTemperature.Celcius
            m_Result.Text = String.Join(vbCrLf, {
                "KH heating: " & khHeating.ToString("0.000") & " W/m²·K",
                "KH cooling: " & khCooling.ToString("0.000") & " W/m²·K",
                "Log mean water to room difference: " & dT.ToString("0.00") & " K",
                "Heat flux: " & (q * UnitPowerFlux.Watts_Per_m2).ToString(UnitPowerFlux.Btu_per_Hour_per_ft2, "0.0") & " Btu/h·ft²",
                "Mean surface temperature: " & surface.ToString(UnitTemperature.Fahernheit, "0.0") & " °F"})
        Catch ex As Exception
            m_Result.Text = ex.Message
        End Try
    End Sub
#End Region

End Class
