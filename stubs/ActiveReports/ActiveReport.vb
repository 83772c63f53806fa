' Stand-in for DataDynamics.ActiveReports.ActiveReport, the report engine: Run raises the report's events,
' fetches the records, prints the sections in order with grouping and subreports, and lays their controls
' out on pages of the PageSettings size into Document.Pages.
Imports System.ComponentModel

Namespace DataDynamics.ActiveReports

#Region "Page settings"

    ''' <summary>
    ''' Page margins in inches.
    ''' </summary>
    Public Class Margins
        Public Property Top() As Single = 1
        Public Property Bottom() As Single = 1
        Public Property Left() As Single = 1
        Public Property Right() As Single = 1
    End Class

    ''' <summary>
    ''' Paper size, orientation and margins of a report, in inches.
    ''' </summary>
    Public Class PageSettings
        Private m_Margins As New Margins

        ''' <summary>The page margins.</summary>
        Public ReadOnly Property Margins() As Margins
            Get
                Return m_Margins
            End Get
        End Property
        ''' <summary>Paper orientation; Landscape lays the paper on its long side.</summary>
        Public Property Orientation() As Document.PageOrientation = Document.PageOrientation.Portrait
        ''' <summary>Paper width in inches as it is held in portrait.</summary>
        Public Property PaperWidth() As Single = 8.5
        ''' <summary>Paper height in inches as it is held in portrait.</summary>
        Public Property PaperHeight() As Single = 11

        ''' <summary>The printed page's size after orientation.</summary>
        Friend ReadOnly Property PageSize() As SizeF
            Get
                Dim shortSide As Single = Math.Min(PaperWidth, PaperHeight), longSide As Single = Math.Max(PaperWidth, PaperHeight)
                If Orientation = Document.PageOrientation.Landscape Then Return New SizeF(longSide, shortSide)
                Return New SizeF(PaperWidth, PaperHeight)
            End Get
        End Property
    End Class

#End Region

#Region "Fields"

    ''' <summary>
    ''' A named value of the current record.
    ''' </summary>
    Public Class Field
        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
        ''' <summary>The field's name (a column or property of the data source).</summary>
        Public Property Name() As String
        ''' <summary>The value for the current record.</summary>
        Public Property Value() As Object
    End Class

    ''' <summary>
    ''' The fields of a report.
    ''' </summary>
    Public Class FieldCollection
        Inherits CollectionBase

        ''' <summary>The field at index.</summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As Field
            Get
                Return CType(List(index), Field)
            End Get
        End Property

        ''' <summary>The field of that name; it is added when missing.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As Field
            Get
                Dim f As Field = Find(name)
                If f Is Nothing Then f = Add(name)
                Return f
            End Get
        End Property

        ''' <summary>Adds a field.</summary>
        Public Function Add(ByVal name As String) As Field
            Dim f As New Field(name)
            List.Add(f)
            Return f
        End Function

        ''' <summary>Whether a field of that name exists.</summary>
        Public Function Contains(ByVal name As String) As Boolean
            Return Find(name) IsNot Nothing
        End Function

        Private Function Find(ByVal name As String) As Field
            Return List.Cast(Of Field)().FirstOrDefault(Function(f) String.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

#End Region

    ''' <summary>
    ''' A report: sections of controls, a data source and the events that fill them; Run lays it out on pages.
    ''' </summary>
    Public Class ActiveReport
        Inherits Component
        Implements ISupportInitialize

#Region "Fields"
        Private m_Sections As SectionCollection
        Private m_PageSettings As New PageSettings
        Private m_StyleSheet As New DDCssLib.StyleSheet
        Private m_Fields As New FieldCollection
        Private m_Document As New Document.Document
        Private m_Writer As PageWriter
        Private m_Rows As List(Of Object)
        Private m_RowIndex As Integer
#End Region

