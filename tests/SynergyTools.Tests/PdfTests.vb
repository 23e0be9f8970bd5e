Imports System.Text.RegularExpressions
Imports Xunit

Public Class PdfTests
    <Fact>
    Public Sub MergeJoinsPdfsInSelectionOrderUnderTheSuggestedName()
        Dim StrHome As String = NewFolder()
        ' "b second" has 2 pages 500 wide and "a first" has 3 pages 600 wide. Selecting b first
        ' gives page widths {500,500,600,600,600}, so pages follow selection order and not name
        ' order.
        MakePdf(Path.Combine(StrHome, "b second.pdf"), 2, 500)
        MakePdf(Path.Combine(StrHome, "a first.pdf"), 3, 600)
        Dim f As synergytoolsmain = OpenMain(StrHome)
        ' Both rounds accept the suggested "a first.pdf". Since that name already exists, the
        ' outputs become "(1)" and then "(2)".
        For Each StrExpected As String In {"a first (1).pdf", "a first (2).pdf"}
            ClickItem(f.fileviewdocs, "b second.pdf")
            ClickItem(f.fileviewdocs, "a first.pdf", True)
            f.btnmergeaspdf.PerformClick()
            Assert.Equal("a first.pdf", MyDocMergeFilesName.txtfilename.Text)
            MyDocMergeFilesName.btnok.PerformClick()
            Assert.Equal({500.0, 500, 600, 600, 600}, PageWidths(Path.Combine(StrHome, StrExpected)))
        Next
        f.Dispose()
    End Sub

    <Fact>
    Public Sub FreeNamesKeepTheWholeBaseName()
        Dim StrHome As String = NewFolder()
        Dim StrTaken As String = MakeFile(StrHome, "Smith v. Jones.pdf")
        ' The dots inside "Smith v. Jones" stay part of the base name, and the counter goes just
        ' before the extension. The first helper returns the file name only.
        Assert.Equal("Smith v. Jones (1).pdf", FilenameExistsIncrement(StrTaken))
        MakeFile(StrHome, "Smith v. Jones (1).pdf")
        ' The Path variant returns a full path, and the next free number is 2 once "(1)" exists.
        ' Backslashes are replaced so the result can be compared with what Path.Combine builds.
        Assert.Equal(Path.Combine(StrHome, "Smith v. Jones (2).pdf"), PathFilenameExistsIncrement(StrTaken).Replace("\", "/"))
        ' A name that is not taken comes back unchanged.
        Assert.Equal("new.pdf", FilenameExistsIncrement(Path.Combine(StrHome, "new.pdf")))
    End Sub

    <Fact>
    Public Sub MergeTempFolderCleanUpPassesOverAFileItCannotDelete()
        Dim StrTemp As String = NewFolder()
        Dim StrKept As String = MakeFile(StrTemp, "kept.pdf")
        MakeFile(StrTemp, "gone.pdf")
        ' chattr +i makes the file immutable, so deleting it fails. Finally clears the flag so the
        ' folder can be removed later.
        Process.Start("chattr", "+i """ & StrKept & """").WaitForExit()
        Try
            Assert.ThrowsAny(Of Exception)(Sub() File.Delete(StrKept))
            ' The clean-up runs on a task so that a hang shows up as a failed 10-second wait
            ' instead of a stalled test. The other file must be removed, and the undeletable one
            ' left behind.
            Dim Cleanup As Task = Task.Run(Sub() DeleteDirectoryAndFilesInIt(StrTemp))
            Assert.True(Cleanup.Wait(10000))
            Assert.Equal({StrKept}, Directory.GetFiles(StrTemp))
        Finally
            Process.Start("chattr", "-i """ & StrKept & """").WaitForExit()
        End Try
    End Sub

    ''' <summary>Each word's box from pdftotext -bbox: xMin, yMin, xMax for the word.</summary>
    Private Shared Function WordBoxes(StrPdf As String, StrWord As String) As Double()()
        ' One regex match is made per word equal to StrWord. xMin, yMin and xMax are captured and
        ' parsed with Val, and yMax is matched but ignored.
        Return Regex.Matches(PdfText(StrPdf, "-bbox"), "xMin=""([\d.]+)"" yMin=""([\d.]+)"" xMax=""([\d.]+)"" yMax=""[\d.]+"">" & StrWord & "<").Cast(Of Match)().
            Select(Function(m) {Val(m.Groups(1).Value), Val(m.Groups(2).Value), Val(m.Groups(3).Value)}).ToArray()
    End Function

    ''' <summary>
    ''' The helper fills in the dialog, applies it, and then expects the form reference to have been
    ''' cleared to Nothing.
    ''' </summary>
    Private Shared Sub NumberPages(f As synergytoolsmain, StrName As String, StrOrientation As String, StrAlignment As String)
        ClickItem(f.fileviewdocs, StrName)
        f.btnnumberpdfpages.PerformClick()
        With fnumberpdfpages
            .txtprefix.Text = "Page "
            .txtstartingnumber.Text = "1"
            .cmborientation.SelectedItem = StrOrientation
            .cmbalignment.SelectedItem = StrAlignment
            .btnapply.PerformClick()
        End With
        Assert.Null(fnumberpdfpages)
    End Sub

    <Fact>
    Public Sub NumberPagesStampsEveryPageWhereAsked()
        Dim StrHome As String = NewFolder()
        Dim StrA As String = MakePdf(Path.Combine(StrHome, "a.pdf"), 3)
        Dim StrB As String = MakePdf(Path.Combine(StrHome, "b.pdf"), 3)
        Dim StrOpen As String = MakePdf(Path.Combine(StrHome, "open.pdf"), 1)
        Dim f As synergytoolsmain = OpenMain(StrHome)
        NumberPages(f, "a.pdf", "Bottom", "Right")
        NumberPages(f, "b.pdf", "Top", "Center")
        ' A PDF that another program holds open cannot be saved, and the user is told so.
        Using Viewer As New FileStream(StrOpen, FileMode.Open, FileAccess.Read, FileShare.Read)
            Answer("OK", Sub() NumberPages(f, "open.pdf", "Top", "Left"))
        End Using
        Assert.Single(Messages)
        For i As Integer = 1 To 3
            ' Restricting pdftotext to page i checks that each page carries its own number.
            Assert.Contains("Page " & i, PdfText(StrA, "-f " & i & " -l " & i))
        Next
        Dim BottomRight = WordBoxes(StrA, "Page")
        Assert.Equal(3, BottomRight.Length)
        ' pdftotext measures y from the top of the page. Bottom-right stamps need x over 450 and y
        ' over 700, and top-centre stamps need x between 220 and 306 with y under 90.
        Assert.All(BottomRight, Sub(b) Assert.True(b(0) > 450 AndAlso b(1) > 700, String.Join(",", b)))
        Dim TopCenter = WordBoxes(StrB, "Page")
        Assert.Equal(3, TopCenter.Length)
        Assert.All(TopCenter, Sub(b) Assert.True(b(0) > 220 AndAlso b(0) < 306 AndAlso b(1) < 90, String.Join(",", b)))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub NumberPagesKeepsItsChoicesForNextTime()
        ' Removing NumberPagesFont means no saved font carries over from an earlier run. With
        ' False as the second argument, the call does not throw if the value is missing.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\SYNERGY\Tools\").DeleteValue("NumberPagesFont", False)
        Dim StrHome As String = NewFolder()
        MakePdf(Path.Combine(StrHome, "a.pdf"), 1)
        Dim f As synergytoolsmain = OpenMain(StrHome)
        ClickItem(f.fileviewdocs, "a.pdf")
        f.btnnumberpdfpages.PerformClick()
        With fnumberpdfpages
            .txtprefix.Text = "Exhibit "
            .txtsuffix.Text = " of 9"
            ' Bold turned off while the size box is empty: the preview keeps its size.
            .cmbfontsize.Text = ""
            ' A single click leaves bold off.
            CallPrivate(.lblbold, "OnClick", EventArgs.Empty)
            Assert.False(.lblpreview.Font.Bold)
            .cmbfontsize.SelectedItem = "12"
            CallPrivate(.lblitalic, "OnClick", EventArgs.Empty)
            .cmborientation.SelectedItem = "Top"
            .cmbalignment.SelectedItem = "Left"
            .MargHorz.Value = 1D
            .MargVert.Value = 0.5D
            .btnapply.PerformClick()
        End With
        ' Reopening the dialog must restore every choice. The preview joins the prefix, starting
        ' number and suffix, e.g. "Exhibit " + 1 + " of 9", shown top-left at size 12, italic and
        ' not bold.
        f.btnnumberpdfpages.PerformClick()
        With fnumberpdfpages
            Assert.Equal({"Exhibit ", " of 9", "12", "Top", "Left"}, { .txtprefix.Text, .txtsuffix.Text, .cmbfontsize.Text, .cmborientation.Text, .cmbalignment.Text})
            Assert.Equal({1D, 0.5D}, { .MargHorz.Value, .MargVert.Value})
            Assert.Equal("Exhibit 1 of 9", .lblpreview.Text)
            Assert.Equal(ContentAlignment.TopLeft, .lblpreview.TextAlign)
            Assert.Equal({12.0F, 1.0F, 0.0F}, { .lblpreview.Font.Size, If(.lblpreview.Font.Italic, 1.0F, 0), If(.lblpreview.Font.Bold, 1.0F, 0)})
            .Close()
        End With
        f.Dispose()
    End Sub
End Class
