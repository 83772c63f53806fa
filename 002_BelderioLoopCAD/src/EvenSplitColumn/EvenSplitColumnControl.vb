' Lays out a list of label and value pairs as side-by-side columns of near-equal length. The
' constructor stores the fields and the column count. On Load the rows per column are computed and
' GetSplitFieldCollection slices the list into consecutive chunks. CreateSingleColumn then turns
' each chunk into a two-column table of LabelX controls, which is placed in the host table at row
' 0. Labels are right-aligned against their values on the left.
Imports DevComponents.DotNetBar

Namespace EvenSplitColumn

    Public Class EvenSplitColumnControl

#Region "ENUMS"
        ''' <summary>
        ''' Picks the anchoring in CreateTextField: labels hug the right edge of their cell and
        ''' values the left.
        ''' </summary>
        Private Enum FieldTextType
            Label
            Value
        End Enum
#End Region

#Region "VARIABLES"
        Private _fields As List(Of LabelValuePair)
        Private _columnCount As Integer

        Private _table As TableLayoutPanel
#End Region

#Region "CONSTRUCTOR"
        Public Sub New(ByVal fields As List(Of LabelValuePair), ByVal columnCount As Integer)
            ' Dieser Aufruf ist für den Designer erforderlich.
            InitializeComponent()

            ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
            _fields = fields
            _columnCount = columnCount
            ' _table refers to the designer's panel, which receives one nested column table per
            ' chunk on Load.
            _table = SplitColumnTableLayoutPanel
        End Sub
#End Region

#Region "METHODS"
        Private Sub EvenSplitColumnControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

            Dim fieldCount As Integer = _fields.Count
            Dim columnCount As Integer = _columnCount
            ' Rows per column, rounded up: 7 fields in 3 columns give Ceiling(7/3) = 3, so the
            ' columns hold 3, 3 and 1 fields.
            Dim countSplitCount As Integer = CInt(Math.Ceiling(fieldCount / columnCount))

            Dim fieldCollection As EvenSplitColumnCollection = GetSplitFieldCollection(_fields, countSplitCount, columnCount)

            ' fieldCollection always has columnCount entries, so each one is added at grid column
            ' i of row 0 of the host table.
            For i As Integer = 0 To fieldCollection.Count - 1

                Dim singleColumn As TableLayoutPanel = CreateSingleColumn(fieldCollection(i))
                _table.Controls.Add(singleColumn, i, 0)
                singleColumn.Dock = DockStyle.Fill
                singleColumn.AutoSize = True
                singleColumn.AutoSizeMode = AutoSizeMode.GrowAndShrink

            Next

            Me.AutoSize = True
            Me.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink

            With _table
                .AutoSize = True
                .AutoSizeMode = AutoSizeMode.GrowAndShrink
                .Margin = New Padding(0)
                .Dock = DockStyle.Fill
            End With

        End Sub

        Private Function GetSplitFieldCollection(ByVal fullFieldList As List(Of LabelValuePair), ByVal countSplitCount As Integer, ByVal columnCount As Integer) As EvenSplitColumnCollection

            Dim fieldCollection As New EvenSplitColumnCollection

            For i As Integer = 0 To columnCount - 1

                Dim singleFieldList As New List(Of LabelValuePair)

                ' Simplifies to i * countSplitCount; with 3 rows per column, column 2 covers
                ' indices 6 to 8.
                Dim start As Integer = (i + 1) * (countSplitCount) - (countSplitCount)
                Dim final As Integer = start + countSplitCount - 1

                For j As Integer = start To final

                    ' Stops at the end of the list, so the last column may be short. With fewer
                    ' fields than columns, later columns are empty lists: 2 fields over 3 columns
                    ' leave column 2 empty.
                    If j > fullFieldList.Count - 1 Then Exit For
                    singleFieldList.Add(fullFieldList(j))

                Next

                fieldCollection.Add(singleFieldList)

            Next

            Return fieldCollection

        End Function

        Private Function CreateSingleColumn(ByVal fieldList As List(Of LabelValuePair)) As TableLayoutPanel

            Dim singleColumn As New TableLayoutPanel

            With singleColumn
                .ColumnCount = 2
                ' AddRows lets the table grow as rows past its initial count are used; each pair
                ' goes to row i, with the label in column 0 and the value in column 1.
                .GrowStyle = TableLayoutPanelGrowStyle.AddRows
                .Margin = New Padding(0)
                .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
                .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
            End With

            For i As Integer = 0 To fieldList.Count - 1

                Dim fieldLabel As LabelX = CreateTextField(FieldTextType.Label)
                fieldLabel.Text = fieldList(i).Label

                Dim fieldValue As LabelX = CreateTextField(FieldTextType.Value)
                fieldValue.Text = fieldList(i).Value

                singleColumn.Controls.Add(fieldLabel, 0, i)
                singleColumn.Controls.Add(fieldValue, 1, i)

            Next

            Return singleColumn

        End Function

        Private Function CreateTextField(ByVal textType As FieldTextType) As LabelX

            Dim newLabelX As New LabelX

            With newLabelX
                If textType = FieldTextType.Label Then
                    .Anchor = AnchorStyles.Top Or AnchorStyles.Right
                Else
                    .Anchor = AnchorStyles.Top Or AnchorStyles.Left
                End If
                .AutoSize = True
                .BackgroundStyle.Class = ""
                .BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
                .Location = New System.Drawing.Point(100, 3)
            End With

            Return newLabelX

        End Function
#End Region
    End Class

    ''' <summary>
    ''' A value type, so a pair is copied when assigned or read from a list.
    ''' </summary>
    Public Structure LabelValuePair

        Public Property Label As String
        Public Property Value As String

        Public Sub New(ByVal fieldLabel As String, ByVal fieldValue As String)
            Label = fieldLabel
            Value = fieldValue
        End Sub

    End Structure

End Namespace
