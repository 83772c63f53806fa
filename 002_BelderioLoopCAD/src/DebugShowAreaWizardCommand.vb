Imports System.ComponentModel
Imports Belderio.CAD.Application
Imports Belderio.UI
Imports Belderio.Units

''' <summary>
''' Shows the area calculator: the floor area of an irregular room worked out as a sum of
''' rectangles (length times width). On OK the total is put on the clipboard, in the room area
''' template's unit, to be pasted into an area cell.
''' </summary>
Public Class DebugShowAreaWizardCommand
    Inherits CommandBase

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Area Calculator"
        End Get
    End Property

    Public Overrides Sub Execute()
        Using dialog As New AreaWizardDialog
            If dialog.ShowDialog() = DialogResult.OK Then
                Clipboard.SetText(App.AW.MeasureInputTemplates.RoomAreaInputTemplate.ValueText(dialog.TotalArea))
            End If
        End Using
    End Sub

End Class

''' <summary>One rectangle of the area calculator: its length and width, and their product.</summary>
Public Class AreaWizardPiece
    Implements INotifyPropertyChanged

    Private m_Length As Measure(Of UnitLength) = UnitLength.Zero
    Private m_Width As Measure(Of UnitLength) = UnitLength.Zero

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>The rectangle's length.</summary>
    Public Property Length As Measure(Of UnitLength)
        Get
            Return m_Length
        End Get
        Set(value As Measure(Of UnitLength))
            m_Length = If(value, UnitLength.Zero)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Area"))
        End Set
    End Property

    ''' <summary>The rectangle's width.</summary>
    Public Property Width As Measure(Of UnitLength)
        Get
            Return m_Width
        End Get
        Set(value As Measure(Of UnitLength))
            m_Width = If(value, UnitLength.Zero)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Area"))
        End Set
    End Property

    ''' <summary>Length times width.</summary>
    Public ReadOnly Property Area As Measure(Of UnitArea)
        Get
            Return (m_Length.ConvertTo(UnitLength.Meters) * m_Width.ConvertTo(UnitLength.Meters)) * UnitArea.Meters2
        End Get
    End Property

End Class

''' <summary>The area calculator: a list of rectangles and the sum of their areas.</summary>
<DesignerCategory("Code")>
Public Class AreaWizardDialog
    Inherits Form

    Private ReadOnly m_Pieces As New BindingList(Of AreaWizardPiece)
    Private WithEvents m_Grid As New DataGridView With {.Dock = DockStyle.Fill, .AutoGenerateColumns = False, .AllowUserToAddRows = True}
    Private ReadOnly m_Total As New Label With {.Dock = DockStyle.Bottom, .Height = 24, .TextAlign = ContentAlignment.MiddleRight}

    Public Sub New()
        Text = "Area Calculator"
        Size = New Size(420, 360)
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        ShowInTaskbar = False
        Dim lengthTemplate = App.AW.MeasureInputTemplates.ExposedWallLengthInputTemplate
        m_Grid.Columns.Add(New MeasureDataViewColumn(lengthTemplate) With {.HeaderText = "Length", .DataPropertyName = "Length"})
        m_Grid.Columns.Add(New MeasureDataViewColumn(lengthTemplate) With {.HeaderText = "Width", .DataPropertyName = "Width"})
        m_Grid.Columns.Add(New MeasureDataViewColumn(App.AW.MeasureInputTemplates.RoomAreaInputTemplate) With {.HeaderText = "Area", .DataPropertyName = "Area", .ReadOnly = True})
        m_Grid.DataSource = m_Pieces
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
        Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
        buttons.Controls.Add(cancel)
        buttons.Controls.Add(ok)
        Controls.Add(m_Grid)
        Controls.Add(m_Total)
        Controls.Add(buttons)
        AcceptButton = ok
        CancelButton = cancel
        AddHandler m_Pieces.ListChanged, Sub() ShowTotal()
        ShowTotal()
    End Sub

    ''' <summary>The sum of the rectangles' areas.</summary>
    Public ReadOnly Property TotalArea As Measure(Of UnitArea)
        Get
            Dim total As Measure(Of UnitArea) = UnitArea.Zero
            For Each p In m_Pieces
                total = total + p.Area
            Next
            Return total
        End Get
    End Property

    ''' <summary>The rectangles.</summary>
    Public ReadOnly Property Pieces As BindingList(Of AreaWizardPiece)
        Get
            Return m_Pieces
        End Get
    End Property

    Private Sub ShowTotal()
        m_Total.Text = "Total: " & App.AW.MeasureInputTemplates.RoomAreaInputTemplate.ValueUnitsText(TotalArea)
    End Sub

End Class
