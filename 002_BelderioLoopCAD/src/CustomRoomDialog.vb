Imports Belderio.CAD.Application
Imports Belderio.Units

''' <summary>
''' Asks for the width and height of a rectangle (a room or snow melt area of custom size), in the
''' workspace's length units. OK is taken only when both are positive lengths.
''' </summary>
Public Class CustomRoomDialog
    Inherits Form

#Region "Fields"
    Private ReadOnly m_WidthBox As New TextBox With {.Dock = DockStyle.Fill}
    Private ReadOnly m_HeightBox As New TextBox With {.Dock = DockStyle.Fill}
    Private m_RoomWidth As Measure(Of UnitLength)
    Private m_RoomHeight As Measure(Of UnitLength)
#End Region

    Public Sub New()
        Text = "Custom Size"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        ClientSize = New Size(260, 110)
        Dim table As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .RowCount = 3, .Padding = New Padding(8)}
        table.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 70))
        table.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        table.Controls.Add(New Label With {.Text = "Width:", .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, 0)
        table.Controls.Add(m_WidthBox, 1, 0)
        table.Controls.Add(New Label With {.Text = "Height:", .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, 1)
        table.Controls.Add(m_HeightBox, 1, 1)
        Dim buttons As New FlowLayoutPanel With {.FlowDirection = FlowDirection.RightToLeft, .Dock = DockStyle.Fill}
        Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        Dim ok As New Button With {.Text = "OK"}
        AddHandler ok.Click, AddressOf OkClick
        buttons.Controls.Add(cancel)
        buttons.Controls.Add(ok)
        table.Controls.Add(buttons, 0, 2)
        table.SetColumnSpan(buttons, 2)
        Controls.Add(table)
        AcceptButton = ok
        CancelButton = cancel
    End Sub

    ''' <summary>The width entered.</summary>
    Public ReadOnly Property RoomWidth As Measure(Of UnitLength)
        Get
            Return m_RoomWidth
        End Get
    End Property

    ''' <summary>The height entered.</summary>
    Public ReadOnly Property RoomHeight As Measure(Of UnitLength)
        Get
            Return m_RoomHeight
        End Get
    End Property

    ''' <summary>Shows the dialog with width and height filled in; RoomWidth and RoomHeight hold the lengths after OK.</summary>
    Public Overloads Function ShowDialog(ByVal width As Measure(Of UnitLength), ByVal height As Measure(Of UnitLength)) As DialogResult
        m_RoomWidth = width
        m_RoomHeight = height
        m_WidthBox.Text = Template.ValueUnitsText(width)
        m_HeightBox.Text = Template.ValueUnitsText(height)
        Return ShowDialog()
    End Function

    ''' <summary>
    ''' Reads both boxes; True (and the lengths kept) when both hold a length above zero, else a message
    ''' names the box to correct.
    ''' </summary>
    Public Function TryAccept(ByVal widthText As String, ByVal heightText As String) As Boolean
        Dim w As Measure(Of UnitLength) = Nothing, h As Measure(Of UnitLength) = Nothing
        If Not Template.TryParse(widthText, w) OrElse w.RawValue <= 0 Then
            MsgBox("Enter a width greater than zero.", MsgBoxStyle.Exclamation, Text)
            Return False
        End If
        If Not Template.TryParse(heightText, h) OrElse h.RawValue <= 0 Then
            MsgBox("Enter a height greater than zero.", MsgBoxStyle.Exclamation, Text)
            Return False
        End If
        m_RoomWidth = w
        m_RoomHeight = h
        Return True
    End Function

    Private Sub OkClick(ByVal sender As Object, ByVal e As EventArgs)
        If TryAccept(m_WidthBox.Text, m_HeightBox.Text) Then
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    Private Shared ReadOnly Property Template As MeasureTemplate(Of UnitLength)
        Get
            Return App.AW.MeasureDisplayTemplates.LongLengthTemplate
        End Get
    End Property

End Class
