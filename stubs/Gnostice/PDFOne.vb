' Stand-in for Gnostice PDFOne: only what fotomakr uses. PDFDocument writes a real PDF by handing
' on to PdfPig (NuGet, Apache-2.0): pages, text in the standard fonts, images, rectangles and the
' document information. The licence key is not checked. PDFViewer stands for a renderer and
' PDFPrinter for a printer: plain stand-ins. Not the vendor's code.
Imports System.Drawing.Printing
Imports System.IO
Imports UglyToad.PdfPig.Core
Imports UglyToad.PdfPig.Fonts.Standard14Fonts
Imports UglyToad.PdfPig.Writer

Namespace PDFOne

    Public Enum PDFMeasurementUnit
        Inches = 1
        Millimeter = 2
        Centimeter = 3
    End Enum

    ''' <summary>Standard Type 1 fonts, numbered as PdfPig's Standard14Font.</summary>
    Public Enum StdType1Font
        Helvetica = 4
        HelveticaBold = 5
    End Enum

    <Flags>
    Public Enum PDFFontStyle
        Regular = 0
        Bold = 1
    End Enum

    Public Enum PDFAlignment
        TopLeft = 0
        TopCenter = 1
    End Enum

    Public Class PDFFont
        Public Sub New(font As StdType1Font, style As PDFFontStyle, size As Single)
            Me.Font = font
            Me.Style = style
            Me.Size = size
        End Sub

        Public ReadOnly Property Font As StdType1Font
        Public ReadOnly Property Style As PDFFontStyle
        Public ReadOnly Property Size As Single

        Friend ReadOnly Property Standard14Font As Standard14Font
            Get
                If Font = StdType1Font.Helvetica AndAlso Style.HasFlag(PDFFontStyle.Bold) Then Return Standard14Font.HelveticaBold
                Return CType(CInt(Font), Standard14Font)
            End Get
        End Property
    End Class

    Public Class PDFDocInfo
        Public Property Title As String
        Public Property Author As String
        Public Property Creator As String
        Public Property Keywords As String
        Public Property Subject As String
    End Class

    ''' <summary>A page of the given paper with its margins; sizes are the whole paper's.</summary>
    Public Class PDFPage
        Private Const PointsPerInch As Double = 72

        Public Sub New(paper As PaperKind, left As Single, top As Single, right As Single, bottom As Single, unit As PDFMeasurementUnit)
            ' Only A4 paper is accepted here, and any other paper kind throws
            ' NotSupportedException, whereas PDFOne takes other paper kinds; the right and bottom
            ' margins are also ignored, so only the left and top margins shift what is drawn.
            If paper <> PaperKind.A4 Then Throw New NotSupportedException(paper.ToString())
            WidthPoints = 210 / 25.4 * PointsPerInch
            HeightPoints = 297 / 25.4 * PointsPerInch
            LeftPoints = ToPoints(left, unit)
            TopPoints = ToPoints(top, unit)
        End Sub

        Friend ReadOnly Property WidthPoints As Double
        Friend ReadOnly Property HeightPoints As Double
        Friend ReadOnly Property LeftPoints As Double
        Friend ReadOnly Property TopPoints As Double

        Public Function GetWidth(unit As PDFMeasurementUnit) As Single
            Return CSng(WidthPoints / ToPoints(1, unit))
        End Function

        Public Function GetHeight(unit As PDFMeasurementUnit) As Single
            Return CSng(HeightPoints / ToPoints(1, unit))
        End Function

        Friend Shared Function ToPoints(value As Double, unit As PDFMeasurementUnit) As Double
            Select Case unit
                Case PDFMeasurementUnit.Inches
                    Return value * PointsPerInch
                Case PDFMeasurementUnit.Centimeter
                    Return value / 2.54 * PointsPerInch
                Case Else
                    Return value / 25.4 * PointsPerInch
            End Select
        End Function
    End Class

    ''' <summary>
    ''' A PDF being built. Positions are in MeasurementUnit from the current page's top-left
    ''' margin corner; text takes Brush and Font, rectangles Brush and their pen.
    ''' </summary>
    Public Class PDFDocument
        Private ReadOnly _Builder As New PdfDocumentBuilder()
        Private ReadOnly _Fonts As New Dictionary(Of Standard14Font, PdfDocumentBuilder.AddedFont)
        Private _Page As PDFPage
        Private _PageBuilder As PdfPageBuilder

        ''' <summary>
        ''' The licence key is ignored in this stub, unlike PDFOne, which checks it.
        ''' </summary>
        Public Sub New(licenseKey As String)
        End Sub

        ''' <summary>A document read from a PDF file, as a viewer holds it.</summary>
        Friend Sub New(fileName As String, pageCount As Integer)
            Me.FileName = fileName
            Me.PageCount = pageCount
        End Sub

        Public Property MeasurementUnit As PDFMeasurementUnit = PDFMeasurementUnit.Millimeter
        Public Property Brush As Brush = Brushes.Black
        Public Property Font As New PDFFont(StdType1Font.Helvetica, PDFFontStyle.Regular, 12)
        Public ReadOnly Property DocInfo As New PDFDocInfo
        Friend ReadOnly Property FileName As String
        Friend Property PageCount As Integer

        Public Sub AddPage(page As PDFPage, setAsCurrentPage As Boolean)
            Dim added = _Builder.AddPage(page.WidthPoints, page.HeightPoints)
            PageCount += 1
            If setAsCurrentPage OrElse _PageBuilder Is Nothing Then
                _Page = page
                _PageBuilder = added
            End If
        End Sub

        ''' <summary>The PDF rectangle (points, origin bottom left) of a rectangle in MeasurementUnit.</summary>
        Private Function ToPdf(rect As RectangleF, unit As PDFMeasurementUnit) As PdfRectangle
            Dim left = _Page.LeftPoints + PDFPage.ToPoints(rect.X, unit)
            Dim top = _Page.HeightPoints - _Page.TopPoints - PDFPage.ToPoints(rect.Y, unit)
            Return New PdfRectangle(left, top - PDFPage.ToPoints(rect.Height, unit), left + PDFPage.ToPoints(rect.Width, unit), top)
        End Function

        Private Function FillColour() As Color
            Dim solid = TryCast(Brush, SolidBrush)
            Return If(solid Is Nothing, Color.Black, solid.Color)
        End Function

        ''' <summary>Writes the text into the rectangle, wrapped at its width, from its top.</summary>
        Public Sub WriteText(text As String, rect As RectangleF, alignment As PDFAlignment)
            If String.IsNullOrEmpty(text) Then Return
            Dim font As PdfDocumentBuilder.AddedFont = Nothing
            If Not _Fonts.TryGetValue(Me.Font.Standard14Font, font) Then
                font = _Builder.AddStandard14Font(Me.Font.Standard14Font)
                _Fonts.Add(Me.Font.Standard14Font, font)
            End If
            Dim box = ToPdf(rect, MeasurementUnit)
            Dim size As Double = Me.Font.Size
            Dim measure = Function(line As String) If(line = "", 0, _PageBuilder.MeasureText(line, size, New PdfPoint(0, 0), font).Last().EndBaseLine.X)
            Dim lines As New List(Of String)
            For Each paragraph In text.Replace(vbCrLf, vbLf).Split(ChrW(10))
                Dim line = ""
                For Each word In paragraph.Split(" "c)
                    Dim longer = If(line = "", word, line & " " & word)
                    If line <> "" AndAlso measure(longer) > box.Width Then
                        lines.Add(line)
                        line = word
                    Else
                        line = longer
                    End If
                Next
                lines.Add(line)
            Next
            Dim colour = FillColour()
            _PageBuilder.SetTextAndFillColor(colour.R, colour.G, colour.B)
            Dim baseline = box.Top - size
            For Each line In lines
                Dim x = box.Left + If(alignment = PDFAlignment.TopCenter, (box.Width - measure(line)) / 2, 0)
                _PageBuilder.AddText(line, size, New PdfPoint(x, baseline), font)
                baseline -= size * 1.2
            Next
            _PageBuilder.ResetColor()
        End Sub

        Public Sub DrawImage(image As Image, rect As RectangleF, unit As PDFMeasurementUnit)
            Using png As New MemoryStream()
                image.Save(png, Imaging.ImageFormat.Png)
                _PageBuilder.AddPng(png.ToArray(), ToPdf(rect, unit))
            End Using
        End Sub

        Public Sub DrawImage(image As Bitmap, rect As RectangleF)
            DrawImage(image, rect, MeasurementUnit)
        End Sub

        ''' <summary>Draws a rectangle: filled with Brush and/or outlined with the pen.</summary>
        Public Sub DrawRectangle(pen As Pen, x As Single, y As Single, width As Single, height As Single, fill As Boolean, stroke As Boolean)
            Dim box = ToPdf(New RectangleF(x, y, width, height), MeasurementUnit)
            Dim colour = FillColour()
            _PageBuilder.SetTextAndFillColor(colour.R, colour.G, colour.B)
            _PageBuilder.SetStrokeColor(pen.Color.R, pen.Color.G, pen.Color.B)
            _PageBuilder.DrawRectangle(box.BottomLeft, box.Width, box.Height, If(stroke, Math.Max(pen.Width, 0.1), 0), fill)
            _PageBuilder.ResetColor()
        End Sub

        Public Sub Save(fileName As String)
            With _Builder.DocumentInformation
                .Title = DocInfo.Title
                .Author = DocInfo.Author
                .Creator = DocInfo.Creator
                .Keywords = DocInfo.Keywords
                .Subject = DocInfo.Subject
            End With
            File.WriteAllBytes(fileName, _Builder.Build())
        End Sub
    End Class

End Namespace

Namespace PDFOne.PDFPrinter

    Public Enum PrintScaleType
        None = 0
        Fit = 1
    End Enum

    ''' <summary>Page settings of a print job (margins in hundredths of an inch).</summary>
    Public Class PrintPageSettings
        Public ReadOnly Property Margins As New Margins
    End Class

    ''' <summary>Which pages go to which printer, with what page settings.</summary>
    Public Class PrintOptions
        Public Property PrintRange As PrintRange
        Public Property PrinterName As String
        Public ReadOnly Property DefaultPageSettings As New PrintPageSettings
    End Class

    ''' <summary>Stands for a printer: takes the document and the print options, prints nothing.</summary>
    Public Class PDFPrinter
        Implements IDisposable

        Public ReadOnly Property PrintOptions As New PrintOptions
        Public Property AutoCenter As Boolean
        Public Property AutoRotate As Boolean
        Public Property PageScaleType As PrintScaleType
        Public Property Document As PDFDocument

        Public Sub LoadDocument(document As PDFDocument)
            Me.Document = document
        End Sub

        ''' <summary>
        ''' Nothing is printed in this stub: after the check for a loaded document the call returns,
        ''' and the printer name, range, margins, scaling, centring and rotation settings go unused,
        ''' whereas PDFOne's printer prints the loaded document.
        ''' </summary>
        Public Sub Print()
            If Document Is Nothing Then Throw New InvalidOperationException("No document loaded.")
        End Sub

        Public Sub CloseDocument()
            Document = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            CloseDocument()
        End Sub
    End Class

End Namespace

Namespace PDFOne.Windows.PDFViewer

    Public Enum StandardZoomType
        None = 0
        FitWithinOnePage = 1
    End Enum

    ''' <summary>Stands for a PDF renderer: loads the file and shows its name and page count.</summary>
    Public Class PDFViewer
        Inherits Label

        Public Sub New()
            TextAlign = ContentAlignment.MiddleCenter
        End Sub

        Public Property StdZoomType As StandardZoomType
        Public Property Document As PDFDocument

        ''' <summary>
        ''' The password is not used here and no page is rendered: the stub only opens the file to
        ''' count its pages and shows the file name and page count as label text, and StdZoomType
        ''' has no effect, whereas PDFOne's viewer displays the pages.
        ''' </summary>
        Public Sub LoadDocument(fileName As String, password As String)
            Using pdf = UglyToad.PdfPig.PdfDocument.Open(fileName)
                Document = New PDFDocument(fileName, pdf.NumberOfPages)
            End Using
            Text = String.Format("{0}{1}{2} page(s)", Path.GetFileName(fileName), Environment.NewLine, Document.PageCount)
        End Sub
    End Class

End Namespace
