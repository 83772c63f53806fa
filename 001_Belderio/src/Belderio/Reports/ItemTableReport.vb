Imports System.Text.RegularExpressions
Imports DataDynamics.ActiveReports

Namespace Belderio.Reports

    ''' <summary>
    ''' The rows of an item table: a name, a value and the units text after it.
    ''' </summary>
    Public Class ReportItemCollection
        Inherits Belderio.Units.ReportItemCollection

        ''' <summary>
        ''' Adds a row only when the value has text; returns the row, or Nothing when none was added.
        ''' </summary>
        Public Function AddNewIfNotEmpty(name As String, value As Object, Optional suffix As String = "") As Belderio.Units.ReportItem
            If value Is Nothing OrElse String.IsNullOrWhiteSpace(value.ToString) Then Return Nothing
            Return AddNew(name, value, suffix)
        End Function

        ''' <summary>
        ''' Adds count empty rows, to space groups of rows apart.
        ''' </summary>
        Public Overloads Sub AddBlankRow(count As Integer)
            For i = 1 To count
                AddBlankRow()
            Next
        End Sub

    End Class

    ''' <summary>
    ''' A three-column table of named values (Name, Value, Units) filled through ReportItems.
    ''' A value or units text of "&lt;SPAN&gt;" lets the other one run across both columns, and a
    ''' cell written in &lt;b&gt;...&lt;/b&gt; prints bold (other markup is not printed).
    ''' </summary>
    Public Class ItemTableReport
        Inherits TableReport

#Region "Constants"
        ''' <summary>The marker of a value or units cell merged with its neighbour.</summary>
        Public Const SpanMarker As String = "<SPAN>"
#End Region

        Private m_ReportItems As New ReportItemCollection

        ''' <summary>
        ''' A table with the given widths (inches) of the name, value and units columns.
        ''' </summary>
        Public Sub New(Optional c1Width As Single = 1.5F, Optional c2Width As Single = 1.0F, Optional c3Width As Single = 0.5F)
            MyBase.New()
            ShowHeader = False
            AddColumn("Name", c1Width, "Name", TextAlignment.Left)
            AddColumn("Value", c2Width, "Value", TextAlignment.Right)
            AddColumn("Units", c3Width, "Suffix", TextAlignment.Left)
        End Sub

        ''' <summary>The rows of the table.</summary>
        Public ReadOnly Property ReportItems As ReportItemCollection
            Get
                Return m_ReportItems
            End Get
        End Property

        Protected Overrides Function GetRecords() As IList
            Return m_ReportItems.ToList
        End Function

        ''' <summary>
        ''' The text a row prints in a column, without its markup; none in a value or units cell that
        ''' runs across both columns (its text has the width of both).
        ''' </summary>
        Protected Overrides Function PrintedText(record As Object, column As TableColumn) As String
            If Columns.Count <> 3 Then Return MyBase.PrintedText(record, column)
            Dim spans As Boolean, bold As Boolean() = Nothing
            Dim texts = RowLayout(CellText(record, Columns(0).DataField), CellText(record, Columns(1).DataField), CellText(record, Columns(2).DataField), spans, bold)
            Dim index = Columns.IndexOf(column)
            Return If(spans AndAlso index > 0, String.Empty, texts(index))
        End Function

        ''' <summary>
        ''' The text of a name cell without its markup, and whether it is bold.
        ''' </summary>
        Public Shared Function PlainText(text As String, ByRef bold As Boolean) As String
            If text Is Nothing Then Return String.Empty
            bold = Regex.IsMatch(text, "<b>", RegexOptions.IgnoreCase)
            Return Regex.Replace(text, "</?[a-zA-Z]+[^>]*>", String.Empty)
        End Function

        ''' <summary>
        ''' How a row is printed: the texts of the name, value and units cells without their markup,
        ''' which of them are bold, and whether the value cell runs across the units column.
        ''' </summary>
        Public Shared Function RowLayout(name As String, value As String, units As String, ByRef spansUnits As Boolean, ByRef bold As Boolean()) As String()
            spansUnits = False
            If String.Equals(units, SpanMarker, StringComparison.OrdinalIgnoreCase) Then
                spansUnits = True
                units = String.Empty
            ElseIf String.Equals(value, SpanMarker, StringComparison.OrdinalIgnoreCase) Then
                spansUnits = True
                value = units
                units = String.Empty
            End If
            Dim texts = {name, value, units}
            bold = New Boolean(2) {}
            For i = 0 To 2
                texts(i) = PlainText(texts(i), bold(i))
            Next
            Return texts
        End Function

        Protected Overrides Sub ArrangeRow(texts As String(), widths As Single(), fonts As Font(), shown As Boolean())
            If texts.Length <> 3 Then Return
            Dim spans As Boolean, bold As Boolean() = Nothing
            Dim laid = RowLayout(texts(0), texts(1), texts(2), spans, bold)
            Array.Copy(laid, texts, 3)
            For i = 0 To 2
                If bold(i) Then fonts(i) = New Font(fonts(i), FontStyle.Bold)
            Next
            If spans Then
                widths(1) += widths(2)
                shown(2) = False
            End If
        End Sub

        Public Overrides Function GenerateReport() As ActiveReport
            Dim report = MyBase.GenerateReport()
            Dim detail = report.Sections.OfType(Of Detail).First
            Dim boxes = detail.Controls.OfType(Of TextBox).ToList
            If boxes.Count <> 3 Then Return report
            Dim nameBox = boxes(0), valueBox = boxes(1), unitsBox = boxes(2)
            Dim valueWidth = valueBox.Width
            Dim regularFonts = boxes.Select(Function(b) b.Font).ToArray()
            Dim boldFonts = regularFonts.Select(Function(f) New Font(f, FontStyle.Bold)).ToArray()
            AddHandler detail.Format,
                Sub(sender, e)
                    Dim spans As Boolean, bold As Boolean() = Nothing
                    Dim texts = RowLayout(nameBox.Text, valueBox.Text, unitsBox.Text, spans, bold)
                    For i = 0 To 2
                        boxes(i).Text = texts(i)
                        boxes(i).Font = If(bold(i), boldFonts(i), regularFonts(i))
                    Next
                    valueBox.Width = If(spans, valueWidth + unitsBox.Width, valueWidth)
                    unitsBox.Visible = Not spans
                End Sub
            Return report
        End Function

    End Class

End Namespace
