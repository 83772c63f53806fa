' Collects an air handler's external static pressure and blower capacity in a fixed modal form.
' Both entry boxes are bound by name to the ESP and BlowerCapacity properties, which start from
' the handler's current values. OK commits both boxes before the form closes, and the caller then
' reads the properties and checks IsValid, since OK closes the dialog whatever was entered.
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.UI
Imports Belderio.Units

''' <summary>
''' Asks for a new air handler's external static pressure and blower capacity before it is placed.
''' The entries are valid when both are above zero.
''' </summary>
Public Class AirHandlerInitializeDialog
    Inherits Form

#Region "Fields"
    Private ReadOnly m_ESPBox As New MeasureInputTextBox With {.AutoSize = True}
    Private ReadOnly m_BlowerBox As New MeasureInputTextBox With {.AutoSize = True}
    ''' <summary>
    ''' Backing values the bound boxes read and write through ESP and BlowerCapacity; they start as
    ''' the handler's values.
    ''' </summary>
    Private m_ESP As Measure(Of UnitPressure)
    Private m_BlowerCapacity As Measure(Of UnitVolumetricFlowRate)
#End Region

    ''' <summary>Shows the handler's current values to start from.</summary>
    Public Sub New(ByVal handler As AirHandler)
        Text = "Air Handler"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink
        m_ESP = handler.ESP
        m_BlowerCapacity = handler.BlowerCapacity
        Dim table As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Dock = DockStyle.Fill, .Padding = New Padding(8)}
        table.Controls.Add(New Label With {.Text = "External static pressure", .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, 0)
        table.Controls.Add(m_ESPBox, 1, 0)
        table.Controls.Add(New Label With {.Text = "Blower capacity", .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, 1)
        table.Controls.Add(m_BlowerBox, 1, 1)
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
        Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        Dim buttons As New FlowLayoutPanel With {.AutoSize = True, .FlowDirection = FlowDirection.RightToLeft, .Dock = DockStyle.Fill}
        ' With right-to-left flow the first control added sits rightmost, so Cancel ends up on the
        ' right and OK to its left.
        buttons.Controls.AddRange({cancel, ok})
        table.Controls.Add(buttons, 0, 2)
        table.SetColumnSpan(buttons, 2)
        Controls.Add(table)
        AcceptButton = ok
        CancelButton = cancel
        ' Binding by property name lets each box write through the matching setter, with the
        ' static-pressure and blower templates giving their units and format.
        m_ESPBox.BindValue(Me, NameOf(ESP), LoopCADAddOnBase.MeasureInputTemplates.StaticPressureTemplate)
        m_BlowerBox.BindValue(Me, NameOf(BlowerCapacity), LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate)
        ' Commit text still being edited in either box so it reaches the properties before the
        ' dialog result closes the form.
        AddHandler ok.Click, Sub()
                                 m_ESPBox.CommitEntry()
                                 m_BlowerBox.CommitEntry()
                             End Sub
    End Sub

    ''' <summary>The external static pressure entered.</summary>
    Public Property ESP As Measure(Of UnitPressure)
        Get
            Return m_ESP
        End Get
        Set(value As Measure(Of UnitPressure))
            m_ESP = value
        End Set
    End Property

    ''' <summary>The blower capacity entered.</summary>
    Public Property BlowerCapacity As Measure(Of UnitVolumetricFlowRate)
        Get
            Return m_BlowerCapacity
        End Get
        Set(value As Measure(Of UnitVolumetricFlowRate))
            m_BlowerCapacity = value
        End Set
    End Property

    ''' <summary>True when both values are above zero.</summary>
    Public ReadOnly Property IsValid As Boolean
        Get
            ' A missing measure or a raw value of zero or below fails; an ESP of 0 is invalid
            ' whatever the blower capacity.
            Return m_ESP IsNot Nothing AndAlso m_ESP.RawValue > 0 AndAlso m_BlowerCapacity IsNot Nothing AndAlso m_BlowerCapacity.RawValue > 0
        End Get
    End Property

End Class
