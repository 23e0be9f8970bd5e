Imports Xunit

Public Class OfficeTests
    <Fact>
    Public Sub ConvertToPdfWritesAPdfBesideEachWordDocument()
        Dim StrHome As String = NewFolder()
        MakeDocx(Path.Combine(StrHome, "letter.docx"), "Dear Client")
        ' The .doc file actually holds RTF text, and converting it must still produce a PDF
        ' containing "Old memo".
        File.WriteAllText(Path.Combine(StrHome, "old.doc"), "{\rtf1 Old memo\par}")
        Dim f As synergytoolsmain = OpenMain(StrHome)
        ClickItem(f.fileviewdocs, "letter.docx")
        f.btnconverttopdf.PerformClick()
        ClickItem(f.fileviewdocs, "letter.docx")
        ' A second conversion of the same document must not overwrite letter.pdf; it must write
        ' "letter (1).pdf" instead.
        f.btnconverttopdf.PerformClick()
        Assert.Contains("Dear Client", PdfText(Path.Combine(StrHome, "letter.pdf")))
        Assert.Contains("Dear Client", PdfText(Path.Combine(StrHome, "letter (1).pdf")))
        ' The view is refreshed so it lists the PDFs just written before the next selection is
        ' made.
        f.fileviewdocs.RefreshView()
        ClickItem(f.fileviewdocs, "old.doc")
        ClickItem(f.fileviewdocs, "letter.docx", True)
        ' Converting two selected documents at once writes one PDF beside each. Because letter.pdf
        ' and letter (1).pdf already exist, the letter output becomes "(2)".
        f.btnconverttopdf.PerformClick()
        Assert.Contains("Old memo", PdfText(Path.Combine(StrHome, "old.pdf")))
        Assert.Contains("Dear Client", PdfText(Path.Combine(StrHome, "letter (2).pdf")))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub MergeConvertsWordDocumentsFirst()
        Dim StrHome As String = NewFolder()
        MakeDocx(Path.Combine(StrHome, "cover.docx"), "Cover letter")
        ' The exhibit PDF has two pages 500 wide. The Word cover is converted first, so the bundle
        ' has 3 pages, and its last page keeps the exhibit's width.
        MakePdf(Path.Combine(StrHome, "exhibit.pdf"), 2, 500)
        Dim f As synergytoolsmain = OpenMain(StrHome)
        ClickItem(f.fileviewdocs, "cover.docx")
        ClickItem(f.fileviewdocs, "exhibit.pdf", True)
        f.btnmergeaspdf.PerformClick()
        ' The name is typed without an extension, and ".pdf" is still added.
        MyDocMergeFilesName.txtfilename.Text = "bundle"
        MyDocMergeFilesName.btnok.PerformClick()
        Dim StrBundle As String = Path.Combine(StrHome, "bundle.pdf")
        Assert.Equal(3, PageWidths(StrBundle).Length)
        Assert.Equal(500.0, PageWidths(StrBundle).Last())
        Assert.Contains("Cover letter", PdfText(StrBundle))
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Console.Out is redirected while the action runs and put back in Finally, even if the action
    ''' throws. The function returns everything the action wrote.
    ''' </summary>
    Private Shared Function Outlook(Action As Action) As String
        Dim Saved As TextWriter = Console.Out
        Dim Out As New StringWriter()
        Console.SetOut(Out)
        Try
            Action()
        Finally
            Console.SetOut(Saved)
        End Try
        Return Out.ToString()
    End Function

    <Fact>
    Public Sub EmailDocumentAndLinkHandTheFilesToOutlook()
        Dim StrHome As String = NewFolder()
        Dim StrA As String = MakeFile(StrHome, "a file.pdf")
        Dim StrB As String = MakeFile(StrHome, "b.txt")
        Dim f As synergytoolsmain = OpenMain(StrHome)
        ClickItem(f.fileviewdocs, "a file.pdf")
        ClickItem(f.fileviewdocs, "b.txt", True)
        ' One second of slack is allowed before the click when the stored time is checked.
        Dim StrStarted As Date = Now.AddSeconds(-1)
        Dim StrOut As String = Outlook(Sub() f.btnemaildocument.PerformClick())
        Assert.Contains("attachment " & StrA, StrOut)
        Assert.Contains("attachment " & StrB, StrOut)
        ' E-mailing must record the folder and the time under the MATTERS key rather than the
        ' Tools key.
        Assert.Equal(StrHome, GetTool("EmailOutSavePath", "SOFTWARE\SYNERGY\MATTERS\"))
        Assert.True(CDate(GetTool("EmailOutDateTime", "SOFTWARE\SYNERGY\MATTERS\")) >= StrStarted)
        StrOut = Outlook(Sub() f.btnemaildocumentlink.PerformClick())
        ' Links are file: URLs with spaces escaped as %20. A path without spaces appears
        ' unchanged.
        Assert.Contains("file:" & StrA.Replace(" ", "%20"), StrOut)
        Assert.Contains("file:" & StrB, StrOut)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub CompareMarksTheChangesInANewDocumentBesideTheSecond()
        Dim StrHome As String = NewFolder()
        Dim StrV1 As String = MakeDocx(Path.Combine(StrHome, "v1.docx"), "The quick brown fox")
        Dim StrV2 As String = MakeDocx(Path.Combine(StrHome, "v2.docx"), "The slow brown fox")
        ' The original bytes are kept so the test can show that comparing leaves both inputs
        ' untouched.
        Dim Original() As Byte = File.ReadAllBytes(StrV1)
        Dim Revised() As Byte = File.ReadAllBytes(StrV2)
        Dim f As synergytoolsmain = OpenMain(StrHome, True)
        ClickItem(f.fileviewdocs, "v1.docx")
        ClickItem(f.fileviewdocs, "v2.docx", True)
        Assert.True(f.btncompare.Enabled)
        ' The comparison must raise no message. It writes "v2 (1).docx" beside the second
        ' document, with "quick" as a tracked deletion and "slow" as a tracked insertion.
        Answer("OK", Sub() f.btncompare.PerformClick())
        Assert.Empty(Messages)
        Dim StrXml As String
        Using zip As New IO.Compression.ZipArchive(File.OpenRead(Path.Combine(StrHome, "v2 (1).docx")))
            StrXml = New StreamReader(zip.GetEntry("word/document.xml").Open()).ReadToEnd()
        End Using
        Assert.Matches("<w:del [^>]*>.*<w:delText>quick</w:delText>", StrXml)
        Assert.Matches("<w:ins [^>]*>.*<w:t>slow</w:t>", StrXml)
        Assert.Equal(Original, File.ReadAllBytes(StrV1))
        Assert.Equal(Revised, File.ReadAllBytes(StrV2))
        f.Dispose()
    End Sub
End Class
