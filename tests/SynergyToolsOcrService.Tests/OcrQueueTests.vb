<Assembly: Global.Xunit.CollectionBehavior(DisableTestParallelization:=True)>

' The OCR service's queue, run through Service1's own timer handler: stocrlist.txt in
' CommonApplicationData\Synergy Tools, one PDF path a line (the README's test command sets MONO_IOMAP=all).
Public Class OcrQueueTests
    Implements IDisposable

    ''' <summary>
    ''' The service's queue folder, created in the constructor when missing.
    ''' </summary>
    Private ReadOnly Queue As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Synergy Tools")
    Private ReadOnly List As String = Path.Combine(Queue, "stocrlist.txt")
    ''' <summary>
    ''' A list with this name left from an earlier pass is finished before the new list is taken.
    ''' </summary>
    Private ReadOnly Processing As String = Path.Combine(Queue, "processing stocrlist.txt")
    Private ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "ocrq-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' A fixed timestamp set on each scan, so AssertSearchable can prove the modification time is
    ''' kept through OCR.
    ''' </summary>
    Private ReadOnly Stamp As New DateTime(2020, 3, 4, 5, 6, 7)

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with no list files and its
    ''' own work folder.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Queue)
        Directory.CreateDirectory(Work)
        File.Delete(List)
        File.Delete(Processing)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(List)
        File.Delete(Processing)
        Directory.Delete(Work, True)
    End Sub

    ' An image-only scan: the word drawn into a picture, the picture placed on a PDF page.
    Private Function Scan(word As String) As String
        Dim jpg = Path.Combine(Work, word & ".jpg"), pdf = Path.Combine(Work, word & ".pdf")
        ' A 1000 by 300 white bitmap with the word in black; only the picture carries the text.
        Using bmp As New Bitmap(1000, 300), g = Graphics.FromImage(bmp), f As New Font("DejaVu Sans", 48)
            g.Clear(Color.White)
            g.DrawString(word, f, Brushes.Black, 40, 100)
            bmp.Save(jpg, Imaging.ImageFormat.Jpeg)
        End Using
        Using doc As New PdfSharp.Pdf.PdfDocument()
            doc.Options.CompressContentStreams = False ' PDFsharp's Flate streams under Mono are cut short; ocrmypdf refuses them
            Dim page = doc.AddPage()
            ' A 500 by 150 point page keeps the bitmap's 10 to 3 shape, and the image fills it.
            page.Width = PdfSharp.Drawing.XUnit.FromPoint(500) : page.Height = PdfSharp.Drawing.XUnit.FromPoint(150)
            Using gfx = PdfSharp.Drawing.XGraphics.FromPdfPage(page), img = PdfSharp.Drawing.XImage.FromFile(jpg)
                gfx.DrawImage(img, 0, 0, 500, 150)
            End Using
            doc.Save(pdf)
        End Using
        ' Stamped last, after saving, so the stamp is the time the OCR pass must keep.
        File.SetLastWriteTime(pdf, Stamp)
        Return pdf
    End Function

    Private Shared Function Text(pdf As String) As String
        Using p = Process.Start(New ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim s = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return s
        End Using
    End Function

    Private Shared Sub Tick(Optional svc As Synergy_Tools_Ocr_Service.Service1 = Nothing)
        ' Disabling the timer stops it firing on its own, so only the handler call below runs a
        ' pass.
        If svc Is Nothing Then svc = New Synergy_Tools_Ocr_Service.Service1()
        svc.tmrProcessPdfForOcr.Enabled = False
        ' The handler is called by reflection with Nothing for sender and event args; an exception
        ' inside it reaches the caller wrapped by Invoke.
        GetType(Synergy_Tools_Ocr_Service.Service1).GetMethod("tmrProcessPdfForOcr_Elapsed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(svc, New Object() {Nothing, Nothing})
    End Sub

    Private Sub AssertSearchable(pdf As String, word As String)
        Global.Xunit.Assert.Contains(word, Text(pdf))
        Global.Xunit.Assert.Equal(Stamp, File.GetLastWriteTime(pdf))
    End Sub

    <Global.Xunit.Fact>
    Public Sub QueuedScanBecomesSearchableInPlaceAndTheListIsRemoved()
        Dim pdf = Scan("Affidavit")
        ' Before queuing the word is not in the PDF's text, so finding it later proves OCR added
        ' it.
        Global.Xunit.Assert.DoesNotContain("Affidavit", Text(pdf))
        File.WriteAllLines(List, {pdf})
        Tick()
        AssertSearchable(pdf, "Affidavit")
        ' A finished pass leaves neither the list nor the processing list behind.
        Global.Xunit.Assert.False(File.Exists(List) OrElse File.Exists(Processing))
    End Sub

    <Global.Xunit.Fact>
    Public Sub MissingFileFailsAndTheRestAreStillDone()
        Dim missing = Path.Combine(Work, "gone.pdf")
        ' OCRDocument returns "OK" on success, so a missing file must give some other result.
        Global.Xunit.Assert.NotEqual("OK", Synergy_Tools_Ocr_Service.OcrCommon.OCRDocument(missing))
        Dim pdf = Scan("Deposition")
        ' The missing path comes first, so the second file shows the pass goes on after a failure.
        File.WriteAllLines(List, {missing, pdf})
        Tick()
        AssertSearchable(pdf, "Deposition")
        Global.Xunit.Assert.False(File.Exists(List) OrElse File.Exists(Processing))
    End Sub

    <Global.Xunit.Fact>
    Public Sub LeftoverProcessingListIsFinishedFirstWhileTheNewListWaits()
        Dim first = Scan("Subpoena"), second = Scan("Exhibit")
        ' A leftover processing list alongside a new list: one tick finishes only the leftover and
        ' leaves the new list for the next tick.
        File.WriteAllLines(Processing, {first})
        File.WriteAllLines(List, {second})
        Tick()
        AssertSearchable(first, "Subpoena")
        Global.Xunit.Assert.DoesNotContain("Exhibit", Text(second))
        Global.Xunit.Assert.True(File.Exists(List))
        Global.Xunit.Assert.False(File.Exists(Processing))
        Tick()
        AssertSearchable(second, "Exhibit")
        Global.Xunit.Assert.False(File.Exists(List))
    End Sub

    <Global.Xunit.Fact>
    Public Sub AListStillBeingWrittenIsTakenOnALaterTick()
        Dim pdf = Scan("Stipulation")
        File.WriteAllLines(List, {pdf})
        ' The same service instance is used for the failing tick and the retry.
        Dim svc As New Synergy_Tools_Ocr_Service.Service1()
        ' Scan Paste still has the list open, so this pass fails.
        Using Writer As New FileStream(List, FileMode.Append, FileAccess.Write, FileShare.None)
            Global.Xunit.Assert.ThrowsAny(Of Exception)(Sub() Tick(svc))
        End Using
        ' With the writer closed, the same service takes the list on this tick.
        Tick(svc)
        AssertSearchable(pdf, "Stipulation")
    End Sub
End Class
