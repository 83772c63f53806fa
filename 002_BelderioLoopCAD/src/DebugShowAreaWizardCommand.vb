Imports Belderio.CAD.Application
Imports Belderio.Units

''' <summary>
''' Shows the area calculator: the user lists rectangles (length and width, in the workspace's
''' length units) and reads each one's area and their total, e.g. to work out an area to type in.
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
            dialog.ShowDialog()
        End Using
    End Sub

End Class

''' <summary>
''' The area calculator: a row per rectangle (length, width, its area) and the total area of the
''' rows whose length and width both read as lengths.
''' </summary>
Public Class AreaWizardDialog
    Inherits Form

    Private ReadOnly m_Grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = True}
    Private ReadOnly m_TotalLabel As New Label With {.Dock = DockStyle.Bottom, .Height = 24, .TextAlign = ContentAlignment.MiddleRight}

    Public Sub New()
        Text = "Area Calculator"
        ClientSize = New Size(360, 260)
        StartPosition = FormStartPosition.CenterParent
        m_Grid.Columns.Add("Length", "Length")
        m_Grid.Columns.Add("Width", "Width")
        m_Grid.Columns.Add("Area", "Area")
        m_Grid.Columns("Area").ReadOnly = True
        AddHandler m_Grid.CellEndEdit, Sub() UpdateAreas()
        Controls.Add(m_Grid)
        Controls.Add(m_TotalLabel)
        UpdateAreas()
    End Sub

    ''' <summary>The area of a rectangle given as texts of its length and width, or Nothing when either does not read as a length.</summary>
    Public Shared Function RectangleArea(ByVal lengthText As String, ByVal widthText As String, ByVal template As MeasureTemplate(Of UnitLength)) As Measure(Of UnitArea)
        Dim l As Measure(Of UnitLength) = Nothing, w As Measure(Of UnitLength) = Nothing
        If Not template.TryParse(lengthText, l) OrElse Not template.TryParse(widthText, w) Then Return Nothing
        Return New Measure(Of UnitArea)(l.ConvertTo(UnitLength.Meters) * w.ConvertTo(UnitLength.Meters), UnitArea.Meters2)
    End Function

    ' Fills each row's area and the total.
    Private Sub UpdateAreas()
        Dim lengths = App.AW.MeasureDisplayTemplates.LongLengthTemplate
        Dim total As Measure(Of UnitArea) = UnitArea.Zero
        For Each row As DataGridViewRow In m_Grid.Rows
            If row.IsNewRow Then Continue For
            Dim a = RectangleArea(CStr(row.Cells("Length").Value), CStr(row.Cells("Width").Value), lengths)
            row.Cells("Area").Value = If(a Is Nothing, "", App.AW.MeasureInputTemplates.RoomAreaInputTemplate.ValueUnitsText(a))
            If a IsNot Nothing Then total = total + a
        Next
        m_TotalLabel.Text = "Total: " & App.AW.MeasureInputTemplates.RoomAreaInputTemplate.ValueUnitsText(total)
    End Sub

End Class
