Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The main menu's line on prices: when the prices of the main add-on's currency were last
    ''' retrieved, or that they never were.
    ''' </summary>
    Public Class MainMenuPricingUpdateControl
        Inherits UserControl

        Private ReadOnly m_Label As New System.Windows.Forms.Label With {.AutoSize = True, .Dock = DockStyle.Fill}

        Public Sub New()
            Me.Controls.Add(m_Label)
        End Sub

        ''' <summary>When the prices of currencyID (US/USA or CAD/CDN) were last retrieved; MinValue when never.</summary>
        Public Shared Function LastRetrieved(ByVal currencyID As String) As Date
            Select Case If(currencyID, "").ToUpperInvariant()
                Case "US", "USA"
                    Return App.AW.Settings.LastRetrievedPricingUS
                Case "CAD", "CDN"
                    Return App.AW.Settings.LastRetrievedPricingCAD
                Case Else
                    Return Date.MinValue
            End Select
        End Function

        ''' <summary>The date of the last price retrieval for the add-on's currency, in words (the materials list shows it too).</summary>
        Public Shared Function PricingText() As String
            Dim last = LastRetrieved(If(App.AW.MainAddOn?.Info.CurrencyID, ""))
            Return If(last = Date.MinValue, "Prices have not been updated.", "Prices updated " & last.ToShortDateString() & ".")
        End Function

        ''' <summary>Shows the date of the last price retrieval for the add-on's currency.</summary>
        Public Sub RefreshPricing()
            m_Label.Text = PricingText()
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            RefreshPricing()
        End Sub

        ''' <summary>The text shown.</summary>
        Public Overrides Property Text As String
            Get
                Return m_Label.Text
            End Get
            Set(ByVal value As String)
                m_Label.Text = value
            End Set
        End Property
    End Class

End Namespace
