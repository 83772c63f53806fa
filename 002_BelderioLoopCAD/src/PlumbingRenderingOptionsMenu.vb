' Builds the "Annotations" button for this menu on the first read of Control and keeps it in a
' private field, so later reads return the same button. The button holds one sub item, a container
' hosting a PlumbingRenderingSettingsContol, which opens when the button is clicked.
Imports System.ComponentModel
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document
Imports DevComponents.DotNetBar
''' <summary>
''' Plumbing Rendering options menu
''' </summary>
Public Class PlumbingRenderingOptionsMenu
    Inherits Belderio.CAD.Application.MenuItemBase
    'Radiant Heating Rendering options
    Private _radiantHeatingRenderingOptions As ButtonItem
    '
    ''' <summary>
    ''' Gets the rendering settings control
    ''' </summary>
    Public Overrides ReadOnly Property Control As DevComponents.DotNetBar.BaseItem

        Get
            '
            If _radiantHeatingRenderingOptions Is Nothing Then
                _radiantHeatingRenderingOptions = New ButtonItem
                _radiantHeatingRenderingOptions.Visible = True
                _radiantHeatingRenderingOptions.Text = "Annotations"
                _radiantHeatingRenderingOptions.AutoExpandOnClick = True
                ' DotNetBar sub items are items, not WinForms controls, so a ControlContainerItem
                ' is needed to place the settings control inside the button.
                Dim csc As New ControlContainerItem
                _radiantHeatingRenderingOptions.SubItems.Add(csc)
                csc.Control = New PlumbingRenderingSettingsContol()
            End If
            'Return the control
            Return _radiantHeatingRenderingOptions
        End Get
    End Property
    '
End Class
