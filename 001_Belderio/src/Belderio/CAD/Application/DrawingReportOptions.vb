Namespace Belderio.CAD.Application

    ''' <summary>Where the north arrow is printed on a drawing report.</summary>
    Public Enum NorthIndicatorLocation
        ''' <summary>Not printed.</summary>
        NotVisible = 0
        ''' <summary>Top left corner.</summary>
        TopLeft = 1
        ''' <summary>Top right corner.</summary>
        TopRight = 2
        ''' <summary>Bottom left corner.</summary>
        BottomLeft = 3
        ''' <summary>Bottom right corner.</summary>
        BottomRight = 4
        ''' <summary>Same as NotVisible.</summary>
        <ComponentModel.Browsable(False)> None = NotVisible
    End Enum

    ''' <summary>
    ''' A drawing scale of a report: its name and how many drawing inches one paper inch shows
    ''' (0 fits the drawing to the page).
    ''' </summary>
    Public Class DrawingReportScale
        Public Sub New(ByVal name As String, ByVal drawingInchesPerPaperInch As Double)
            Me.Name = name
            Me.DrawingInchesPerPaperInch = drawingInchesPerPaperInch
        End Sub

        ''' <summary>The scale as printed ("1/4" = 1'-0"").</summary>
        Public ReadOnly Property Name As String
        ''' <summary>Drawing inches per paper inch; 0 to fit the page.</summary>
        Public ReadOnly Property DrawingInchesPerPaperInch As Double

        ''' <summary>True when the drawing is fitted to the page.</summary>
        Public ReadOnly Property FitsToPage As Boolean
            Get
                Return DrawingInchesPerPaperInch <= 0
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>The drawing scales a report may use.</summary>
    Public Class DrawingReportScaleCollection
        Inherits System.Collections.ObjectModel.Collection(Of DrawingReportScale)

        ''' <summary>
        ''' Fit to page, then the architectural scales (paper inches per foot: 1/16 to 1) and the
        ''' metric ones (1:50 to 1:200).
        ''' </summary>
        Public Shared Function StandardScales() As DrawingReportScaleCollection
            Dim result As New DrawingReportScaleCollection
            result.Add(New DrawingReportScale("Fit to Page", 0))
            For Each s In {New With {.Text = "1/16"" = 1'-0""", .PaperInches = 1 / 16.0},
                           New With {.Text = "1/8"" = 1'-0""", .PaperInches = 1 / 8.0},
                           New With {.Text = "3/16"" = 1'-0""", .PaperInches = 3 / 16.0},
                           New With {.Text = "1/4"" = 1'-0""", .PaperInches = 1 / 4.0},
                           New With {.Text = "3/8"" = 1'-0""", .PaperInches = 3 / 8.0},
                           New With {.Text = "1/2"" = 1'-0""", .PaperInches = 1 / 2.0},
                           New With {.Text = "1"" = 1'-0""", .PaperInches = 1.0}}
                result.Add(New DrawingReportScale(s.Text, 12.0 / s.PaperInches))
            Next
            For Each ratio In {50, 100, 200}
                result.Add(New DrawingReportScale("1:" & ratio, ratio))
            Next
            Return result
        End Function
    End Class

    ''' <summary>
    ''' How a drawing report is printed: printer, paper, margins, scale, pen, colour, title block,
    ''' logo and north arrow.
    ''' </summary>
    Partial Public Class DrawingReportOptions
        Public Property PrinterName As String = ""
        Public Property PaperSize As System.Drawing.Printing.PaperSize
        Public Property Margins As New System.Drawing.Printing.Margins(50, 50, 50, 50)
        ''' <summary>The scale; Nothing until the user picks one (the report then fits the page).</summary>
        Public Property DefaultDrawingScale As DrawingReportScale
        ''' <summary>The line width in pixels, 1 to 15.</summary>
        Public Property PenThickness As Integer = 1
        Public Property PrintColor As Boolean = True
        Public Property TitleBlock As Boolean = True
        Public Property ShowLogo As Boolean
        Public Property NorthIndicatorLocation As NorthIndicatorLocation = NorthIndicatorLocation.TopRight
    End Class

End Namespace
