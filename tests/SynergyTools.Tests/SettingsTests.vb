Imports Xunit

''' <summary>
''' Each test drives the program's own dialogs by their buttons, then checks what reached the
''' registry under SOFTWARE\SYNERGY\Tools and what the main window shows; every test starts from
''' OpenMain on fresh temporary folders.
''' </summary>
Public Class SettingsTests
    <Fact>
    Public Sub DefaultAndScansPathsAreKept()
        Dim StrHome As String = NewFolder()
        Dim StrOther As String = NewFolder()
        Dim f As synergytoolsmain = OpenMain(StrHome)
        ' Two passes through the same dialog: first an existing folder, then a path under StrHome
        ' that was never created.
        For Each StrTyped As String In {StrOther, Path.Combine(StrHome, "missing")}
            f.DefaultPathToolStripMenuItem.PerformClick()
            ' The dialog shows the stored default path with a trailing backslash: StrHome\ on the
            ' first pass, StrOther\ on the second; replacing StrOther by StrHome lets one
            ' assertion cover both passes.
            Assert.Equal(StrHome & "\", fdefaultpaths.TextBox1.Text.Replace(StrOther, StrHome))
            fdefaultpaths.TextBox1.Text = StrTyped
            fdefaultpaths.btnok.PerformClick()
            ' The default form instance reads Nothing once the dialog has gone away after OK.
            Assert.Null(fdefaultpaths)
        Next
        ' After both passes DefaultPath still holds StrOther\, so the missing folder typed second
        ' was not stored, and ScansPath keeps the StrHome\ that OpenMain wrote.
        Assert.Equal({StrOther & "\", StrHome & "\"}, {GetTool("DefaultPath"), GetTool("ScansPath")})
        f.ScansPathToolStripMenuItem.PerformClick()
        fscanspath.TextBox1.Text = StrOther
        fscanspath.btnok.PerformClick()
        Assert.Null(fscanspath)
        Assert.Equal(StrOther & "\", GetTool("ScansPath"))
        ' Both stored paths now name StrOther, so the home button and a fresh window are expected
        ' on that folder, shown without the trailing backslash.
        f.btnhome.PerformClick()
        Assert.Equal(StrOther, f.fileviewdocs.CurrentFolder)
        f.Dispose()
        ' After a restart the window opens on it too.
        Dim f2 As New synergytoolsmain()
        f2.Show()
        Pump()
        Assert.Equal(StrOther, f2.fileviewdocs.CurrentFolder)
        f2.Dispose()
    End Sub

    <Fact>
    Public Sub GeneralSettingsShowsAndStoresBothFolders()
        Dim StrHome As String = NewFolder()
        Dim StrNewHome As String = NewFolder()
        Dim StrNewScans As String = NewFolder()
        Dim f As synergytoolsmain = OpenMain(StrHome)
        f.GeneralSettingsToolStripMenuItem.PerformClick()
        ' Single also fails if more than one settings window is open.
        Dim frm As generalsettings = Application.OpenForms.OfType(Of generalsettings)().Single()
        Assert.Equal({StrHome & "\", StrHome & "\"}, {frm.txtdefaultpath.Text, frm.txtscanspath.Text})
        frm.txtdefaultpath.Text = StrNewHome
        frm.txtscanspath.Text = StrNewScans
        frm.btnok.PerformClick()
        Assert.Equal({StrNewHome & "\", StrNewScans & "\"}, {GetTool("DefaultPath"), GetTool("ScansPath")})
        ' Besides the registry, OK updates the program's shared path variables with the same
        ' backslash-ended values.
        Assert.Equal({StrNewHome & "\", StrNewScans & "\"}, {StrDefaultSynergyPath, StrScansPath})
        f.Dispose()
    End Sub

    ''' <summary>
    ''' The signature capture file read back below; the later start of the main window is expected
    ''' to pick it up from here.
    ''' </summary>
    Private Shared ReadOnly StrCapture As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "/synergy/mycapture.bmp"

    <Fact>
    Public Sub CaptureFromScreenBecomesTheSignature()
        ' Deleting first means the file read later can only have come from this run's capture.
        File.Delete(StrCapture)
        Dim f As synergytoolsmain = OpenMain(NewFolder())
        ' A borderless red window kept on top, covering screen x 400 to 700 and y 400 to 600,
        ' gives the capture a known colour.
        Dim frmDrawn As New Form With {.FormBorderStyle = FormBorderStyle.None, .StartPosition = FormStartPosition.Manual, .Bounds = New Rectangle(400, 400, 300, 200), .BackColor = Color.Red, .TopMost = True}
        frmDrawn.Show()
        f.SetupSignatureToolStripMenuItem.PerformClick()
        fsetupsignature.btncapturefromscreen.PerformClick()
        ' The grab frame's client area in screen coordinates, used to place the frame itself
        ' rather than the whole window.
        Dim rcFrame As Rectangle = frmGrabScreen.pnlframe.RectangleToScreen(frmGrabScreen.pnlframe.ClientRectangle)
        ' Shifting the window by the frame's offset puts the frame's top-left corner at screen
        ' point (450, 450).
        frmGrabScreen.Location = New Point(frmGrabScreen.Left + 450 - rcFrame.Left, frmGrabScreen.Top + 450 - rcFrame.Top)
        ' Changing the window by the difference sets the frame to 100 by 50, when the frame grows
        ' and shrinks with the window, so the captured area 450 to 550 by 450 to 500 lies wholly
        ' inside the red window.
        frmGrabScreen.Size = New Size(frmGrabScreen.Width - rcFrame.Width + 100, frmGrabScreen.Height - rcFrame.Height + 50)
        ' Lets the moved windows repaint before the screen is grabbed.
        Pump(300)
        frmGrabScreen.btncapture.PerformClick()
        Pump(500)
        Assert.Null(frmGrabScreen)
        ' A copy of the shown image, so its size can still be compared after the setup form
        ' closes.
        Dim bmp As New Bitmap(fsetupsignature.PictureBox1.Image)
        Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(bmp.Width \ 2, bmp.Height \ 2).ToArgb())
        Using saved As New Bitmap(StrCapture)
            Assert.Equal(bmp.Size, saved.Size)
            Assert.Equal(Color.Red.ToArgb(), saved.GetPixel(bmp.Width \ 2, bmp.Height \ 2).ToArgb())
        End Using
        frmDrawn.Close()
        fsetupsignature.Close()
        f.Dispose()
        ' The next start copies it to the clipboard as the signature (Mono's clipboard holds no
        ' images, so the copy is seen in what the button hands it and in the status line).
        Dim f2 As synergytoolsmain = OpenMain(NewFolder())
        ' No SetTool call names the capture file, so the signature can only come from the saved
        ' capture.
        f2.btnsynergysignature.PerformClick()
        Assert.Equal(bmp.Size, f2.PictureBox1.Image.Size)
        Assert.StartsWith("Your signature is now copied to the Clipboard.", f2.ToolStripStatusLabel1.Text)
        f2.Dispose()
    End Sub

    ''' <summary>Select Image File, answered as a user would: the file's path typed, then Open.</summary>
    Private Shared Sub ChooseImageFile(frm As setupsignature, StrImage As String)
        ' The timer is started before the click because PerformClick blocks while the file dialog
        ' is modal; the ticks still run in that dialog's message loop.
        Dim tmr As New Timer With {.Interval = 200}
        AddHandler tmr.Tick, Sub()
                                 ' Matches the file dialog's window by its type name; until it is
                                 ' visible the tick does nothing and waits for the next one.
                                 Dim dlg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.GetType().Name = "DialogForm" AndAlso x.Visible)
                                 If dlg Is Nothing Then Exit Sub
                                 ' Stopping at once means only this one dialog is answered.
                                 tmr.Stop()
                                 ' The non-public owner field of the dialog's window holds the
                                 ' FileDialog, whose private file name box and Open button are
                                 ' then read by reflection.
                                 Dim Owner As Object = dlg.GetType().GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(dlg)
                                 Dim Combo As ComboBox = CType(GetType(FileDialog).GetField("fileNameComboBox", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Owner), ComboBox)
                                 Combo.Text = StrImage
                                 CType(GetType(FileDialog).GetField("openSaveButton", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Owner), Button).PerformClick()
                             End Sub
        tmr.Start()
        frm.btnselectimagefile.PerformClick()
    End Sub

    <Fact>
    Public Sub ChosenImageFileBecomesTheSignature()
        ' A 60 by 30 PNG in its own folder, so the size check below can tell this image from any
        ' other.
        Dim StrImage As String = Path.Combine(NewFolder(), "sig.png")
        Using bmp As New Bitmap(60, 30)
            bmp.Save(StrImage, Imaging.ImageFormat.Png)
        End Using
        Dim frm As New setupsignature()
        frm.Show()
        ChooseImageFile(frm, StrImage)
        Assert.Equal(New Size(60, 30), frm.PictureBox1.Image.Size)
        ' The stored path keeps the chosen file's name but is checked as a file in its own right,
        ' the copy the program keeps.
        Dim StrCopy As String = GetTool("ImageFile", "SOFTWARE\SYNERGY\SIGNATURE\")
        Assert.EndsWith("sig.png", StrCopy)
        Assert.True(File.Exists(StrCopy))
        ' The copy itself chosen again stays the signature.
        frm.PictureBox1.Image = Nothing
        ' The copy's own path, typed with forward slashes; Answer records any message box, and
        ' none is expected.
        Answer("OK", Sub() ChooseImageFile(frm, StrCopy.Replace("\", "/")))
        Assert.Empty(Messages)
        Assert.True(File.Exists(StrCopy))
        Assert.Equal(StrCopy, GetTool("ImageFile", "SOFTWARE\SYNERGY\SIGNATURE\"))
        Assert.Equal(New Size(60, 30), frm.PictureBox1.Image.Size)
        ' A file that is no image, chosen under All Files, is reported.
        Answer("OK", Sub() ChooseImageFile(frm, MakeFile(NewFolder(), "letter.txt")))
        Assert.Single(Messages)
        frm.Close()
    End Sub
End Class