#Region "Events"
        ''' <summary>Raised first when the report runs.</summary>
        Public Event ReportStart As EventHandler
        ''' <summary>Raised once the data source is open, before the first record.</summary>
        Public Event DataInitialize As EventHandler
        ''' <summary>Raised for each record; set EOF to end the data.</summary>
        Public Event FetchData As FetchEventHandler

        ''' <summary>Handler of FetchData.</summary>
        Public Delegate Sub FetchEventHandler(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

        ''' <summary>
        ''' Arguments of FetchData: EOF ends the records.
        ''' </summary>
        Public Class FetchEventArgs
            Inherits EventArgs
            ''' <summary>True when there is no record to print.</summary>
            Public Property EOF() As Boolean
        End Class
#End Region

        Public Sub New()
            m_Sections = New SectionCollection(Me)
        End Sub

#Region "Properties"
        ''' <summary>The report's sections in designer order.</summary>
        Public ReadOnly Property Sections() As SectionCollection
            Get
                Return m_Sections
            End Get
        End Property
        ''' <summary>Paper and margins.</summary>
        Public ReadOnly Property PageSettings() As PageSettings
            Get
                Return m_PageSettings
            End Get
        End Property
        ''' <summary>The style rules; "Normal" is every control's base style.</summary>
        Public ReadOnly Property StyleSheet() As DDCssLib.StyleSheet
            Get
                Return m_StyleSheet
            End Get
        End Property
        ''' <summary>The fields of the current record.</summary>
        Public ReadOnly Property Fields() As FieldCollection
            Get
                Return m_Fields
            End Get
        End Property
        ''' <summary>The pages laid out by the last Run.</summary>
        Public ReadOnly Property Document() As Document.Document
            Get
                Return m_Document
            End Get
        End Property
        ''' <summary>The page being laid out, or Nothing when the report is not running.</summary>
        Public ReadOnly Property CurrentPage() As Document.Page
            Get
                Return If(m_Writer Is Nothing, Nothing, m_Writer.Page)
            End Get
        End Property
        ''' <summary>The report that runs this one as a subreport.</summary>
        Public Property ParentReport() As ActiveReport
        ''' <summary>Records: a list, array, DataTable, DataView or anything enumerable.</summary>
        Public Property DataSource() As Object
        ''' <summary>Printable width in inches.</summary>
        Public Property PrintWidth() As Single = 6.5
        ''' <summary>Whether this is a master report of the designer.</summary>
        Public Property MasterReport() As Boolean
        ''' <summary>Script language of the designer; scripts are not run.</summary>
        Public Property ScriptLanguage() As String = "VB.NET"
        ''' <summary>Designer script text; scripts are not run.</summary>
        Public Property Script() As String = String.Empty
        ''' <summary>The report's name.</summary>
        Public Property Name() As String = String.Empty

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
#End Region

#Region "Run"
        ''' <summary>
        ''' Runs the report into Document.Pages.
        ''' </summary>
        Public Sub Run()
            Run(False)
        End Sub

        ''' <summary>
        ''' Runs the report into Document.Pages; the run is always synchronous.
        ''' </summary>
        Public Sub Run(ByVal syncDocument As Boolean)
            m_Document = New Document.Document With {.Name = Name}
            Dim w As New PageWriter(Me)
            m_Writer = w
            Try
                Execute(w)
                w.EndPage()
            Finally
                m_Writer = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Prints the report's sections through w: at the top level or as a subreport.
        ''' </summary>
        Private Sub Execute(ByVal w As PageWriter)
            m_Writer = w
            RaiseEvent ReportStart(Me, EventArgs.Empty)
            OpenData()
            RaiseEvent DataInitialize(Me, EventArgs.Empty)

            Dim headers = m_Sections.OfType(Of GroupHeader)().ToList()
            Dim footers = m_Sections.OfType(Of GroupFooter)().Reverse().ToList()
            Dim keys(headers.Count - 1) As Object
            Dim reportHeader As ReportHeader = m_Sections.OfType(Of ReportHeader)().FirstOrDefault()
            ' The first page opens with the report header, above the page header.
            If w.Page Is Nothing Then w.StartPage(Sub() PrintSection(w, reportHeader)) Else PrintSection(w, reportHeader)
            Dim first As Boolean = True
            While NextRecord()
                ' The outermost group whose field changed closes its inner groups and reopens them.
                Dim level As Integer = If(first, 0, -1)
                For i As Integer = 0 To headers.Count - 1
                    Dim key As Object = FieldValue(headers(i).DataField)
                    If level < 0 AndAlso headers(i).DataField <> String.Empty AndAlso Not Object.Equals(key, keys(i)) Then level = i
                Next
                If level >= 0 Then
                    If Not first Then
                        For i As Integer = headers.Count - 1 To level Step -1
                            If i < footers.Count Then PrintSection(w, footers(i))
                        Next
                    End If
                    For i As Integer = level To headers.Count - 1
                        keys(i) = FieldValue(headers(i).DataField)
                        PrintSection(w, headers(i))
                    Next
                End If
                PrintSection(w, m_Sections.OfType(Of Detail)().FirstOrDefault())
                first = False
            End While
            If Not first Then
                For i As Integer = headers.Count - 1 To 0 Step -1
                    If i < footers.Count Then PrintSection(w, footers(i))
                Next
            End If
            PrintSection(w, m_Sections.OfType(Of ReportFooter)().FirstOrDefault())
        End Sub

#End Region

#Region "Data"
        Private Sub OpenData()
            Dim src As Object = DataSource
            If TypeOf src Is IListSource Then src = CType(src, IListSource).GetList()
            m_Rows = Nothing
            If TypeOf src Is IEnumerable AndAlso Not TypeOf src Is String Then m_Rows = CType(src, IEnumerable).Cast(Of Object)().ToList()
            m_RowIndex = -1
        End Sub

        ''' <summary>
        ''' Moves to the next record and fills the fields; False at the end. A report with no data source has
        ''' one record unless its FetchData handler clears EOF.
        ''' </summary>
        Private Function NextRecord() As Boolean
            m_RowIndex += 1
            Dim e As New FetchEventArgs
            If m_Rows IsNot Nothing Then
                e.EOF = m_RowIndex >= m_Rows.Count
                If Not e.EOF Then LoadFields(m_Rows(m_RowIndex))
            Else
                e.EOF = m_RowIndex > 0
            End If
            RaiseEvent FetchData(Me, e)
            Return Not e.EOF
        End Function

        Private Sub LoadFields(ByVal row As Object)
            Dim names As New List(Of String)
            For Each s As Section In m_Sections
                If TypeOf s Is GroupHeader Then names.Add(CType(s, GroupHeader).DataField)
                For Each c As ARControl In s.Controls
                    names.Add(c.DataField)
                Next
            Next
            For Each f As Field In m_Fields
                names.Add(f.Name)
            Next
            For Each n As String In names.Where(Function(x) Not String.IsNullOrEmpty(x)).Distinct(StringComparer.OrdinalIgnoreCase)
                m_Fields(n).Value = ReadValue(row, n)
            Next
        End Sub

        ''' <summary>
        ''' A column, key or (dotted) property path of a record; the record itself for a scalar list.
        ''' </summary>
        Private Shared Function ReadValue(ByVal row As Object, ByVal path As String) As Object
            For Each part As String In path.Split("."c)
                If row Is Nothing Then Return Nothing
                If TypeOf row Is DataRowView Then row = CType(row, DataRowView).Row
                If TypeOf row Is DataRow Then
                    Dim dr As DataRow = CType(row, DataRow)
                    row = If(dr.Table.Columns.Contains(part), dr(part), Nothing)
                ElseIf TypeOf row Is IDictionary Then
                    row = CType(row, IDictionary)(part)
                Else
                    Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(row).Find(part, True)
                    If pd Is Nothing Then
                        If row.GetType().IsPrimitive OrElse TypeOf row Is String Then Return row
                        Return Nothing
                    End If
                    row = pd.GetValue(row)
                End If
            Next
            Return row
        End Function

        Private Function FieldValue(ByVal name As String) As Object
            If String.IsNullOrEmpty(name) OrElse Not m_Fields.Contains(name) Then Return Nothing
            Return m_Fields(name).Value
        End Function
#End Region

#Region "Layout"
        ''' <summary>
        ''' Prints one section: binds its fields, raises Format, fits it on the page, lays its controls and runs
        ''' its subreports.
        ''' </summary>
        Friend Sub PrintSection(ByVal w As PageWriter, ByVal sec As Section)
            If sec Is Nothing Then Return
            For Each c As ARControl In sec.Controls
                If c.DataField <> String.Empty AndAlso m_Fields.Contains(c.DataField) Then c.Bind(m_Fields(c.DataField).Value)
            Next
            sec.CurrentLocation = New PointF(w.X, w.Y)
            sec.OnFormat()
            If Not sec.Visible Then Return
            If sec.NewPage = NewPage.Before Then w.BreakPage()

            Dim shown = sec.Controls.Cast(Of ARControl)().Where(Function(c) c.Visible).ToList()
            Dim heights As New Dictionary(Of ARControl, Single)
            Dim content As Single = 0
            For Each c As ARControl In shown
                heights(c) = If(TypeOf c Is SubReport OrElse TypeOf c Is PageBreak, 0, c.LayoutHeight())
                content = Math.Max(content, c.Top + heights(c))
            Next
            Dim h As Single = sec.Height
            If sec.CanGrow AndAlso content > h Then h = content
            If sec.CanShrink AndAlso content < h Then h = content

            w.Fit(h, TypeOf sec Is PageHeader OrElse TypeOf sec Is PageFooter)
            If TypeOf sec Is ReportFooter AndAlso CType(sec, ReportFooter).PrintAtBottom Then w.Y = Math.Max(w.Y, w.Bottom - h)
            sec.CurrentLocation = New PointF(w.X, w.Y)
            sec.OnBeforePrint()

            ' Enabled page breaks cut the section; what lies below a break goes on the next page.
            Dim cuts = shown.OfType(Of PageBreak)().Select(Function(b) b.Top).OrderBy(Function(t) t).ToList()
            cuts.Add(Single.MaxValue)
            Dim segTop As Single = 0
            For Each cut As Single In cuts
                Dim origin As Single = w.Y - segTop
                Dim page As Document.Page = w.Page
                If sec.BackColor.A > 0 Then page.Items.Add(New Document.RectItem With {.Bounds = New RectangleF(w.X, w.Y, PrintWidth, Math.Min(h, cut) - segTop), .Fill = sec.BackColor})
                Dim inSeg = shown.Where(Function(c) c.Top >= segTop AndAlso (c.Top < cut OrElse cut = Single.MaxValue)).OrderBy(Function(c) c.Top).ToList()
                ' A grown subreport pushes down what lies below its designed bottom: a control is placed its
                ' designed distance below the lowest end of those above it; side by side they start alike.
                Dim ends As New List(Of (Bottom As Single, Page As Document.Page, Y As Single))
                Dim place = Function(top As Single) ends.Where(Function(e) e.Bottom <= top + 0.0001F).Select(Function(e) (e.Page, e.Y + top - e.Bottom)).Aggregate((page, origin + top), Function(a, b) If(w.IsBelow(b.Item1, b.Item2, a.Item1, a.Item2), b, a))
                For Each c As ARControl In inSeg
                    Dim at = place(c.Top)
                    Dim sr As SubReport = TryCast(c, SubReport)
                    If sr Is Nothing Then
                        If at.Item1 IsNot page OrElse at.Item2 > origin + c.Top Then
                            w.MoveTo(at.Item1, at.Item2)
                            w.Fit(heights(c), False)
                            at = (w.Page, w.Y)
                            ends.Add((c.Top + c.Height, w.Page, w.Y + c.Height))
                        End If
                        c.Render(at.Item1, w.X + c.Left, at.Item2, heights(c))
                        Continue For
                    End If
                    If sr.Report Is Nothing Then Continue For
                    w.MoveTo(at.Item1, at.Item2)
                    ' A section that cannot grow keeps its subreports on its page, cut at its bottom.
                    Dim bottom As Single = w.Bottom, first As Integer = at.Item1.Items.Count
                    If Not sec.CanGrow Then w.Bottom = Single.MaxValue
                    Dim x As Single = w.X
                    w.X = x + sr.Left
                    sr.Report.ParentReport = Me
                    sr.Report.m_Document = m_Document
                    Try
                        sr.Report.Execute(w)
                    Finally
                        sr.Report.m_Writer = Nothing
                        w.X = x
                        w.Bottom = bottom
                        m_Writer = w
                    End Try
                    If Not sec.CanGrow Then
                        Dim limit As Single = origin + Math.Min(h, cut)
                        Dim cutOff = at.Item1.Items.Skip(first).Where(Function(i) ItemTop(i) >= limit).ToList()
                        at.Item1.Items.RemoveAll(Function(i) cutOff.Contains(i))
                        w.Y = Math.Min(w.Y, limit)
                    End If
                    ends.Add((sr.Top + sr.Height, w.Page, If(w.Page Is at.Item1 AndAlso Not sr.CanShrink, Math.Max(w.Y, at.Item2 + sr.Height), w.Y)))
                Next
                ' The section ends below its pushed bottom and the lowest subreport.
                Dim last = place(Math.Min(h, cut))
                For Each e In ends
                    If w.IsBelow(e.Page, e.Y, last.Item1, last.Item2) Then last = (e.Page, e.Y)
                Next
                w.MoveTo(last.Item1, last.Item2)
                If cut = Single.MaxValue Then Exit For
                w.BreakPage()
                w.Fit(0, False)
                segTop = cut
            Next
            sec.OnAfterPrint()
            If sec.NewPage = NewPage.After Then w.BreakPage()
        End Sub

        ''' <summary>The top of an item on a page, in inches.</summary>
        Private Shared Function ItemTop(ByVal i As Document.PageItem) As Single
            If TypeOf i Is Document.TextItem Then Return CType(i, Document.TextItem).Y
            If TypeOf i Is Document.LineItem Then Return Math.Min(CType(i, Document.LineItem).Y1, CType(i, Document.LineItem).Y2)
            If TypeOf i Is Document.RectItem Then Return CType(i, Document.RectItem).Bounds.Top
            Return CType(i, Document.ImageItem).Bounds.Top
        End Function

        ''' <summary>
        ''' The page cursor of a run, shared by the report and its subreports.
        ''' </summary>
        Friend Class PageWriter
            Private m_Root As ActiveReport
            Private m_Pending As Boolean
            Private m_HasBody As Boolean
            Private m_BodyTops As New Dictionary(Of Document.Page, Single)

            Public Sub New(ByVal root As ActiveReport)
                m_Root = root
            End Sub

            ''' <summary>The page being filled.</summary>
            Public Page As Document.Page
            ''' <summary>Left edge of the report printing now, in page inches.</summary>
            Public X As Single
            ''' <summary>Where the next section goes, in page inches.</summary>
            Public Y As Single
            ''' <summary>Lowest point the body may reach, above the page footer.</summary>
            Public Bottom As Single

            ''' <summary>Opens a new page and prints the page header, after what lead prints.</summary>
            Public Sub StartPage(Optional ByVal lead As Action = Nothing)
                Dim ps As PageSettings = m_Root.PageSettings
                Dim size As SizeF = ps.PageSize
                Page = New Document.Page(size.Width, size.Height)
                m_Root.Document.Pages.Add(Page)
                X = ps.Margins.Left
                Y = ps.Margins.Top
                Dim footer As PageFooter = m_Root.Sections.OfType(Of PageFooter)().FirstOrDefault()
                Bottom = size.Height - ps.Margins.Bottom - If(footer Is Nothing OrElse Not footer.Visible, 0, footer.Height)
                m_HasBody = False
                If lead IsNot Nothing Then lead()
                m_Root.PrintSection(Me, m_Root.Sections.OfType(Of PageHeader)().FirstOrDefault())
                m_BodyTops(Page) = Y
            End Sub

            ''' <summary>Goes on at y on page, a page of this run.</summary>
            Public Sub MoveTo(ByVal page As Document.Page, ByVal y As Single)
                Me.Page = page
                Me.Y = y
            End Sub

            ''' <summary>Whether y on page a lies below y on page b (a later page is below).</summary>
            Public Function IsBelow(ByVal a As Document.Page, ByVal ya As Single, ByVal b As Document.Page, ByVal yb As Single) As Boolean
                Dim pages As IList = m_Root.Document.Pages
                Return If(a Is b, ya > yb, pages.IndexOf(a) > pages.IndexOf(b))
            End Function

            ''' <summary>Prints the page footer at the bottom of the page.</summary>
            Public Sub EndPage()
                Dim ps As PageSettings = m_Root.PageSettings
                Dim footer As PageFooter = m_Root.Sections.OfType(Of PageFooter)().FirstOrDefault()
                Dim saveX As Single = X
                X = ps.Margins.Left
                Y = Bottom
                Bottom = Page.Height - ps.Margins.Bottom
                m_Root.PrintSection(Me, footer)
                X = saveX
            End Sub

            ''' <summary>Asks for a new page before the next section that prints.</summary>
            Public Sub BreakPage()
                m_Pending = True
            End Sub

            ''' <summary>
            ''' Moves to the next page (a new one after the last) when a break is pending or h inches (more than
            ''' none: a section of no height prints nothing) do not fit; a page with nothing in its body yet is kept.
            ''' </summary>
            Public Sub Fit(ByVal h As Single, ByVal pageBand As Boolean)
                If pageBand Then Return
                If (m_Pending OrElse (h > 0 AndAlso Y + h > Bottom + 0.0001F)) AndAlso m_HasBody Then
                    Dim saveX As Single = X
                    Dim pages As IList = m_Root.Document.Pages
                    Dim nextPage = If(pages.IndexOf(Page) < pages.Count - 1, CType(pages(pages.IndexOf(Page) + 1), Document.Page), Nothing)
                    If nextPage IsNot Nothing Then
                        MoveTo(nextPage, m_BodyTops(nextPage))
                    Else
                        EndPage()
                        StartPage()
                    End If
                    X = saveX
                End If
                m_Pending = False
                m_HasBody = True
            End Sub
        End Class
#End Region

    End Class

End Namespace
