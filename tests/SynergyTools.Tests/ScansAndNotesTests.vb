Imports Xunit

Public Class ScansAndNotesTests
    <Fact>
    Public Sub ScansArePreviewedChosenAndPastedIntoTheFolderForOcr()
        ' The OCR queue file is deleted first, so its contents afterwards come only from this
        ' test.
        Dim StrQueue As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "/Synergy Tools/stocrlist.txt"
        File.Delete(StrQueue)
        Dim StrHome As String = NewFolder()
        Dim StrScans As String = NewFolder()
        MakeFile(StrScans, "scan1.pdf")
        MakeFile(StrScans, "scan2.pdf")
        MakeFile(StrHome, "Smith.pdf")
        Dim f As synergytoolsmain = OpenMain(StrHome, True)
        ' The scans path is set with a trailing backslash after the main window opens and before
        ' the scans form opens.
        StrScansPath = StrScans & "\"
        f.btnscans.PerformClick()
        Assert.Equal({"Name", "Date Modified"}, fscans.fileviewdocs.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text))
        ' The first scan is selected on opening, and after a short wait the viewer shows its name.
        Assert.Equal("scan1.pdf", Path.GetFileName(fscans.fileviewdocs.FirstSelectedItem.Path))
        Pump(500)
        Assert.Equal("scan1.pdf", fscans.AxCoPDFXCview1.Text)
        ClickItem(fscans.fileviewdocs, "scan2.pdf", True)
        fscans.btnselectscan.PerformClick()
        ' Choosing the scans closes the form and clears its reference.
        Assert.Null(fscans)
        ' Reactivating the main window must make the paste button available once scans have been
        ' chosen.
        CallPrivate(f, "OnActivated", EventArgs.Empty)
        Assert.True(f.btnscanpaste.Available)
        f.btnscanpaste.PerformClick()
        Dim Pastes = Application.OpenForms.OfType(Of pastescan)().ToList()
        ' One paste form opens for each chosen scan.
        Assert.Equal(2, Pastes.Count)
        For Each frm As pastescan In Pastes
            ' Both forms get the same name. The first keeps "Smith.PDF" alongside the existing
            ' "Smith.pdf", and the second becomes "Smith (1).PDF" with the extension's case kept.
            frm.txtfilename.Text = "Smith.PDF"
            frm.btnok.PerformClick()
        Next
        Dim StrPasted() As String = {Path.Combine(StrHome, "Smith.PDF"), Path.Combine(StrHome, "Smith (1).PDF")}
        Assert.All(StrPasted, Sub(p) Assert.True(File.Exists(p), p))
        ' The scans are moved out of the scans folder, and both new paths are queued for OCR in
        ' paste order. The paste button is then hidden again.
        Assert.Empty(Directory.GetFiles(StrScans))
        Assert.Equal(StrPasted, File.ReadAllLines(StrQueue).Select(Function(l) l.Replace("\", "/")))
        Assert.False(f.btnscanpaste.Available)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub TrayIconsOpenTheWindowTheMenuAndTheQuickNote()
        Dim StrHome As String = NewFolder()
        Dim StrMatter As String = Path.Combine(StrHome, "Matter")
        Directory.CreateDirectory(StrMatter)
        MakeFile(StrMatter, "Synergy Notes.stn", "older")
        Dim f As synergytoolsmain = OpenMain(StrHome)
        f.Hide()
        Dim Click As New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
        ' A single left click on the main tray icon shows the context menu. Its Open item, or a
        ' double-click on the icon, shows the hidden window again.
        CallPrivate(f, "NotifyIconMain_MouseClick", f.NotifyIconMain, Click)
        Assert.True(f.cmicon.Visible)
        f.OpenToolStripMenuItem.PerformClick()
        Assert.True(f.Visible)
        f.Hide()
        CallPrivate(f, "NotifyIconMain_MouseDoubleClick", f.NotifyIconMain, Click)
        Assert.True(f.Visible)
        ' The note tray icon: write a note, pick the matter's folder, save it there.
        CallPrivate(f, "NotifyIcon1_MouseDoubleClick", f.NotifyIcon1, Click)
        ' Posting a quick note carries its text into a second form that starts in the home folder.
        Dim frmNote As quicknote = Application.OpenForms.OfType(Of quicknote)().Single()
        frmNote.txtnewnote.Text = "Left a message"
        frmNote.btnpostnewnote.PerformClick()
        Dim frmPost As postquicknote = Application.OpenForms.OfType(Of postquicknote)().Single()
        Assert.Equal("Left a message", frmPost.txtnewnote.Text)
        Assert.Equal(StrHome, frmPost.fileviewdocs.CurrentFolder)
        frmPost.fileviewdocs.CurrentFolder = StrMatter
        ' Switching that form to the matter's folder loads that folder's existing notes.
        Assert.Equal("older", frmPost.txtpreviousnotes.Text)
        frmPost.btnsavenote.PerformClick()
        ' Saving writes the header, the note, a blank line and the older text, and then closes the
        ' posting form.
        Assert.Equal(Format(Now, "MMM dd, yyyy hh:mm tt ") & Environment.UserName & vbCrLf & "Left a message" & vbCrLf & vbCrLf & "older",
                     File.ReadAllText(Path.Combine(StrMatter, "Synergy Notes.stn")))
        Assert.Empty(Application.OpenForms.OfType(Of postquicknote)())
        f.Dispose()
    End Sub
End Class
