Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Units
Imports DevComponents.DotNetBar

''' <summary>
''' A popup entry with a slider that sets a water temperature supply's heating temperature, in
''' whole degrees of the water temperature template's unit. The value shows beside the slider while
''' it moves; letting go stores it as the user's temperature (one undoable step) and runs the
''' radiant calculations of its circuits again.
''' </summary>
Public Class WaterTempSliderControl
    Inherits MenuItemBase

#Region "Fields"
    ''' <summary>The slider's range, in °F: the supply temperatures radiant and snow melt systems use.</summary>
    Private Const MinTempF As Double = 60.0
    Private Const MaxTempF As Double = 180.0

    Private ReadOnly m_Supply As WaterTemperatureSupply
    Private m_Item As ControlContainerItem
    Private m_Panel As Panel
    Private WithEvents m_Slider As TrackBar
    Private m_Label As Label
    Private m_Unit As UnitTemperature
#End Region

    ''' <summary>The entry for supply.</summary>
    Public Sub New(ByVal supply As WaterTemperatureSupply)
        m_Supply = supply
    End Sub

    ''' <summary>The supply the slider sets.</summary>
    Public ReadOnly Property Supply As WaterTemperatureSupply
        Get
            Return m_Supply
        End Get
    End Property

    Public Overrides ReadOnly Property Control As BaseItem
        Get
            If m_Item Is Nothing Then
                m_Unit = LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.Unit
                m_Label = New Label With {.AutoSize = False, .Width = 60, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}
                m_Slider = New TrackBar With {.Width = 160, .TickStyle = TickStyle.None, .Dock = DockStyle.Left}
                m_Slider.Minimum = CInt(Math.Ceiling((MinTempF * UnitTemperature.Fahernheit).ConvertTo(m_Unit)))
                m_Slider.Maximum = CInt(Math.Floor((MaxTempF * UnitTemperature.Fahernheit).ConvertTo(m_Unit)))
                Dim current = m_Supply.Heating_Temperature
                If current IsNot Nothing Then
                    m_Slider.Value = Math.Max(m_Slider.Minimum, Math.Min(m_Slider.Maximum, CInt(Math.Round(current.ConvertTo(m_Unit)))))
                End If
                m_Panel = New Panel With {.Width = 224, .Height = 32}
                m_Panel.Controls.Add(m_Label)
                m_Panel.Controls.Add(m_Slider)
                ShowValue()
                m_Item = New ControlContainerItem
                m_Item.Control = m_Panel
            End If
            Return m_Item
        End Get
    End Property

    ''' <summary>The temperature the slider is at.</summary>
    Private ReadOnly Property SliderTemperature As Measure(Of UnitTemperature)
        Get
            Return m_Slider.Value * m_Unit
        End Get
    End Property

    Private Sub ShowValue()
        m_Label.Text = m_Slider.Value.ToString() & " " & m_Unit.Symbol
    End Sub

    Private Sub m_Slider_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_Slider.ValueChanged
        ShowValue()
    End Sub

    ''' <summary>Stores the temperature when the slider is let go (nothing when it did not change).</summary>
    Private Sub m_Slider_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles m_Slider.MouseUp
        Dim value = SliderTemperature
        Dim current = m_Supply.Heating_Temperature
        If current IsNot Nothing AndAlso Math.Round(current.ConvertTo(m_Unit)) = m_Slider.Value AndAlso m_Supply.IsUserHeatingTemp Then Exit Sub
        App.AW.BeginTransaction("Water Temperature")
        m_Supply.OpenForWrite()
        m_Supply.Heating_Temperature = value
        m_Supply.IsUserHeatingTemp = True
        EditorFunctions.RecalculateRadiantSystem(m_Supply.Circuits)
        App.AW.CommitTransaction()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If m_Panel IsNot Nothing Then m_Panel.Dispose()
            If m_Item IsNot Nothing Then m_Item.Dispose()
            m_Panel = Nothing
            m_Item = Nothing
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
