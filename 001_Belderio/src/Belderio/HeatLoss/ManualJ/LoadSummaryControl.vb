Imports System.ComponentModel
Imports Belderio.Units

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>
    ''' Shows a zone's Manual J load summary (heating, and the peak season's sensible and latent
    ''' gains by part) as a page, in Btu/h and ft².
    ''' </summary>
    <DesignerCategory("Code")>
    Public Class ManualJLoadSummaryControl
        Inherits UserControl

        Private ReadOnly m_Browser As New WebBrowser With {.Dock = DockStyle.Fill, .AllowNavigation = False, .IsWebBrowserContextMenuEnabled = False}
        Private m_ZoneLoad As JZoneLoad

        Public Sub New()
            Controls.Add(m_Browser)
        End Sub

        ''' <summary>The load shown; <see cref="RefreshView"/> shows a new one.</summary>
        Public Property ZoneLoad As JZoneLoad
            Get
                Return m_ZoneLoad
            End Get
            Set(value As JZoneLoad)
                m_ZoneLoad = value
            End Set
        End Property

        ''' <summary>Rebuilds the page from <see cref="ZoneLoad"/> (blank without one).</summary>
        Public Sub RefreshView()
            Dim body = Worksheets.Worksheets.MJSummaryTable(m_ZoneLoad, New MeasureTemplate(Of UnitPower)(UnitPower.Btu_per_Hour, "#,##0"), New MeasureTemplate(Of UnitArea)(UnitArea.Feet2, "#,##0"))
            m_Browser.DocumentText = Worksheets.Worksheets.GenerateHTML(body)
        End Sub
    End Class
End Namespace
