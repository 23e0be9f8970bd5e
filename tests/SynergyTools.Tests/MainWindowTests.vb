Imports LogicNP.FileViewControl
Imports Xunit

Public Class MainWindowTests
    <Fact>
    Public Sub ListsHomeAndMovesBetweenFolders()
        Dim StrHome As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(StrHome, "Matter A"))
        MakeFile(StrHome, "letter.docx")
        Dim f As synergytoolsmain = OpenMain(StrHome)
        Dim fv As FileView = f.fileviewdocs
        ' One folder and one file are created, and the folder is expected to be listed before the
        ' file.
        Assert.Equal({"Matter A", "letter.docx"}, fv.Items.Select(Function(i) Path.GetFileName(i.Path)))
        Assert.Equal({"Name", "Size", "Type", "Date Modified"}, fv.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text))
        Item(fv, "Matter A").Selected = True
        ' Activating the selected folder moves the view into it, and the window title follows the
        ' new folder.
        CallPrivate(fv, "OnItemActivate", EventArgs.Empty)
        Assert.Equal("Synergy Tools - " & Path.Combine(StrHome, "Matter A"), f.Text)
        ' Up must return to the parent folder. Home must return to the starting folder even after
        ' the view has been moved somewhere unrelated.
        f.btnup.PerformClick()
        Assert.Equal(StrHome, fv.CurrentFolder)
        fv.CurrentFolder = Path.GetTempPath()
        f.btnhome.PerformClick()
        Assert.Equal(StrHome, fv.CurrentFolder)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ButtonsFollowTheSelection()
        Dim StrHome As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(StrHome, "Sub"))
        MakeFile(StrHome, "a.docx")
        MakeFile(StrHome, "b.pdf")
        Dim f As synergytoolsmain = OpenMain(StrHome)
        ' The order of this array matters, because each expected Boolean array below lines up with
        ' it index by index.
        Dim Buttons = {f.btnconverttopdf, f.btnnewversion, f.btndocdate, f.btncopyfilepath, f.btnemaildocument, f.btnemaildocumentlink, f.btnmergeaspdf}
        ClickItem(f.fileviewdocs, "a.docx")
        ' One .docx file enables every action except merge. Adding the PDF (the True argument)
        ' changes the expected pattern to doc date, both e-mail actions and merge only.
        Assert.Equal({True, True, True, True, True, True, False}, Buttons.Select(Function(b) b.Enabled))
        ClickItem(f.fileviewdocs, "b.pdf", True)
        Assert.Equal({False, False, True, False, True, True, True}, Buttons.Select(Function(b) b.Enabled))
        ClickItem(f.fileviewdocs, "Sub", True)
        ' Any folder in the selection disables all seven buttons.
        Assert.All(Buttons, Sub(b) Assert.False(b.Enabled))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub NewVersionCopiesUnderTheTypedName()
        Dim StrHome As String = NewFolder()
        ' The last write time is set to an old value so the check below can show that the copy
        ' gets a fresh timestamp.
        File.SetLastWriteTime(MakeFile(StrHome, "letter.docx", "draft"), New Date(2020, 1, 2))
        Dim f As synergytoolsmain = OpenMain(StrHome)
        ClickItem(f.fileviewdocs, "letter.docx")
        f.btnnewversion.PerformClick()
        ' The dialog offers the current name with its extension. A name typed without an extension
        ' still produces a .docx file.
        Assert.Equal("letter.docx", fnewversion.txtfilename.Text)
        fnewversion.txtfilename.Text = "letter v2"
        fnewversion.btnok.PerformClick()
        Dim StrNew As String = Path.Combine(StrHome, "letter v2.docx")
        Assert.Equal("draft", File.ReadAllText(StrNew))
        Assert.True(Now.Subtract(File.GetLastWriteTime(StrNew)).TotalMinutes < 1)
        ' The list follows its folder: the copy appears, and so does a file another program writes.
        MakeFile(StrHome, "from elsewhere.txt")
        ' The wait gives the view time to pick up a file written outside the program. The list is
        ' expected in name order, and the original selection must survive the refresh.
        Pump(1500)
        Assert.Equal({"from elsewhere.txt", "letter v2.docx", "letter.docx"}, f.fileviewdocs.Items.Select(Function(i) Path.GetFileName(i.Path)))
        Assert.Equal("letter.docx", Path.GetFileName(f.fileviewdocs.SelectedItems.Single().Path))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub DocDateRenamesFromTheCreationDate()
        Dim StrHome As String = NewFolder()
        Dim StrPlain As String = MakeFile(StrHome, "memo.txt")
        File.SetLastWriteTime(StrPlain, New Date(2021, 6, 7, 8, 9, 10))
        ' The new prefix comes from the creation date, not the last write time. The last write
        ' time is set to something different so the test can show it survives the rename.
        Dim StrCreated As String = Format(File.GetCreationTime(StrPlain), "yyyy-MM-dd")
        MakeFile(StrHome, "20240105 x.pdf")
        MakeFile(StrHome, "2023-02-01 y.pdf")
        Dim f As synergytoolsmain = OpenMain(StrHome)
        For Each StrName As String In {"memo.txt", "20240105 x.pdf", "2023-02-01 y.pdf"}
            ClickItem(f.fileviewdocs, StrName)
            f.btndocdate.PerformClick()
        Next
        Dim StrDated As String = Path.Combine(StrHome, StrCreated & " memo.txt")
        Assert.Equal(New Date(2021, 6, 7, 8, 9, 10), File.GetLastWriteTime(StrDated))
        ' A name that already starts with a compact date such as "20240105" is reformatted as
        ' "2024-01-05". A name already in the dashed form is left alone, with no second prefix
        ' added.
        Assert.True(File.Exists(Path.Combine(StrHome, "2024-01-05 x.pdf")))
        Assert.True(File.Exists(Path.Combine(StrHome, "2023-02-01 y.pdf")))
        ' A folder: the user is asked about subfolders, and "No" leaves them alone.
        Dim StrFolder As String = Path.Combine(StrHome, "F")
        Directory.CreateDirectory(Path.Combine(StrFolder, "Inner"))
        MakeFile(StrFolder, "top.txt")
        MakeFile(Path.Combine(StrFolder, "Inner"), "deep.txt")
        ' DocDate is called on a folder and "No" is answered to the subfolder question. The
        ' top-level file loses its old name, and the file inside Inner keeps its name.
        Answer("No", Sub() CallPrivate(f, "DocDate", StrFolder))
        Assert.Contains("ALL SUB directories", Messages.Single())
        Assert.False(File.Exists(Path.Combine(StrFolder, "top.txt")))
        Assert.True(File.Exists(Path.Combine(StrFolder, "Inner", "deep.txt")))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub CopiesPathsAndOpensTheFolder()
        Dim StrHome As String = NewFolder()
        Dim StrA As String = MakeFile(StrHome, "a.txt")
        Dim f As synergytoolsmain = OpenMain(StrHome)
        ClickItem(f.fileviewdocs, "a.txt")
        f.btncopyfilepath.PerformClick()
        ' Copying the file path yields the path followed by CRLF, while copying the folder path
        ' yields the path with no line break.
        Assert.Equal(StrA & vbCrLf, Clipboard.GetText())
        f.btncopyfolderpath.PerformClick()
        Assert.Equal(StrHome, Clipboard.GetText())
        ' Mono hands no folder to a shell opener, so the user is told why.
        Answer("OK", Sub() f.btnexplorer.PerformClick())
        ' Opening the folder must produce exactly one message.
        Assert.Single(Messages)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub NotesArePostedAtTheTopAndEdited()
        Dim StrHome As String = NewFolder()
        MakeFile(StrHome, "Synergy Notes.stn", "older note")
        ' The True argument must make the notes button available, as the next assertion checks.
        Dim f As synergytoolsmain = OpenMain(StrHome, True)
        Assert.True(f.btnnotes.Available)
        f.btnnotes.PerformClick()
        fnotes.txtnewnote.Text = "Called the client"
        fnotes.btnpostnewnote.PerformClick()
        Dim StrFile As String = Path.Combine(StrHome, "Synergy Notes.stn")
        ' A new note goes on top. The file holds a header line with the time and user name, then
        ' the note, a blank line, and the earlier text.
        Dim StrLines() As String = File.ReadAllText(StrFile).Split({vbCrLf}, StringSplitOptions.None)
        Assert.Equal(Format(Now, "MMM dd, yyyy hh:mm tt ") & Environment.UserName, StrLines(0))
        Assert.Equal({"Called the client", "", "older note"}, StrLines.Skip(1))
        ' The first click opens the earlier notes for editing. The second click saves the edited
        ' text verbatim, replacing the whole file.
        fnotes.btneditpreviousnotes.PerformClick()
        fnotes.txtpreviousnotes.Text = "edited"
        fnotes.btneditpreviousnotes.PerformClick()
        Assert.Equal("edited", File.ReadAllText(StrFile))
        fnotes.Close()
        f.Dispose()
    End Sub

    <Fact>
    Public Sub VersionIsFourPartsAndNewerVersionsAreFound()
        Dim f As synergytoolsmain = OpenMain(NewFolder())
        Answer("OK", Sub() f.AboutToolStripMenuItem.PerformClick())
        ' The About message must end with a version made of four dot-separated numbers.
        Assert.Matches("Version: \d+\.\d+\.\d+\.\d+$", Messages.Single())
        Assert.True(f.VersionIsNewer("1.2.3.4", "2.0.0.0"))
        Assert.True(f.VersionIsNewer("1.2.3.4", "1.3.0.0"))
        Assert.True(f.VersionIsNewer("1.2.3.4", "1.2.4.0"))
        Assert.True(f.VersionIsNewer("1.2.3.4", "1.2.3.5"))
        Assert.False(f.VersionIsNewer("1.2.3.4", "1.2.3.4"))
        Assert.False(f.VersionIsNewer("2.0.0.0", "1.9.9.9"))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub RegisterPdfScanViewerSaysSo()
        Dim f As synergytoolsmain = OpenMain(NewFolder())
        Answer("OK", Sub() f.RegisterPDFScanViewerToolStripMenuItem.PerformClick())
        Assert.Equal({"PDF Viewer Registered!"}, Messages)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub PreviewShowsOneDocumentOfAKnownType()
        Dim StrHome As String = NewFolder()
        Dim StrPdf As String = MakeFile(StrHome, "a.pdf")
        MakeFile(StrHome, "b.zip")
        Dim f As synergytoolsmain = OpenMain(StrHome)
        ' The preview panel must be on before selecting. A single PDF then sends the browser to
        ' the file's own path.
        f.PreviewPanelToolStripMenuItem.PerformClick()
        ClickItem(f.fileviewdocs, "a.pdf")
        Pump(500)
        Assert.Equal(StrPdf, f.AxWebBrowser1.LocationURL)
        ' A zip file gets the fixed "not available" page, whether it is selected alongside the PDF
        ' or on its own.
        ClickItem(f.fileviewdocs, "b.zip", True)
        Pump(500)
        Assert.Equal("about: Preview not available.", f.AxWebBrowser1.LocationURL)
        ClickItem(f.fileviewdocs, "b.zip")
        Pump(500)
        Assert.Equal("about: Preview not available.", f.AxWebBrowser1.LocationURL)
        f.Dispose()
    End Sub
End Class
