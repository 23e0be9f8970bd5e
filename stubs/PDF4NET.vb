' Stands in for the O2S.Components.PDF4NET library (PDFFile.PDFFile.MergeFiles, PDFDocument, its
' Pages and their Canvas.DrawText, Graphics.PDFFont/FontFace/PDFPen/PDFBrush/PDFColor). The work is
' done over the PDFsharp package (6.2.4). Helvetica is drawn with Liberation Sans, which has the
' same metrics, found through a small PDFsharp font resolver.
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf.IO

Namespace O2S.Components.PDF4NET

    ''' <summary>
    ''' A PDF file opened for changes. The whole file is read into memory, so it may be saved back
    ''' over the path it came from.
    ''' </summary>
    Public Class PDFDocument
        Implements IDisposable

        Private _doc As PdfSharp.Pdf.PdfDocument
        Private _pages As PDFPageCollection

        Public Sub New(ByVal fileName As String)
            Dim data As Byte() = File.ReadAllBytes(fileName)
            _doc = PdfReader.Open(New MemoryStream(data), PdfDocumentOpenMode.Modify)
            ' PDFsharp's Flate streams come out cut short under Mono, so new streams stay plain.
            _doc.Options.NoCompression = True
            _doc.Options.CompressContentStreams = False
            _pages = New PDFPageCollection(_doc)
        End Sub

        ''' <summary>Width in points of the first page as it is shown (its rotation applied).</summary>
        Public ReadOnly Property PageWidth As Double
            Get
                If _doc.PageCount = 0 Then Return 0
                Return PageGeometry.VisibleSize(_doc.Pages(0)).Width
            End Get
        End Property

        ''' <summary>Height in points of the first page as it is shown (its rotation applied).</summary>
        Public ReadOnly Property PageHeight As Double
            Get
                If _doc.PageCount = 0 Then Return 0
                Return PageGeometry.VisibleSize(_doc.Pages(0)).Height
            End Get
        End Property

        Public ReadOnly Property Pages As PDFPageCollection
            Get
                Return _pages
            End Get
        End Property

        Public Sub SaveToFile(ByVal fileName As String)
            Save(fileName)
        End Sub

        ''' <summary>Writes the document, with everything drawn on it, to the path.</summary>
        Public Sub Save(ByVal fileName As String)
            Dim ms As New MemoryStream()
            _doc.Save(ms, False)
            File.WriteAllBytes(fileName, ms.ToArray())
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If _doc IsNot Nothing Then
                _doc.Dispose()
                _doc = Nothing
            End If
        End Sub
    End Class

    ''' <summary>The pages of a PDFDocument, indexed from 0.</summary>
    Public Class PDFPageCollection
        Private ReadOnly _doc As PdfSharp.Pdf.PdfDocument
        Private ReadOnly _wrappers As New Dictionary(Of Integer, PDFPage)

        Friend Sub New(ByVal doc As PdfSharp.Pdf.PdfDocument)
            _doc = doc
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _doc.PageCount
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As PDFPage
            Get
                If index < 0 OrElse index >= _doc.PageCount Then
                    Throw New ArgumentOutOfRangeException("index", "Page index " & index & " is outside 0 to " & (_doc.PageCount - 1) & ".")
                End If
                Dim page As PDFPage = Nothing
                If Not _wrappers.TryGetValue(index, page) Then
                    page = New PDFPage(_doc.Pages(index))
                    _wrappers(index) = page
                End If
                Return page
            End Get
        End Property
    End Class

    Public Class PDFPage
        Private ReadOnly _canvas As Graphics.PDFGraphics

        Friend Sub New(ByVal page As PdfSharp.Pdf.PdfPage)
            _canvas = New Graphics.PDFGraphics(page)
        End Sub

        ''' <summary>Draws on the page, over what the page already shows.</summary>
        Public ReadOnly Property Canvas As Graphics.PDFGraphics
            Get
                Return _canvas
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Page sizes and coordinates as a viewer shows the page, that is with its /Rotate applied.
    ''' PDFsharp's XGraphics draws in the unrotated page, so a rotated page gets a transform that
    ''' turns shown coordinates (points from the shown top-left corner) into unrotated ones. The
    ''' OCR service's XCPro40_Defs stand-in uses it too.
    ''' </summary>
    Public NotInheritable Class PageGeometry
        Private Sub New()
        End Sub

        Public Shared Function Rotation(ByVal page As PdfSharp.Pdf.PdfPage) As Integer
            Return ((page.Rotate Mod 360) + 360) Mod 360
        End Function

        Public Shared Function VisibleSize(ByVal page As PdfSharp.Pdf.PdfPage) As XSize
            Dim box As PdfSharp.Pdf.PdfRectangle = page.MediaBox
            Dim w As Double = Math.Abs(box.Width)
            Dim h As Double = Math.Abs(box.Height)
            Dim rot As Integer = Rotation(page)
            If rot = 90 OrElse rot = 270 Then Return New XSize(h, w)
            Return New XSize(w, h)
        End Function

        ''' <summary>Sets gfx (made on page) to draw in shown coordinates; returns the shown size.</summary>
        Public Shared Function UseVisibleFrame(ByVal gfx As XGraphics, ByVal page As PdfSharp.Pdf.PdfPage) As XSize
            Dim w As Double = gfx.PageSize.Width
            Dim h As Double = gfx.PageSize.Height
            Select Case Rotation(page)
                Case 90
                    gfx.MultiplyTransform(New XMatrix(0, -1, 1, 0, 0, h))
                    Return New XSize(h, w)
                Case 180
                    gfx.MultiplyTransform(New XMatrix(-1, 0, 0, -1, w, h))
                    Return New XSize(w, h)
                Case 270
                    gfx.MultiplyTransform(New XMatrix(0, 1, -1, 0, w, 0))
                    Return New XSize(h, w)
                Case Else
                    Return New XSize(w, h)
            End Select
        End Function
    End Class

    ''' <summary>
    ''' Sets up PDFsharp's font resolving once: every family asked for (Helvetica here) is drawn
    ''' with the Liberation Sans face of the wanted weight and slant.
    ''' </summary>
    Friend NotInheritable Class LiberationSansResolver
        Implements IFontResolver

        Private Shared ReadOnly SetupLock As New Object()
        Private Shared _installed As Boolean
        Private Shared ReadOnly FaceData As New Dictionary(Of String, Byte())(StringComparer.OrdinalIgnoreCase)

        Friend Shared Sub EnsureInstalled()
            SyncLock SetupLock
                If _installed Then Return
                Dim resolver As New LiberationSansResolver()
                If GlobalFontSettings.FontResolver Is Nothing Then
                    GlobalFontSettings.FontResolver = resolver
                ElseIf GlobalFontSettings.FallbackFontResolver Is Nothing Then
                    GlobalFontSettings.FallbackFontResolver = resolver
                End If
                _installed = True
            End SyncLock
        End Sub

        ''' <summary>Throws a FileNotFoundException naming the font file when the wanted face is missing.</summary>
        Friend Shared Sub RequireFace(ByVal isBold As Boolean, ByVal isItalic As Boolean)
            Dim resolver As New LiberationSansResolver()
            resolver.GetFont(resolver.ResolveTypeface("Helvetica", isBold, isItalic).FaceName)
        End Sub

        Public Function ResolveTypeface(ByVal familyName As String, ByVal isBold As Boolean, ByVal isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Dim face As String
            If isBold AndAlso isItalic Then
                face = "LiberationSans-BoldItalic"
            ElseIf isBold Then
                face = "LiberationSans-Bold"
            ElseIf isItalic Then
                face = "LiberationSans-Italic"
            Else
                face = "LiberationSans-Regular"
            End If
            Return New FontResolverInfo(face)
        End Function

        Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
            SyncLock SetupLock
                Dim data As Byte() = Nothing
                If FaceData.TryGetValue(faceName, data) Then Return data
                Dim fontFile As String = FindFontFile(faceName & ".ttf")
                If fontFile Is Nothing Then
                    Throw New FileNotFoundException("The font file " & faceName & ".ttf (Liberation Sans, Debian package fonts-liberation) was not found in the font folders.")
                End If
                data = File.ReadAllBytes(fontFile)
                FaceData(faceName) = data
                Return data
            End SyncLock
        End Function

        ''' <summary>
        ''' Looks for the file in the "fonts" folder of the XDG data folders that the environment
        ''' names and in the user's own font folders, then asks fontconfig (fc-list) for the files of
        ''' the Liberation Sans family, which finds the system's fonts.
        ''' </summary>
        Private Shared Function FindFontFile(ByVal fileName As String) As String
            Dim roots As New List(Of String)
            Dim home As String = Environment.GetEnvironmentVariable("HOME")
            Dim dataHome As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
            If String.IsNullOrEmpty(dataHome) AndAlso Not String.IsNullOrEmpty(home) Then dataHome = Path.Combine(home, ".local/share")
            If Not String.IsNullOrEmpty(dataHome) Then roots.Add(Path.Combine(dataHome, "fonts"))
            Dim dataDirs As String = Environment.GetEnvironmentVariable("XDG_DATA_DIRS")
            If Not String.IsNullOrEmpty(dataDirs) Then
                For Each d As String In dataDirs.Split(":"c)
                    If d <> "" Then roots.Add(Path.Combine(d, "fonts"))
                Next
            End If
            If Not String.IsNullOrEmpty(home) Then roots.Add(Path.Combine(home, ".fonts"))
            Dim winFonts As String = Environment.GetFolderPath(Environment.SpecialFolder.Fonts)
            If Not String.IsNullOrEmpty(winFonts) Then roots.Add(winFonts)

            For Each root As String In roots
                If Not Directory.Exists(root) Then Continue For
                Try
                    For Each f As String In Directory.EnumerateFiles(root, fileName, SearchOption.AllDirectories)
                        Return f
                    Next
                Catch ex As UnauthorizedAccessException
                Catch ex As IOException
                End Try
            Next
            Return FindWithFontconfig(fileName)
        End Function

        ''' <summary>The first (in path order) of fontconfig's Liberation Sans files with this name, or Nothing.</summary>
        Private Shared Function FindWithFontconfig(ByVal fileName As String) As String
            Try
                Dim psi As New System.Diagnostics.ProcessStartInfo("fc-list", "--format ""%{file}\n"" ""Liberation Sans""")
                psi.UseShellExecute = False
                psi.RedirectStandardOutput = True
                psi.CreateNoWindow = True
                Using p As System.Diagnostics.Process = System.Diagnostics.Process.Start(psi)
                    Dim output As String = p.StandardOutput.ReadToEnd()
                    p.WaitForExit(10000)
                    Dim found As New List(Of String)
                    For Each line As String In output.Split(New Char() {ControlChars.Lf, ControlChars.Cr}, StringSplitOptions.RemoveEmptyEntries)
                        If String.Equals(Path.GetFileName(line), fileName, StringComparison.OrdinalIgnoreCase) AndAlso File.Exists(line) Then found.Add(line)
                    Next
                    If found.Count = 0 Then Return Nothing
                    found.Sort(StringComparer.Ordinal)
                    Return found(0)
                End Using
            Catch ex As Exception
                ' No fontconfig here: the font is simply not found.
                Return Nothing
            End Try
        End Function
    End Class

End Namespace

Namespace O2S.Components.PDF4NET.PDFFile

    ''' <summary>Whole-file operations.</summary>
    Public Class PDFFile

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Writes to outputFile every page of the input files, in the order given. Empty entries
        ''' (Nothing or "") are passed over; a file that cannot be read stops the merge with an
        ''' exception and nothing is written.
        ''' </summary>
        Public Shared Sub MergeFiles(ByVal outputFile As String, ByVal inputFiles As String())
            If inputFiles Is Nothing Then Throw New ArgumentNullException("inputFiles")
            Using output As New PdfSharp.Pdf.PdfDocument()
                For Each inputFile As String In inputFiles
                    If String.IsNullOrEmpty(inputFile) Then Continue For
                    Dim data As Byte() = File.ReadAllBytes(inputFile)
                    Using input As PdfSharp.Pdf.PdfDocument = PdfReader.Open(New MemoryStream(data), PdfDocumentOpenMode.Import)
                        For i As Integer = 0 To input.PageCount - 1
                            output.AddPage(input.Pages(i))
                        Next
                    End Using
                Next
                If output.PageCount = 0 Then Throw New InvalidOperationException("There are no pages to merge.")
                Dim ms As New MemoryStream()
                output.Save(ms, False)
                File.WriteAllBytes(outputFile, ms.ToArray())
            End Using
        End Sub
    End Class

End Namespace

Namespace O2S.Components.PDF4NET.Graphics

    Public Enum FontFace
        Helvetica
    End Enum

    ''' <summary>A colour from red, green and blue, each 0 to 255.</summary>
    Public Class PDFColor
        Friend ReadOnly R As Integer
        Friend ReadOnly G As Integer
        Friend ReadOnly B As Integer

        Public Sub New(ByVal red As Integer, ByVal green As Integer, ByVal blue As Integer)
            R = Math.Max(0, Math.Min(255, red))
            G = Math.Max(0, Math.Min(255, green))
            B = Math.Max(0, Math.Min(255, blue))
        End Sub

        Friend Function ToXColor() As XColor
            Return XColor.FromArgb(R, G, B)
        End Function
    End Class

    ''' <summary>A line colour and width (points); black, 1 point when made without arguments.</summary>
    Public Class PDFPen
        Friend ReadOnly Color As PDFColor
        Friend ReadOnly Width As Double

        Public Sub New()
            Me.New(New PDFColor(0, 0, 0), 1)
        End Sub

        Public Sub New(ByVal color As PDFColor, ByVal width As Double)
            If color Is Nothing Then color = New PDFColor(0, 0, 0)
            Me.Color = color
            Me.Width = width
        End Sub
    End Class

    ''' <summary>A fill colour; black when made without arguments.</summary>
    Public Class PDFBrush
        Friend ReadOnly Color As PDFColor

        Public Sub New()
            Me.New(New PDFColor(0, 0, 0))
        End Sub

        Public Sub New(ByVal color As PDFColor)
            If color Is Nothing Then color = New PDFColor(0, 0, 0)
            Me.Color = color
        End Sub
    End Class

    ''' <summary>Font measurements in thousandths of the font size.</summary>
    Public Class PDFFontMetrics
        Private ReadOnly _xHeight As Double

        Friend Sub New(ByVal xHeight As Double)
            _xHeight = xHeight
        End Sub

        ''' <summary>Height of the lower-case x, in thousandths of the size (about 520 for Helvetica).</summary>
        Public ReadOnly Property XHeight As Double
            Get
                Return _xHeight
            End Get
        End Property
    End Class

    ''' <summary>A standard face at a size in points, with bold, italic and underline.</summary>
    Public Class PDFFont
        Private ReadOnly _face As FontFace
        Private ReadOnly _size As Double
        Private _bold As Boolean
        Private _italic As Boolean
        Private _underline As Boolean

        Public Sub New(ByVal face As FontFace, ByVal size As Double)
            If size <= 0 Then Throw New ArgumentOutOfRangeException("size", "The font size must be above 0.")
            _face = face
            _size = size
        End Sub

        Public Property Bold As Boolean
            Get
                Return _bold
            End Get
            Set(ByVal value As Boolean)
                _bold = value
            End Set
        End Property

        Public Property Italic As Boolean
            Get
                Return _italic
            End Get
            Set(ByVal value As Boolean)
                _italic = value
            End Set
        End Property

        Public Property Underline As Boolean
            Get
                Return _underline
            End Get
            Set(ByVal value As Boolean)
                _underline = value
            End Set
        End Property

        ''' <summary>The PDFsharp font for the current face, size and style (underline is drawn apart).</summary>
        Friend Function ToXFont() As XFont
            LiberationSansResolver.EnsureInstalled()
            LiberationSansResolver.RequireFace(_bold, _italic)
            Dim style As XFontStyleEx = XFontStyleEx.Regular
            If _bold Then style = style Or XFontStyleEx.Bold
            If _italic Then style = style Or XFontStyleEx.Italic
            Return New XFont(_face.ToString(), _size, style)
        End Function

        ''' <summary>Converts a measurement in the font's design units to points.</summary>
        Friend Shared Function UnitsToPoints(ByVal font As XFont, ByVal units As Integer) As Double
            Return units * font.Size / font.Metrics.UnitsPerEm
        End Function

        ''' <summary>Width of the text in points at this font's size and style.</summary>
        Public Function MeasureString(ByVal text As String) As Double
            If String.IsNullOrEmpty(text) Then Return 0
            Dim xf As XFont = ToXFont()
            Using measure As XGraphics = XGraphics.CreateMeasureContext(New XSize(10000, 10000), XGraphicsUnit.Point, XPageDirection.Downwards, Nothing)
                Return measure.MeasureString(text, xf).Width
            End Using
        End Function

        Public ReadOnly Property Metrics As PDFFontMetrics
            Get
                Dim xf As XFont = ToXFont()
                Return New PDFFontMetrics(xf.Metrics.XHeight * 1000.0 / xf.Metrics.UnitsPerEm)
            End Get
        End Property
    End Class

    ''' <summary>Drawing surface of one page; coordinates are points from the page's top-left corner.</summary>
    Public Class PDFGraphics
        Private ReadOnly _page As PdfSharp.Pdf.PdfPage

        Friend Sub New(ByVal page As PdfSharp.Pdf.PdfPage)
            _page = page
        End Sub

        ''' <summary>
        ''' Draws one line of text over the page. x is the left edge of the text; y is the top of
        ''' its lower-case letters (the x-height line), so the baseline lies the font's x-height
        ''' below y and a caller that subtracts the x-height from the page height puts the baseline
        ''' on its margin. The glyphs are filled with the brush colour (the pen's when there is no
        ''' brush); the pen gives the underline's colour. Should the text (its ascent, descent or
        ''' width) reach past an edge of the page, it is moved just inside that edge.
        ''' </summary>
        Public Sub DrawText(ByVal text As String, ByVal font As PDFFont, ByVal pen As PDFPen, ByVal brush As PDFBrush, ByVal x As Double, ByVal y As Double)
            If String.IsNullOrEmpty(text) Then Return
            If font Is Nothing Then Throw New ArgumentNullException("font")
            Dim xf As XFont = font.ToXFont()
            Dim fillColor As PDFColor
            If brush IsNot Nothing Then
                fillColor = brush.Color
            ElseIf pen IsNot Nothing Then
                fillColor = pen.Color
            Else
                fillColor = New PDFColor(0, 0, 0)
            End If
            Dim lineColor As PDFColor = If(pen IsNot Nothing, pen.Color, fillColor)

            Using gfx As XGraphics = XGraphics.FromPdfPage(_page, XGraphicsPdfPageOptions.Append)
                Dim pageSize As XSize = PageGeometry.UseVisibleFrame(gfx, _page)
                Dim width As Double = gfx.MeasureString(text, xf).Width
                Dim ascent As Double = PDFFont.UnitsToPoints(xf, xf.Metrics.Ascent)
                Dim descent As Double = Math.Abs(PDFFont.UnitsToPoints(xf, xf.Metrics.Descent))
                Dim baseline As Double = y + PDFFont.UnitsToPoints(xf, xf.Metrics.XHeight)

                If baseline + descent > pageSize.Height Then baseline = pageSize.Height - descent
                If baseline - ascent < 0 Then baseline = ascent
                If x + width > pageSize.Width Then x = pageSize.Width - width
                If x < 0 Then x = 0

                gfx.DrawString(text, xf, New XSolidBrush(fillColor.ToXColor()), x, baseline, XStringFormats.BaseLineLeft)

                If font.Underline Then
                    ' Underline position is negative below the baseline in the font's units.
                    Dim thickness As Double = Math.Max(PDFFont.UnitsToPoints(xf, xf.Metrics.UnderlineThickness), 0.5)
                    Dim lineY As Double = baseline - PDFFont.UnitsToPoints(xf, xf.Metrics.UnderlinePosition)
                    gfx.DrawLine(New XPen(lineColor.ToXColor(), thickness), x, lineY, x + width, lineY)
                End If
            End Using
        End Sub
    End Class

End Namespace
