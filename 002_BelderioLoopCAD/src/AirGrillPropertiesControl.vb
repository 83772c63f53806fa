Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

''' <summary>
''' The property control of supply and return air grills: the face width and length (inches) and
''' the turn (degrees) the selected grills share. A box left empty (the grills differ) leaves
''' that value of each grill as it is. Each kind of grill shows it under its own group key.
''' </summary>
Public Class AirGrillPropertiesControl
    Inherits UserControl
    Implements IEntityPropertyControl

#Region "Fields"
    Private ReadOnly m_Grills As New List(Of AirGrill)
    Private ReadOnly m_Width As New NumericUpDown With {.DecimalPlaces = 1, .Minimum = 1, .Maximum = 240}
    Private ReadOnly m_Length As New NumericUpDown With {.DecimalPlaces = 1, .Minimum = 1, .Maximum = 240}
    Private ReadOnly m_Rotation As New NumericUpDown With {.DecimalPlaces = 0, .Minimum = 0, .Maximum = 359}
#End Region

    ''' <summary>Lays out the three labelled boxes.</summary>
    Public Sub New()
        Dim table As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .Dock = DockStyle.Top}
        Dim rows = {("Width (in.)", m_Width), ("Length (in.)", m_Length), ("Rotation (deg.)", m_Rotation)}
        For i = 0 To rows.Length - 1
            table.Controls.Add(New Label With {.Text = rows(i).Item1, .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, i)
            table.Controls.Add(rows(i).Item2, 1, i)
        Next
        Controls.Add(table)
        AutoSize = True
    End Sub

    ''' <summary>The name of the group the grills' settings are shown under.</summary>
    Public Overridable Function _GroupKey() As String
        Return "Air Grill"
    End Function

    Private ReadOnly Property Title As String Implements IEntityPropertyControl.Title
        Get
            Return _GroupKey()
        End Get
    End Property

    ''' <summary>Takes the air grills among the entities; others are skipped.</summary>
    Public Sub Initialize(entities As EntityCollection) Implements IEntityPropertyControl.Initialize
        m_Grills.Clear()
        For Each e As CADEntity In entities
            Dim g = TryCast(e, AirGrill)
            If g IsNot Nothing Then m_Grills.Add(g)
        Next
        RefreshDisplay()
    End Sub

    Public Sub Initialize(entity As CADEntity) Implements IEntityPropertyControl.Initialize
        Initialize(New EntityCollection From {entity})
    End Sub

    ''' <summary>Shows each value the grills share; a box is left empty where they differ.</summary>
    Public Sub RefreshDisplay() Implements IEntityPropertyControl.RefreshDisplay
        ShowShared(m_Width, m_Grills.Select(Function(g) g.RawWidth))
        ShowShared(m_Length, m_Grills.Select(Function(g) g.RawLength))
        ShowShared(m_Rotation, m_Grills.Select(Function(g) g.RotationDeg))
    End Sub

    ''' <summary>Writes each box that holds a value into every grill.</summary>
    Public Sub DoUpdate() Implements IEntityPropertyControl.DoUpdate
        For Each g In m_Grills
            g.OpenForWrite()
            If m_Width.Text <> "" Then g.RawWidth = m_Width.Value
            If m_Length.Text <> "" Then g.RawLength = m_Length.Value
            If m_Rotation.Text <> "" Then g.RotationDeg = m_Rotation.Value
        Next
    End Sub

    Private Shared Sub ShowShared(ByVal box As NumericUpDown, ByVal values As IEnumerable(Of Double))
        Dim distinct = values.Distinct().ToList()
        If distinct.Count = 1 Then
            box.Value = Math.Max(box.Minimum, Math.Min(box.Maximum, CDec(distinct(0))))
            box.Text = box.Value.ToString()
        Else
            box.Text = ""
        End If
    End Sub

End Class
