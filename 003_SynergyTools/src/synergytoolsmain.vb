Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports LogicNP.FileViewControl
Imports Word = Microsoft.Office.Interop.Word
Imports Outlook = Microsoft.Office.Interop.Outlook

Partial Public Class synergytoolsmain

    ''' <summary>
    ''' Resolves the private ShowContextMenu method of NotifyIcon once, when the form is created.
    ''' NotifyIconMain_MouseClick invokes it so that a left click opens the tray menu the same way a
    ''' right click does. The value is Nothing when the runtime's NotifyIcon has no such method.
    ''' </summary>
    Private ShowContextMenuMethod As MethodInfo = GetType(NotifyIcon).GetMethod("ShowContextMenu", BindingFlags.Instance Or BindingFlags.NonPublic)
    ''' <summary>
    ''' True until the first Activated event. That event hides the form, so the window only appears
    ''' once a tray icon handler or the Open menu item calls Show.
    ''' </summary>
    Private BolLoading As Boolean = True
    ''' <summary>
    ''' Read by FormClosing. While False, closing the window only hides it. The exit handlers and
    ''' SessionEnding set it before they end the application.
    ''' </summary>
    Private BolClosing As Boolean = False
    ''' <summary>
    ''' Full paths of the selected items, kept by fileviewdocs_ItemClick. The list is 1-based and
    ''' index 0 is never written. While the user adds items one click at a time, the entries stay in
    ''' click order. Merge, compare and SetButtonStatus read entries 1 and up from here, not from
    ''' the control.
    ''' </summary>
    Private StrSelectedPathFilenames(1000) As String
    ''' <summary>
    ''' Number of valid entries in the two parallel selection arrays. Zero means nothing is
    ''' recorded.
    ''' </summary>
    Private IntSelectedFileCount As Integer
    ''' <summary>
    ''' Display names parallel to StrSelectedPathFilenames, using the same 1-based indexes.
    ''' </summary>
    Private StrSelectedFilenames(1000) As String
    ''' <summary>
    ''' Set by DocDate from the user's answer, then read by loopdirectories to decide whether to
    ''' recurse into subfolders.
    ''' </summary>
    Private BolSubDirectories As Boolean

    ''' <summary>
    ''' End stops the process at once. The form's FormClosing handler is not run on this path.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        BolClosing = True
        ' Under Mono the tray icons are taken out here, on the UI thread: at End its finalizer thread would wait on X for ever.
        NotifyIconMain.Visible = False
        NotifyIcon1.Visible = False
        End
    End Sub

    ''' <summary>
    ''' Runs every time the form is activated. It shows the paste button only while the shared
    ''' scansitems list holds items.
    ''' </summary>
    Private Sub synergytoolsmain_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If scansitems IsNot Nothing Then
            btnscanpaste.Visible = True
        Else
            btnscanpaste.Visible = False
        End If
        ' Only the first activation reaches this block. It clears the flag, hides the window and
        ' sets Opacity to full, so later Show calls display the form normally.
        If BolLoading = True Then
            BolLoading = False
            Me.Hide()
            Opacity = 100
        End If
    End Sub

    ''' <summary>
    ''' Updates the three optional buttons to match the shared BolPlusVersion flag. Both branches
    ''' leave the flag at its current value.
    ''' </summary>
    Public Sub RefreshPlusLicense()
        If BolPlusVersion Then
            BolPlusVersion = True
            btncompare.Visible = True
            btnscans.Visible = True
            btnnotes.Visible = True
        Else
            BolPlusVersion = False
            btncompare.Visible = False
            btnscans.Visible = False
            btnnotes.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Unless BolClosing is set, closing the window is cancelled and the form is hidden. The
    ''' application keeps running behind its tray icons.
    ''' </summary>
    Private Sub synergytoolsmain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not BolClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Startup sequence. It registers the viewer on first run, checks the license, loads the
    ''' default and scans paths from the registry, points the file view at the default folder,
    ''' resets the temp folder, then loads the signature and sets the buttons.
    ''' </summary>
    Private Sub synergytoolsmain_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Stores this form in the shared fmain reference before anything else in Load runs.
        fmain = Me
        Dim StrTempPath As String
        Dim StrViewerRegistered As String = ""
        Try
            ' A failed read is swallowed and leaves the empty default in place. Nothing is turned
            ' into "" just below.
            StrViewerRegistered = RegValue(RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\Tools\", "ViewerRegistered", "")
        Catch ex As Exception
        End Try
        If StrViewerRegistered Is Nothing Then
            StrViewerRegistered = ""
        End If
        ' An empty value marks a first run. The flag is written to the registry before the
        ' registration runs, so the viewer and its DLL are registered once per user, not at every
        ' start.
        If StrViewerRegistered = "" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\Tools\", "ViewerRegistered", "True")
            RegisterPDFXChange()
            RegisterPDFXChangeDLL()
        End If

        ' When the Windows session ends, SessionEnding sets BolClosing and exits. Without it,
        ' FormClosing would cancel the close and only hide the window.
        AddHandler SystemEvents.SessionEnding, AddressOf SessionEnding

        ' When the license check passes, the compare, scans and notes buttons are made visible.
        ' Otherwise they keep whatever visibility the form already gives them.
        If VerifyPlusLicense() Then
            BolPlusVersion = True
            btncompare.Visible = True
            btnscans.Visible = True
            btnnotes.Visible = True
        End If

        ' The Word version is read once here. btnconverttopdf_Activate compares it with "2010",
        ' "2013" and "2016" for single-file conversion.
        MSWordVersion = GetMSWordVersion()

        Try
            ' The fallback to the Documents folder happens only when this leaves the value
            ' Nothing. In that case the fallback, with a trailing backslash, is written back to
            ' the registry for later starts.
            StrDefaultSynergyPath = RegValue(RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\Tools\", "DefaultPath", "")
        Catch ex As Exception
        End Try
        If StrDefaultSynergyPath Is Nothing Then
            StrDefaultSynergyPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\"
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\Tools\", "DefaultPath", StrDefaultSynergyPath)
        End If

        Try
            ' Same pattern as the default path: the scans path falls back to Documents and is
            ' saved when the read gives Nothing.
            StrScansPath = RegValue(RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\Tools\", "ScansPath", "")
        Catch ex As Exception
        End Try
        If StrScansPath Is Nothing Then
            StrScansPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\"
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\Tools\", "ScansPath", StrScansPath)
        End If

        fileviewdocs.SetColumnWidth("Name", 0, 600)
        fileviewdocs.SetColumnWidth("Type", 2, 200)
        fileviewdocs.SetColumnWidth("Date Modified", 3, 150)
        ' The file view opens in the default path each time the program starts.
        fileviewdocs.CurrentFolder = StrDefaultSynergyPath

        ' A temp subfolder is created fresh at each start. If it already exists, its whole
        ' contents are deleted and the folder is made again. Each failure is ignored, so startup
        ' goes on even if the folder stays locked.
        StrTempPath = Path.GetTempPath() & "Synergy Tools"
        If Not Directory.Exists(StrTempPath) Then
            Try
                Directory.CreateDirectory(StrTempPath)
            Catch ex As Exception
            End Try
        Else
            Try
                My.Computer.FileSystem.DeleteDirectory(StrTempPath, FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception
            End Try
            Try
                Directory.CreateDirectory(StrTempPath)
            Catch ex As Exception
            End Try
        End If

        LoadSignature()
        SetButtonStatus()
    End Sub

    Private Sub btnexplorer_Activate(sender As Object, e As EventArgs) Handles btnexplorer.Activate
        OpenExternalApplication(fileviewdocs.CurrentFolder, False)
    End Sub

    ''' <summary>
    ''' Builds one path per line, each followed by CRLF, including the last. For example, two
    ''' selected files give "C:\a.doc", CRLF, "C:\b.pdf", CRLF.
    ''' </summary>
    Private Sub btncopyfilepath_Activate(sender As Object, e As EventArgs) Handles btncopyfilepath.Activate
        Dim item As ListItem
        Dim StrPaths As String = String.Empty
        For Each item In fileviewdocs.SelectedItems
            StrPaths = StrPaths & item.Path & vbCrLf
        Next
        Clipboard.SetDataObject(StrPaths)
    End Sub

    ''' <summary>
    ''' Copies the folder the file view currently shows, not the folder of a selected item.
    ''' </summary>
    Private Sub btncopyfolderpath_Activate(sender As Object, e As EventArgs) Handles btncopyfolderpath.Activate
        Dim StrFolder As String = String.Empty
        StrFolder = fileviewdocs.CurrentFolder
        Clipboard.SetDataObject(StrFolder)
    End Sub

    ''' <summary>
    ''' Starts or attaches to Outlook through late-bound CreateObject. It shows a new mail window
    ''' and adds each selected file as an attachment. Any failure, such as Outlook being missing or
    ''' an attachment being refused, is shown as a message box.
    ''' </summary>
    Private Sub btnemaildocument_Activate(sender As Object, e As EventArgs) Handles btnemaildocument.Activate
        Dim oApp As Outlook.Application
        Dim oMsg As Outlook.MailItem
        Dim item As ListItem
        Try
            oApp = CreateObject("Outlook.Application")
            oMsg = oApp.CreateItem(Outlook.OlItemType.olMailItem)
            oMsg.Display()
            If fileviewdocs.SelectedCount > 0 Then
                For Each item In fileviewdocs.SelectedItems
                    oMsg.Attachments.Add(item.Path)
                Next
            End If
            ' Records the send time, the current folder and an empty ID under the user's MATTERS
            ' registry key as soon as the mail window is open.
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\MATTERS\", "EmailOutDateTime", Format(Now, "yyyy-MM-dd HH:mm:ss"))
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\MATTERS\", "EmailOutSavePath", fileviewdocs.CurrentFolder)
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\MATTERS\", "EmailOutMatterID", "")
            ' Restores and focuses Outlook's active window so the new message comes to the front.
            oApp.ActiveWindow.WindowState = Outlook.OlWindowState.olNormalWindow
            oApp.ActiveWindow.Activate()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnemaildocumentlink_Activate(sender As Object, e As EventArgs) Handles btnemaildocumentlink.Activate
        Dim item As ListItem
        Dim StrLinks As String = String.Empty
        Dim oApp As Outlook.Application
        Dim oMsg As Outlook.MailItem
        For Each item In fileviewdocs.SelectedItems
            ' Each path becomes a file: link with spaces replaced by %20. Other characters are
            ' left as they are. For example, C:\My Docs\a.doc becomes file:C:\My%20Docs\a.doc.
            StrLinks = StrLinks & "file:" & Replace(item.Path, " ", "%20") & vbCrLf
        Next
        Try
            oApp = CreateObject("Outlook.Application")
            oMsg = oApp.CreateItem(Outlook.OlItemType.olMailItem)
            oMsg.Display()
            ' The links are placed in the body between blank lines. Any body text already on the
            ' message is replaced.
            oMsg.Body = vbCrLf & StrLinks & vbCrLf
            oApp.ActiveWindow.WindowState = Outlook.OlWindowState.olNormalWindow
            oApp.ActiveWindow.Activate()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' With one item selected, conversion goes to ConvertWordDocToPDF, but only for the listed Word
    ''' versions. For any other version the click does nothing. With several items selected, every
    ''' one must be Word, RTF or PDF. PDFs pass that check but are skipped by the loop's extension
    ''' test.
    ''' </summary>
    Private Sub btnconverttopdf_Activate(sender As Object, e As EventArgs) Handles btnconverttopdf.Activate
        Dim item As ListItem
        Dim fi As FileInfo
        Dim StrPdfFile, StrTempFile, StrGuid, StrTempBase As String
        Dim oWord As Word.Application

        If fileviewdocs.SelectedCount = 1 Then
            If MSWordVersion = "2010" Or MSWordVersion = "2013" Or MSWordVersion = "2016" Then
                ConvertWordDocToPDF()
            End If
        ElseIf fileviewdocs.SelectedCount > 1 AndAlso SelectedDocumentsAreWordOrPDF() Then
            For Each item In fileviewdocs.SelectedItems
                fi = New FileInfo(item.Path)
                ' Extensions are compared in lower case, so ".DOCX" qualifies as well.
                If fi.Extension.ToLower = ".doc" Or fi.Extension.ToLower = ".docx" Or fi.Extension.ToLower = ".rtf" Then
                    StrPdfFile = Path.ChangeExtension(fi.FullName, ".pdf")
                    ' The PDF goes beside the source file. FilenameExistsIncrement's result is
                    ' used as a bare file name and joined to the source folder.
                    StrPdfFile = fi.DirectoryName & "\" & FilenameExistsIncrement(StrPdfFile)
                    StrGuid = getGUID()
                    ' Word opens a copy under a GUID name in the temp folder, so the original file
                    ' is never opened by Word.
                    StrTempBase = Path.GetTempPath() & "\" & StrGuid
                    StrTempFile = StrTempBase & fi.Extension
                    Try
                        File.Copy(item.Path, StrTempFile)
                        ' Each file gets its own Word instance. The instance is closed after the
                        ' save, or after an error once the message has been shown.
                        oWord = New Word.Application
                        oWord.Documents.Open(StrTempFile)
                        oWord.ActiveDocument.SaveAs2(StrPdfFile, Word.WdSaveFormat.wdFormatPDF)
                        oWord.ActiveDocument.Close()
                        oWord.Quit()
                        If oWord IsNot Nothing Then
                            oWord = Nothing
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        If oWord IsNot Nothing Then
                            oWord.Quit()
                            oWord = Nothing
                        End If
                    End Try
                    ' The temp copy is removed whether the conversion succeeded or not. A delete
                    ' failure is ignored.
                    If File.Exists(StrTempFile) Then
                        Try
                            File.Delete(StrTempFile)
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Single-file version of the conversion loop in btnconverttopdf_Activate. It converts the
    ''' first selected item if it is .doc, .docx or .rtf, using the same temp-copy steps. It then
    ''' arms tmrrefreshview so the new PDF appears in the list.
    ''' </summary>
    Private Sub ConvertWordDocToPDF()
        If fileviewdocs.SelectedCount = 1 Then
            Dim fi As FileInfo
            Dim item As ListItem = fileviewdocs.FirstSelectedItem
            fi = New FileInfo(item.Path)
            If fi.Extension.ToLower = ".doc" Or fi.Extension.ToLower = ".docx" Or fi.Extension.ToLower = ".rtf" Then
                Dim StrPdfFile As String = Path.ChangeExtension(fi.FullName, ".pdf")
                StrPdfFile = fi.DirectoryName & "\" & FilenameExistsIncrement(StrPdfFile)
                Dim StrTempFile As String
                Dim StrGuid As String = getGUID()
                Dim StrTempBase As String = Path.GetTempPath() & "\" & StrGuid
                StrTempFile = StrTempBase & fi.Extension
                Dim oWord As Word.Application
                Try
                    File.Copy(item.Path, StrTempFile)
                    oWord = New Word.Application
                    oWord.Documents.Open(StrTempFile)
                    oWord.ActiveDocument.SaveAs2(StrPdfFile, Word.WdSaveFormat.wdFormatPDF)
                    oWord.ActiveDocument.Close()
                    oWord.Quit()
                    If oWord IsNot Nothing Then
                        oWord = Nothing
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message)
                    If oWord IsNot Nothing Then
                        oWord.Quit()
                    End If
                End Try
                If File.Exists(StrTempFile) Then
                    Try
                        File.Delete(StrTempFile)
                    Catch ex As Exception
                    End Try
                End If
            End If
            ' The refresh is deferred to the timer's tick, not done inline. tmrrefreshview_Tick
            ' turns the timer off again after one refresh.
            tmrrefreshview.Enabled = True
        End If
        ' The convert button is disabled even when nothing was converted. SetButtonStatus turns it
        ' back on at the next selection change.
        btnconverttopdf.Enabled = False
    End Sub

    ''' <summary>
    ''' Walks the selection with FirstSelectedItem and NextSelectedItem. It returns False if any
    ''' path lacks a .doc, .docx, .rtf or .pdf ending, compared in lower case. The loop does not
    ''' stop early. An empty selection returns True.
    ''' </summary>
    Private Function SelectedDocumentsAreWordOrPDF() As Boolean
        Dim item As ListItem
        Dim BolAllValid As Boolean = True
        item = fileviewdocs.FirstSelectedItem
        Do While item IsNot Nothing
            Dim BolValid As Boolean = False
            If item.Path.ToLower.EndsWith(".doc") Then
                BolValid = True
            End If
            If item.Path.ToLower.EndsWith(".docx") Then
                BolValid = True
            End If
            If item.Path.ToLower.EndsWith(".rtf") Then
                BolValid = True
            End If
            If item.Path.ToLower.EndsWith(".pdf") Then
                BolValid = True
            End If
            If Not BolValid Then
                BolAllValid = False
            End If
            item = fileviewdocs.NextSelectedItem
        Loop
        Return BolAllValid
    End Function

    Private Sub tmrrefreshview_Tick(sender As Object, e As EventArgs) Handles tmrrefreshview.Tick
        tmrrefreshview.Enabled = False
        fileviewdocs.RefreshView()
    End Sub

    ''' <summary>
    ''' Merges the selected files into one PDF with the given name, placed in the folder of the
    ''' first recorded file. The file order is taken from StrSelectedPathFilenames, which follows
    ''' click order. Fewer than two selected items return at once.
    ''' </summary>
    Public Sub MergeAsPDFwithOutputFilename(StrOutputFilename As String)
        If fileviewdocs.SelectedCount < 2 Then
            Exit Sub
        End If
        Dim BolConvertNeeded As Boolean
        Dim i, IntCount As Integer
        Dim fi As FileInfo
        Dim StrOutputPathFilename As String
        Dim StrGuid As String = getGUID()
        ' IntCount comes from the control, but the file paths come from the recorded array. The
        ' merge relies on fileviewdocs_ItemClick having filled entries 1 to IntCount.
        IntCount = fileviewdocs.SelectedCount
        BolConvertNeeded = False
        If fileviewdocs.SelectedCount > 0 Then
            Dim item As ListItem = fileviewdocs.FirstSelectedItem
            Do While item IsNot Nothing
                fi = New FileInfo(item.Path)
                ' A single non-PDF file makes the whole merge go through the temp-folder
                ' conversion path below.
                If fi.Extension.ToLower <> ".pdf" Then
                    BolConvertNeeded = True
                End If
                item = fileviewdocs.NextSelectedItem
            Loop
        End If
        If IntCount > 0 Then
            ToolStripStatusLabel1.Text = "Merging Documents..."
            ' Arms the timer that blanks this status text on its first tick.
            tmrdelayclearstatus.Enabled = True
            ' Array assignment shares the same array, so this is the live selection list, not a
            ' snapshot.
            Dim StrFiles() As String = StrSelectedPathFilenames
            fi = New FileInfo(StrFiles(1))
            StrOutputPathFilename = fi.DirectoryName & "\" & StrOutputFilename
            ' The .pdf test is done in lower case. For example, "Bundle" becomes "Bundle.pdf", and
            ' "Bundle.PDF" is kept as it is. The name is then passed through
            ' FilenameExistsIncrement so an existing file is not overwritten.
            If Not StrOutputPathFilename.ToLower.EndsWith(".pdf") Then StrOutputPathFilename = StrOutputPathFilename & ".pdf"
            StrOutputPathFilename = fi.DirectoryName & "\" & FilenameExistsIncrement(StrOutputPathFilename)

            Dim StrPdfFiles() As String
            Dim StrTempGuid, StrTempDir As String
            Dim StrCopiedPdf, StrTempPdf As String
            Dim fiSource As FileInfo
            Dim StrTempFile, StrSourcePath As String
            Dim oWord As Word.Application
            Dim x As Integer
            Dim StrMergeFiles() As String

            If BolConvertNeeded Then
                StrTempGuid = getGUID()
                ' A fresh GUID-named folder in the temp path holds every input for this merge. It
                ' is deleted after the merge.
                StrTempDir = Path.GetTempPath() & StrTempGuid
                Try
                    Directory.CreateDirectory(StrTempDir)
                Catch ex As Exception
                End Try
                ' Entry i of the 1-based list fills slot i - 1 of the 0-based merge list, so the
                ' merged file keeps the recorded order. If a copy or conversion fails, that slot
                ' stays Nothing.
                ReDim StrPdfFiles(IntCount - 1)
                For i = 1 To IntCount
                    If StrFiles(i) IsNot Nothing Then
                        fi = New FileInfo(StrFiles(i))
                        Try
                            Select Case fi.Extension.ToLower
                                Case ".pdf"
                                    Try
                                        ' PDFs are copied into the temp folder so all merge inputs
                                        ' sit in one place. The name is made unique in case two
                                        ' sources share a file name.
                                        StrCopiedPdf = StrTempDir & "\" & fi.Name
                                        StrCopiedPdf = StrTempDir & "\" & FilenameExistsIncrement(StrCopiedPdf)
                                        File.Copy(StrFiles(i), StrCopiedPdf, True)
                                        StrPdfFiles(i - 1) = StrCopiedPdf
                                        If fi IsNot Nothing Then
                                            fi = Nothing
                                        End If
                                    Catch ex As Exception
                                        MsgBox(ex.Message)
                                    End Try
                                Case Else
                                    Try
                                        ' A path with neither a drive nor a leading slash is a network path.
                                        If InStr(StrFiles(i), ":\") > 0 OrElse StrFiles(i).StartsWith("/") Then
                                            StrSourcePath = StrFiles(i)
                                        Else
                                            ' For example, server\share\a.doc becomes
                                            ' \\server\share\a.doc. Only the file name of the
                                            ' result is used, to name the temp copy.
                                            StrSourcePath = "\\" & StrFiles(i)
                                        End If
                                        fiSource = New FileInfo(StrSourcePath)
                                        StrTempFile = StrTempDir & "\" & fiSource.Name
                                        StrTempFile = StrTempDir & "\" & FilenameExistsIncrement(StrTempFile)
                                        ' The copy is made from fi.FullName, the path as recorded,
                                        ' while the temp name comes from the adjusted path.
                                        File.Copy(fi.FullName, StrTempFile)
                                        StrTempPdf = Path.ChangeExtension(StrTempFile, ".pdf")
                                        StrTempPdf = StrTempDir & "\" & FilenameExistsIncrement(StrTempPdf)
                                        ' Each non-PDF file is opened and saved as PDF by its own
                                        ' Word instance. The Word-format temp copy is deleted
                                        ' afterwards, so only PDFs remain for the merge.
                                        oWord = New Word.Application
                                        oWord.Documents.Open(StrTempFile)
                                        oWord.ActiveDocument.SaveAs2(StrTempPdf, Word.WdSaveFormat.wdFormatPDF)
                                        oWord.ActiveDocument.Close()
                                        oWord.Quit()
                                        If oWord IsNot Nothing Then
                                            oWord = Nothing
                                        End If
                                        If File.Exists(StrTempFile) Then
                                            Try
                                                File.Delete(StrTempFile)
                                            Catch ex As Exception
                                                MsgBox(ex.Message)
                                            End Try
                                        End If
                                        StrPdfFiles(i - 1) = StrTempPdf
                                        If fi IsNot Nothing Then
                                            fi = Nothing
                                        End If
                                    Catch ex As Exception
                                        MsgBox(ex.Message)
                                        If oWord IsNot Nothing Then
                                            oWord.Quit()
                                            oWord = Nothing
                                        End If
                                    End Try
                            End Select
                        Catch ex As Exception
                        End Try
                    End If
                Next
                Try
                    O2S.Components.PDF4NET.PDFFile.PDFFile.MergeFiles(StrOutputPathFilename, StrPdfFiles)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                ' Removes the temp folder and its converted and copied PDFs, after the merge has
                ' succeeded or failed.
                DeleteDirectoryAndFilesInIt(StrTempDir)
            Else
                ' When every file is already a PDF, the originals are merged in place. Entries 1
                ' to IntCount shift down to indexes 0 to IntCount - 1.
                ReDim StrMergeFiles(IntCount - 1)
                For x = 0 To IntCount - 1
                    StrMergeFiles(x) = StrFiles(x + 1)
                Next
                Try
                    O2S.Components.PDF4NET.PDFFile.PDFFile.MergeFiles(StrOutputPathFilename, StrMergeFiles)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
            ' Refreshes the view straight away so the merged PDF is listed.
            fileviewdocs.RefreshView()
        End If
        btnconverttopdf.Enabled = False
    End Sub

    ''' <summary>
    ''' Opens the name prompt only for two or more Word, RTF or PDF files. The form is created once
    ''' and reused. It gets this form as its caller and a suggested name built from the first
    ''' selected item's display name plus ".pdf".
    ''' </summary>
    Private Sub btnmergeaspdf_Activate(sender As Object, e As EventArgs) Handles btnmergeaspdf.Activate
        If fileviewdocs.SelectedCount > 1 AndAlso SelectedDocumentsAreWordOrPDF() Then
            If MyDocMergeFilesName Is Nothing Then
                MyDocMergeFilesName = New MergeFilesName()
                MyDocMergeFilesName.MyDocumentsLinkCaller = Me
            End If
            MyDocMergeFilesName.StrTheSuggestedFilename = fileviewdocs.FirstSelectedItem.DisplayName & ".pdf"
            MyDocMergeFilesName.Show()
            MyDocMergeFilesName.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Navigation errors, such as going up from a drive root, are swallowed. When GoUp fails, the
    ''' buttons and preview are left as they were.
    ''' </summary>
    Private Sub btnup_Activate(sender As Object, e As EventArgs) Handles btnup.Activate
        Try
            fileviewdocs.GoUp()
            SetButtonStatus()
            ' Navigating to this about: text blanks the preview pane so it no longer shows a file
            ' from the old folder.
            AxWebBrowser1.Navigate("about: Preview not available.")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnhome_Activate(sender As Object, e As EventArgs) Handles btnhome.Activate
        fileviewdocs.CurrentFolder = StrDefaultSynergyPath
        SetButtonStatus()
        AxWebBrowser1.Navigate("about: Preview not available.")
    End Sub

    Private Sub fileviewdocs_CurrentFolderChanged(sender As Object, e As EventArgs) Handles fileviewdocs.CurrentFolderChanged
        Me.Text = "Synergy Tools - " & fileviewdocs.CurrentFolder
    End Sub

    ''' <summary>
    ''' Keeps the 1-based selection arrays in step with the control. If the count grew by exactly
    ''' one, the clicked item is appended. For example, click A gives count 1, and Ctrl+click B
    ''' gives count 2 = 1 + 1, so B lands at index 2 and click order is kept.
    ''' </summary>
    Private Sub fileviewdocs_ItemClick(sender As Object, e As FileViewEventArgs) Handles fileviewdocs.ItemClick
        Dim item As ListItem
        Dim IntIndex As Long
        If fileviewdocs.SelectedCount = IntSelectedFileCount + 1 Then
            ' Past 254 selected items, additions are no longer recorded, though the count check
            ' above still runs.
            If fileviewdocs.SelectedCount < 255 Then
                IntSelectedFileCount = IntSelectedFileCount + 1
                StrSelectedFilenames(IntSelectedFileCount) = e.Item.DisplayName
                StrSelectedPathFilenames(IntSelectedFileCount) = e.Item.Path
            End If
        ElseIf fileviewdocs.SelectedCount = 1 Then
            IntSelectedFileCount = 1
            StrSelectedFilenames(IntSelectedFileCount) = e.Item.DisplayName
            StrSelectedPathFilenames(IntSelectedFileCount) = e.Item.Path
        ElseIf fileviewdocs.SelectedCount > 1 Then
            IntSelectedFileCount = fileviewdocs.SelectedCount
            IntIndex = 1
            For Each item In fileviewdocs.SelectedItems
                StrSelectedFilenames(IntIndex) = item.DisplayName
                StrSelectedPathFilenames(IntIndex) = item.Path
                IntIndex = IntIndex + 1
            Next
        Else
            IntSelectedFileCount = 0
        End If
        SetButtonStatus()
    End Sub

    ''' <summary>
    ''' Opens the new-version form for the first selected item, if it is an existing file. The form
    ''' is created once and reused, and it gets this form as MyDocumentsLinkCaller. Errors, such as
    ''' an empty selection, go to MyMessagePopup.
    ''' </summary>
    Private Sub btnnewversion_Activate(sender As Object, e As EventArgs) Handles btnnewversion.Activate
        Try
            Dim StrSourcePath As String = fileviewdocs.SelectedItems(0).path
            If File.Exists(StrSourcePath) Then
                If fnewversion Is Nothing Then
                    fnewversion = New NewVersion()
                End If
                fnewversion.StrTheSourcePathFilename = StrSourcePath
                fnewversion.StrTheSuggestedFilename = Path.GetFileName(StrSourcePath)
                fnewversion.MyDocumentsLinkCaller = Me
                fnewversion.Show()
                fnewversion.Activate()
            End If
        Catch ex As Exception
            MyMessagePopup(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the source into the folder now shown, under the given name. If the name does not
    ''' already end with the source's extension, the extension is added. For example, "Letter v2"
    ''' with source a.docx gives "Letter v2.docx".
    ''' </summary>
    Public Sub CreateNewVersion(StrTheSourcePathFilename As String, StrTheFilename As String)
        Try
            Dim StrNewPathFilename As String = fileviewdocs.CurrentFolder & "\" & StrTheFilename
            Dim fi As New FileInfo(StrTheSourcePathFilename)
            If Not StrNewPathFilename.EndsWith(fi.Extension) Then
                StrNewPathFilename = StrNewPathFilename & fi.Extension
            End If
            Try
                ' File.Copy is called without overwrite, so an existing target raises an error.
                ' The message is shown and no date is set.
                File.Copy(StrTheSourcePathFilename, StrNewPathFilename)
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try
            ' Sets the copy's date to the current time through SetDateOnFile.
            SetDateOnFile(Now, StrNewPathFilename)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Renames one file to the form "yyyy-MM-dd name.ext" in its own folder. Names that already
    ''' start with that pattern are left alone. The date comes from eight leading digits if the name
    ''' has them, otherwise from the file's creation time.
    ''' </summary>
    Private Sub DocDateFile(StrFullFilePathName As String)
        Dim StrFullName As String
        Dim fi As New FileInfo(StrFullFilePathName)
        StrFullName = fi.FullName
        Dim StrFilename As String = GetTrueFilenameFromPath(StrFullName)
        If Not FilenameIsNewDated(StrFilename) Then
            Dim BolDated As Boolean = FilenameIsDated(StrFilename)
            Dim IntCount As Integer
            Dim DtCreated As DateTime = fi.CreationTime
            Dim StrExtension, StrDate, StrBaseName As String
            Dim DtModified As DateTime = fi.LastWriteTime
            StrBaseName = Path.GetFileNameWithoutExtension(StrFilename)
            StrDate = Format(DtCreated, "yyyy-MM-dd")
            StrExtension = fi.Extension
            Dim StrNewPathFilename As String
            Dim fiNew As FileInfo

            If BolDated Then
                ' An old-style name such as "20190304 Letter.doc" has its digits reformatted to
                ' 2019-03-04.
                StrDate = StrFilename.Substring(0, 4) & "-" & StrFilename.Substring(4, 2) & "-" & StrFilename.Substring(6, 2)
            End If

            If BolDated Then
                ' Drops the first nine characters, the eight digits and one separator, so
                ' "20190304 Letter" becomes "Letter". A base of nine characters or fewer is kept
                ' whole, digits included.
                If StrBaseName.Length > 9 Then
                    StrBaseName = StrBaseName.Substring(9)
                    StrNewPathFilename = fi.DirectoryName & "\" & StrDate & " " & StrBaseName & StrExtension
                Else
                    StrNewPathFilename = fi.DirectoryName & "\" & StrDate & " " & StrBaseName & StrExtension
                End If
            Else
                ' For an undated file created on 5 March 2021, "Letter.doc" becomes "2021-03-05
                ' Letter.doc".
                StrNewPathFilename = fi.DirectoryName & "\" & StrDate & " " & StrBaseName & StrExtension
            End If

            IntCount = 1
            ' If the name is taken, " (2)", " (3)" and so on are added before the extension until
            ' a free name is found.
            Do While File.Exists(StrNewPathFilename)
                IntCount = IntCount + 1
                StrNewPathFilename = fi.DirectoryName & "\" & StrDate & " " & StrBaseName & " (" & IntCount.ToString & ")" & StrExtension
            Loop

            Try
                ' Any move failure, such as a locked file, is swallowed and the file keeps its
                ' name.
                File.Move(fi.FullName, StrNewPathFilename)
                ' Only files dated from their creation time get their original creation and write
                ' times set again after the move.
                If Not BolDated Then
                    fiNew = New FileInfo(StrNewPathFilename)
                    fiNew.CreationTime = DtCreated
                    fiNew.LastWriteTime = DtModified
                    fiNew.Refresh()
                    fiNew = Nothing
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the last segment after the platform's directory separator. For example, C:\a\b.doc
    ''' gives b.doc. A string without a separator is returned whole.
    ''' </summary>
    Private Function GetTrueFilenameFromPath(StrFullFilenamePath As String) As String
        Dim StrFilename As String
        Dim StrParts() As String = Split(StrFullFilenamePath, Path.DirectorySeparatorChar)
        Dim IntLast As Integer = UBound(StrParts)
        StrFilename = StrParts(IntLast)
        Return StrFilename
    End Function

    ''' <summary>
    ''' True when the name has more than eight characters and the first eight each pass IsNumeric.
    ''' For example, "20190304 x" is True and "20190304" is False.
    ''' </summary>
    Public Function FilenameIsDated(StrFilename As String) As Boolean
        Dim BolDated As Boolean
        If StrFilename.Length > 8 Then
            BolDated = True
            Dim ch As Char
            For i As Integer = 0 To 7
                ch = CChar(StrFilename.Substring(i, 1))
                If Not IsNumeric(ch) Then
                    BolDated = False
                End If
            Next
        Else
            BolDated = False
        End If
        Return BolDated
    End Function

    ''' <summary>
    ''' True when the name is longer than three characters and begins with "tab" in any case. For
    ''' example, "Tab 1.pdf" is True and "tab" alone is False.
    ''' </summary>
    Public Function FilenameIsTAB(StrFilename As String) As Boolean
        Dim BolTab As Boolean
        If StrFilename.Length > 3 Then
            If StrFilename.Substring(0, 3).ToLower = "tab" Then
                BolTab = True
            Else
                BolTab = False
            End If
        Else
            BolTab = False
        End If
        Return BolTab
    End Function

    ''' <summary>
    ''' False when the lower-cased path contains "\windows\" anywhere. Otherwise True.
    ''' </summary>
    Public Function DirOKtoRenameFiles(strfilepathname As String) As Boolean
        Dim BolOK As Boolean = True
        If InStr(strfilepathname.ToLower, "\windows\") > 0 Then
            BolOK = False
        End If
        Return BolOK
    End Function

    ''' <summary>
    ''' True only for names longer than ten characters shaped like NNNN-NN-NN at positions 0 to 9.
    ''' For example, "2021-03-05 a.doc" is True and "2021-03-05" is False. DocDateFile uses this to
    ''' skip names it already renamed.
    ''' </summary>
    Public Function FilenameIsNewDated(StrFilename As String) As Boolean
        Dim BolDated As Boolean
        If StrFilename.Length > 10 Then
            BolDated = True
            Dim ch As Char
            Dim i As Integer
            For i = 0 To 3
                ch = CChar(StrFilename.Substring(i, 1))
                If Not IsNumeric(ch) Then
                    BolDated = False
                End If
            Next
            If StrFilename.Substring(4, 1) <> "-" Then
                BolDated = False
            End If
            For i = 5 To 6
                ch = CChar(StrFilename.Substring(i, 1))
                If Not IsNumeric(ch) Then
                    BolDated = False
                End If
            Next
            If StrFilename.Substring(7, 1) <> "-" Then
                BolDated = False
            End If
            For i = 8 To 9
                ch = CChar(StrFilename.Substring(i, 1))
                If Not IsNumeric(ch) Then
                    BolDated = False
                End If
            Next
        Else
            BolDated = False
        End If
        Return BolDated
    End Function

    ''' <summary>
    ''' Depth-first walk. When BolSubDirectories is set, subfolders are handled before the files of
    ''' this folder. Every file found is passed to DocDateFile.
    ''' </summary>
    Private Sub loopdirectories(strPath As String)
        Dim diSub As DirectoryInfo
        Dim fiFile As FileInfo
        Dim di As New DirectoryInfo(strPath & "\")
        If BolSubDirectories Then
            For Each diSub In di.GetDirectories()
                loopdirectories(strPath & "\" & diSub.Name)
            Next
        End If
        For Each fiFile In di.GetFiles()
            DocDateFile(fiFile.FullName)
        Next
    End Sub

    ''' <summary>
    ''' A folder asks once whether subfolders should be included, then renames its contents. A file
    ''' is renamed directly. An empty path does nothing.
    ''' </summary>
    Private Sub DocDate(StrThePathFilename As String)
        If StrThePathFilename <> "" Then
            If Directory.Exists(StrThePathFilename) Then
                Dim IntAnswer As Integer = MsgBox("Would you like to RENAME all files in" & vbCrLf & "ALL SUB directories of this folder too?", MsgBoxStyle.YesNo)
                If IntAnswer = MsgBoxResult.Yes Then
                    BolSubDirectories = True
                Else
                    BolSubDirectories = False
                End If
                loopdirectories(StrThePathFilename)
            Else
                DocDateFile(StrThePathFilename)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renames each selected item. An exception that reaches this loop stops the remaining items
    ''' without a message.
    ''' </summary>
    Private Sub btndocdate_Activate(sender As Object, e As EventArgs) Handles btndocdate.Activate
        Dim item As ListItem
        If fileviewdocs.SelectedCount > 0 Then
            Try
                For Each item In fileviewdocs.SelectedItems
                    DocDate(item.Path)
                Next
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opening the pane arms the preview timer at 200 ms, so the current selection is shown shortly
    ''' after. Closing the pane just collapses it.
    ''' </summary>
    Private Sub PreviewPanelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreviewPanelToolStripMenuItem.Click
        If PreviewPanelToolStripMenuItem.Checked Then
            SplitContainer1.Panel2Collapsed = False
            tmrdelaypreview.Interval = 200
            tmrdelaypreview.Enabled = True
        Else
            SplitContainer1.Panel2Collapsed = True
        End If
    End Sub

    ''' <summary>
    ''' Lists the extensions the preview pane will load: Word, Excel, text, HTML and PDF. The
    ''' comparison is done in lower case.
    ''' </summary>
    Private Function ValidExtension(StrExtension As String) As Boolean
        Dim BolValid As Boolean
        Select Case StrExtension.ToLower
            Case ".doc"
                BolValid = True
            Case ".docx"
                BolValid = True
            Case ".xls"
                BolValid = True
            Case ".xlsx"
                BolValid = True
            Case ".txt"
                BolValid = True
            Case ".htm"
                BolValid = True
            Case ".html"
                BolValid = True
            Case ".pdf"
                BolValid = True
            Case Else
                BolValid = False
        End Select
        Return BolValid
    End Function

    ''' <summary>
    ''' With the preview pane open and one file of a ValidExtension type selected, the pane shows
    ''' that file.
    ''' </summary>
    Private Sub PreviewDocument()
        ' All three conditions must hold. If one fails, the pane is blanked with a placeholder
        ' page so a stale file does not stay on screen.
        If Not SplitContainer1.Panel2Collapsed AndAlso fileviewdocs.SelectedCount = 1 AndAlso ValidExtension(Path.GetExtension(fileviewdocs.FirstSelectedItem.Path)) Then
            AxWebBrowser1.Navigate(fileviewdocs.FirstSelectedItem.Path)
        Else
            AxWebBrowser1.Navigate("about: Preview not available.")
        End If
    End Sub

    ''' <summary>
    ''' Settings forms here are created on first use, kept in shared fields, and shown again on
    ''' later clicks.
    ''' </summary>
    Private Sub DefaultPathToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DefaultPathToolStripMenuItem.Click
        If fdefaultpaths Is Nothing Then
            fdefaultpaths = New defaultpaths()
        End If
        fdefaultpaths.Show()
        fdefaultpaths.Activate()
    End Sub

    Private Sub SetupSignatureToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetupSignatureToolStripMenuItem.Click
        If fsetupsignature Is Nothing Then
            fsetupsignature = New setupsignature()
        End If
        fsetupsignature.Show()
        fsetupsignature.Activate()
    End Sub

    Private Sub btnsynergysignature_Activate(sender As Object, e As EventArgs) Handles btnsynergysignature.Activate
        ' The signature image comes from LoadSignature at startup. An empty picture box means no
        ' image was stored or it could not be read.
        If PictureBox1.Image Is Nothing Then
            MsgBox("You do not have a signature image saved yet.Select 'File, Settings, Setup Signature to store your signature.")
        Else
            Clipboard.SetDataObject(PictureBox1.Image)
            ToolStripStatusLabel1.Text = "Your signature is now copied to the Clipboard. You may now paste it to into your document."
            tmrdelayclearstatus.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Reads the image path from the user's SIGNATURE registry key. The image is copied into a new
    ''' Bitmap so the file stream can be closed without the picture depending on it. Read errors
    ''' leave the picture box empty.
    ''' </summary>
    Private Sub LoadSignature()
        Dim StrImageFile As String
        Dim fs As FileStream
        StrImageFile = RegValue(RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\SIGNATURE\", "ImageFile", "")
        If StrImageFile <> "" Then
            Try
                fs = New FileStream(StrImageFile, FileMode.Open, FileAccess.Read)
                PictureBox1.Image = New Bitmap(Image.FromStream(fs))
                fs.Close()
            Catch ex As Exception
                If fs IsNot Nothing Then fs.Close()
            End Try
        End If
    End Sub

    Private Sub fileviewdocs_Click(sender As Object, e As EventArgs) Handles fileviewdocs.Click

    End Sub

    ''' <summary>
    ''' The preview timer works as a one-shot. Its first tick disables it, then loads the preview.
    ''' </summary>
    Private Sub tmrdelaypreview_Tick(sender As Object, e As EventArgs) Handles tmrdelaypreview.Tick
        tmrdelaypreview.Enabled = False
        PreviewDocument()
    End Sub

    ''' <summary>
    ''' A double-click waits 3000 ms before the preview, where a selection change waits 200 ms. The
    ''' longer wait gives the double-click's own action time to start first.
    ''' </summary>
    Private Sub fileviewdocs_DoubleClick(sender As Object, e As EventArgs) Handles fileviewdocs.DoubleClick
        tmrdelaypreview.Interval = 3000
        tmrdelaypreview.Enabled = True
    End Sub

    ''' <summary>
    ''' Each selection change restarts the short preview delay and updates the buttons. A quick run
    ''' of changes therefore leads to one preview, after the last change.
    ''' </summary>
    Private Sub fileviewdocs_AfterSelectionChange(sender As Object, e As FileViewEventArgs) Handles fileviewdocs.AfterSelectionChange
        tmrdelaypreview.Interval = 200
        tmrdelaypreview.Enabled = True
        SetButtonStatus()
    End Sub

    ''' <summary>
    ''' One-shot timer. It clears the status text set by merge or signature copy and then turns
    ''' itself off.
    ''' </summary>
    Private Sub tmrdelayclearstatus_Tick(sender As Object, e As EventArgs) Handles tmrdelayclearstatus.Tick
        tmrdelayclearstatus.Enabled = False
        ToolStripStatusLabel1.Text = ""
    End Sub

    ''' <summary>
    ''' Blanks the preview, then opens the page-numbering form for the first selected path if that
    ''' file exists. The form is created once and reused.
    ''' </summary>
    Private Sub btnnumberpdfpages_Activate(sender As Object, e As EventArgs) Handles btnnumberpdfpages.Activate
        Try
            AxWebBrowser1.Navigate("about: Preview not available.")
            Dim StrPdfPath As String = fileviewdocs.SelectedItems(0).path
            If File.Exists(StrPdfPath) Then
                If fnumberpdfpages Is Nothing Then
                    fnumberpdfpages = New Number_Document_Pages()
                End If
                fnumberpdfpages.StrFilePathNameToNumber = StrPdfPath
                fnumberpdfpages.Show()
                fnumberpdfpages.Activate()
            End If
        Catch ex As Exception
            MyMessagePopup(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Enables each toolbar button based on the selection count and the kinds of items selected.
    ''' Any selected folder disables every file action. For two or more files, convert needs all
    ''' Word, and merge needs only Word and PDF files. All errors are swallowed.
    ''' </summary>
    Private Sub SetButtonStatus()
        Dim BolFolder As Boolean
        Dim item As ListItem
        Dim BolOther, BolPdf, BolWord As Boolean
        Dim StrExtension As String
        Dim BolBothWord As Boolean
        Dim StrSecondFile, StrFirstFile As String
        Try
            btncompare.Enabled = False
            BolWord = False
            BolPdf = False
            BolOther = False
            BolFolder = False
            ' Sorts each selected item into folder, Word (.doc or .docx), PDF or other. RTF counts
            ' as "other" here, so it blocks the multi-file buttons.
            For Each item In fileviewdocs.SelectedItems
                If item.IsFolder() Then
                    BolFolder = True
                Else
                    Dim fi As New FileInfo(item.Path)
                    StrExtension = fi.Extension
                    Select Case StrExtension.ToLower
                        Case ".doc"
                            BolWord = True
                        Case ".docx"
                            BolWord = True
                        Case ".pdf"
                            BolPdf = True
                        Case Else
                            BolOther = True
                    End Select
                End If
            Next

            Select Case fileviewdocs.SelectedCount
                Case 0
                    btnconverttopdf.Enabled = False
                    btnmergeaspdf.Enabled = False
                    btnnumberpdfpages.Enabled = False
                    btnemaildocument.Enabled = False
                    btnemaildocumentlink.Enabled = False
                    btnnewversion.Enabled = False
                    btndocdate.Enabled = False
                    btncopyfilepath.Enabled = False
                Case 1
                    If BolFolder Then
                        btnconverttopdf.Enabled = False
                        btnmergeaspdf.Enabled = False
                        btnnumberpdfpages.Enabled = False
                        btnemaildocument.Enabled = False
                        btnemaildocumentlink.Enabled = False
                        btnnewversion.Enabled = False
                        btndocdate.Enabled = False
                        btncopyfilepath.Enabled = False
                    Else
                        If BolWord Then
                            btnconverttopdf.Enabled = True
                        Else
                            btnconverttopdf.Enabled = False
                        End If
                        btnmergeaspdf.Enabled = False
                        If BolPdf Then
                            btnnumberpdfpages.Enabled = True
                        Else
                            btnnumberpdfpages.Enabled = False
                        End If
                        btnemaildocument.Enabled = True
                        btnemaildocumentlink.Enabled = True
                        btnnewversion.Enabled = True
                        btndocdate.Enabled = True
                        btncopyfilepath.Enabled = True
                    End If
                Case Is > 1
                    If BolFolder Then
                        btnconverttopdf.Enabled = False
                        btnmergeaspdf.Enabled = False
                        btnnumberpdfpages.Enabled = False
                        btnemaildocument.Enabled = False
                        btnemaildocumentlink.Enabled = False
                        btnnewversion.Enabled = False
                        btndocdate.Enabled = False
                        btncopyfilepath.Enabled = False
                    Else
                        ' For example, two .docx files enable convert and merge. A .docx with a
                        ' .pdf enables merge only. A .docx with a .txt enables neither.
                        If BolWord And Not BolPdf Then
                            If Not BolOther Then
                                btnconverttopdf.Enabled = True
                            Else
                                btnconverttopdf.Enabled = False
                            End If
                        Else
                            btnconverttopdf.Enabled = False
                        End If
                        If BolWord Or BolPdf Then
                            If Not BolOther Then
                                btnmergeaspdf.Enabled = True
                            Else
                                btnmergeaspdf.Enabled = False
                            End If
                        Else
                            btnmergeaspdf.Enabled = False
                        End If
                        btnnumberpdfpages.Enabled = False
                        btnemaildocument.Enabled = True
                        btnemaildocumentlink.Enabled = True
                        btnnewversion.Enabled = False
                        btndocdate.Enabled = True
                        btncopyfilepath.Enabled = False
                    End If
            End Select

            ' Compare uses recorded entries 1 and 2, the first two items clicked, not the
            ' control's order. The extension checks are case-sensitive. If an entry is Nothing,
            ' the resulting error is swallowed and compare stays off.
            If fileviewdocs.SelectedCount = 2 And BolPlusVersion Then
                StrSecondFile = StrSelectedPathFilenames(2)
                StrFirstFile = StrSelectedPathFilenames(1)
                BolBothWord = False
                If (StrSecondFile.EndsWith(".doc") Or StrSecondFile.EndsWith(".docx")) AndAlso (StrFirstFile.EndsWith(".doc") Or StrFirstFile.EndsWith(".docx")) Then
                    BolBothWord = True
                End If
                If BolBothWord Then
                    btncompare.Enabled = True
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        MsgBox("Synergy Tools" & vbCrLf & "Version: " & Application.ProductVersion)
    End Sub

    ''' <summary>
    ''' Downloads the latest version string as plain text and compares it with this build's version.
    ''' If the user accepts, the installer link opens in the default handler and the program ends
    ''' with End.
    ''' </summary>
    Private Sub CheckForUpdateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CheckForUpdateToolStripMenuItem.Click
        Dim StrNewVersion As String
        Dim wc As New System.Net.WebClient
        StrNewVersion = wc.DownloadString("https://software.example/synergytoolsversion.txt")
        If VersionIsNewer(Application.ProductVersion, StrNewVersion) Then
            Dim result As DialogResult = MsgBox("There is a new version available." & vbCrLf & "Would you like to download and install it?", MsgBoxStyle.YesNo, "New Version")
            If result = DialogResult.Yes Then
                Process.Start("https://software.example/install/synergytools.msi")
                End
            End If
        Else
            MsgBox("You already have the latest version.")
        End If
    End Sub

    Public Function VersionIsNewer(StrCurrent As String, StrNew As String) As Boolean
        Dim IntCurMajor, IntCurRevision, IntCurMinor, IntCurBuild, IntNewMajor, IntNewRevision, IntNewMinor, IntNewBuild As Integer
        Dim StrNewParts(3) As String
        StrNewParts = Split(StrNew, ".")
        IntNewMajor = CInt(Val(StrNewParts(0)))
        IntNewMinor = CInt(Val(StrNewParts(1)))
        IntNewBuild = CInt(Val(StrNewParts(2)))
        IntNewRevision = CInt(Val(StrNewParts(3)))
        Dim StrCurrentParts(3) As String
        StrCurrentParts = Split(StrCurrent, ".")
        IntCurMajor = CInt(Val(StrCurrentParts(0)))
        IntCurMinor = CInt(Val(StrCurrentParts(1)))
        IntCurBuild = CInt(Val(StrCurrentParts(2)))
        IntCurRevision = CInt(Val(StrCurrentParts(3)))
        Dim BolNewer As Boolean = False
        If IntCurMajor = IntNewMajor Then
            If IntCurMinor = IntNewMinor Then
                If IntCurBuild = IntNewBuild Then
                    If IntCurRevision < IntNewRevision Then
                        BolNewer = True
                    End If
                ElseIf IntCurBuild < IntNewBuild Then
                    BolNewer = True
                End If
            ElseIf IntCurMinor < IntNewMinor Then
                BolNewer = True
            End If
        ElseIf IntCurMajor < IntNewMajor Then
            BolNewer = True
        End If
        Return BolNewer
    End Function

    Private Sub AxWebBrowser1_DownloadComplete(sender As Object, e As EventArgs) Handles AxWebBrowser1.DownloadComplete

    End Sub

    ''' <summary>
    ''' After the preview finishes loading a single selected PDF, the one-shot timer gives focus
    ''' back to the file list.
    ''' </summary>
    Private Sub AxWebBrowser1_NavigateComplete2(sender As Object, e As AxSHDocVw.DWebBrowserEvents2_NavigateComplete2Event) Handles AxWebBrowser1.NavigateComplete2
        If fileviewdocs.SelectedCount = 1 Then
            If fileviewdocs.SelectedItems(0).path.tolower.endswith(".pdf") = True Then
                tmrdelayselectfileview.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns focus to the file view after a PDF preview. If the page-numbering form exists, it is
    ''' also brought back to the front.
    ''' </summary>
    Private Sub tmrdelayselectfileview_Tick(sender As Object, e As EventArgs) Handles tmrdelayselectfileview.Tick
        tmrdelayselectfileview.Enabled = False
        fileviewdocs.Focus()
        fileviewdocs.Select()
        If fnumberpdfpages IsNot Nothing Then
            fnumberpdfpages.Show()
            fnumberpdfpages.Activate()
        End If
    End Sub

    Private Sub OnlineHelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OnlineHelpToolStripMenuItem.Click
        Process.Start("http://software.example/synergy-tools-help")
    End Sub

    Private Sub ScansPathToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ScansPathToolStripMenuItem.Click
        If fscanspath Is Nothing Then
            fscanspath = New scanspath()
        End If
        fscanspath.Show()
        fscanspath.Activate()
    End Sub

    ''' <summary>
    ''' Opens the scans form, created once and reused. Its use of the shared scansitems list is what
    ''' makes the paste button appear on activation.
    ''' </summary>
    Private Sub btnscans_Activate(sender As Object, e As EventArgs) Handles btnscans.Activate
        If fscans Is Nothing Then
            fscans = New scans()
        End If
        fscans.Show()
        fscans.Activate()
    End Sub

    ''' <summary>
    ''' Opens one paste form per queued scan. Each form targets the current folder under the scan's
    ''' own file name. The queue is then cleared and the button hidden, so each batch is handed out
    ''' once.
    ''' </summary>
    Private Sub btnscanpaste_Activate(sender As Object, e As EventArgs) Handles btnscanpaste.Activate
        Dim i As Integer
        Dim StrDstPathFilename, StrFilename As String
        Dim frmPaste As pastescan
        Dim fi As FileInfo
        Dim StrSrcPathFilename As String
        For i = 0 To UBound(scansitems)
            fi = New FileInfo(scansitems(i))
            StrFilename = fi.Name
            StrSrcPathFilename = fi.FullName
            StrDstPathFilename = fileviewdocs.CurrentFolder & "\" & StrFilename
            frmPaste = New pastescan()
            frmPaste.StrSrcPathFilename = StrSrcPathFilename
            frmPaste.StrDstPathFilename = StrDstPathFilename
            frmPaste.StrDstPath = fileviewdocs.CurrentFolder
            frmPaste.StrDstFilename = StrFilename
            frmPaste.Show()
            frmPaste.Activate()
        Next
        scansitems = Nothing
        btnscanpaste.Visible = False
    End Sub

    ''' <summary>
    ''' Runs a Word compare with the first-clicked file as the original and the second as the
    ''' revised version. Revisions are tracked in the original document, which is then saved under a
    ''' name derived from the second path. Word is left open, visible and maximized.
    ''' </summary>
    Private Sub btncompare_Activate(sender As Object, e As EventArgs) Handles btncompare.Activate
        If fileviewdocs.SelectedCount = 2 Then
            Dim BolBothWord As Boolean
            Dim StrSecondFile As String = StrSelectedPathFilenames(2)
            Dim StrFirstFile As String = StrSelectedPathFilenames(1)
            BolBothWord = False
            If (StrSecondFile.EndsWith(".doc") Or StrSecondFile.EndsWith(".docx")) AndAlso (StrFirstFile.EndsWith(".doc") Or StrFirstFile.EndsWith(".docx")) Then
                BolBothWord = True
            End If
            If BolBothWord Then
                Dim oWord As Word.Application
                Dim oDoc As Word.Document
                Dim oCompareFile, oOriginalFile, oMissing As Object
                Dim oReadOnly As Object
                Try
                    oMissing = System.Reflection.Missing.Value
                    oReadOnly = False
                    oCompareFile = StrSecondFile
                    oOriginalFile = StrFirstFile
                    oWord = New Word.Application
                    ' The original is opened for editing, since read-only is False. Every other
                    ' optional argument is Missing.
                    oDoc = oWord.Documents.Open(oOriginalFile, oMissing, oReadOnly, oMissing, oMissing, oMissing, oMissing, oMissing, oMissing, oMissing, oMissing, oMissing, oMissing, oMissing, oMissing, oMissing)
                    oDoc.TrackRevisions = True
                    oDoc.ShowRevisions = True
                    oDoc.PrintRevisions = True
                    ' Compares into the opened document (wdCompareTargetCurrent), so the saved
                    ' copy holds the marked-up differences.
                    oDoc.Compare(oCompareFile, oMissing, Word.WdCompareTarget.wdCompareTargetCurrent, True, True, False, False, False)
                    oDoc.SaveAs(PathFilenameExistsIncrement(oCompareFile))
                    oWord.Visible = True
                    oWord.WindowState = Word.WdWindowState.wdWindowStateMaximize
                    oWord.ShowMe()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the notes form, created once and reused, and gives it the folder now shown each time.
    ''' </summary>
    Private Sub btnnotes_Activate(sender As Object, e As EventArgs) Handles btnnotes.Activate
        If fnotes Is Nothing Then
            fnotes = New notes()
        End If
        fnotes.StrCurrentFolder = fileviewdocs.CurrentFolder
        fnotes.Show()
        fnotes.Activate()
    End Sub

    Private Sub SynergyToolsPlusLicenseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SynergyToolsPlusLicenseToolStripMenuItem.Click
        If MyPlusActivationForm Is Nothing Then
            MyPlusActivationForm = New frmPlusActivation()
        End If
        MyPlusActivationForm.Show()
        MyPlusActivationForm.Activate()
    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    ''' <summary>
    ''' Double-clicking the second tray icon opens a new quick-note form every time. Earlier notes
    ''' stay open.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Dim frmNote As New quicknote()
        frmNote.Show()
        frmNote.Activate()
    End Sub

    Private Sub NotifyIconMain_MouseClick(sender As Object, e As MouseEventArgs) Handles NotifyIconMain.MouseClick
        ' Mono's NotifyIcon has no private ShowContextMenu, so there the menu is shown directly.
        If ShowContextMenuMethod Is Nothing Then cmicon.Show(Cursor.Position) Else ShowContextMenuMethod.Invoke(NotifyIconMain, Nothing)
    End Sub

    ''' <summary>
    ''' Shows the main window again after the first activation or the close button has hidden it.
    ''' </summary>
    Private Sub NotifyIconMain_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles NotifyIconMain.MouseDoubleClick
        Me.Show()
        Activate()
    End Sub

    ''' <summary>
    ''' Setting BolClosing first lets FormClosing pass the close through instead of hiding the form.
    ''' </summary>
    Private Sub SessionEnding(sender As Object, e As SessionEndingEventArgs)
        BolClosing = True
        Application.Exit()
    End Sub

    Private Sub OpenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click
        Me.Show()
        Activate()
    End Sub

    Private Sub GeneralSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeneralSettingsToolStripMenuItem.Click
        Dim frmSettings As New generalsettings()
        frmSettings.Show()
        frmSettings.Activate()
    End Sub

    Private Sub cmexit_Click(sender As Object, e As EventArgs) Handles cmexit.Click
        BolClosing = True
        ' Under Mono the tray icons are taken out here, on the UI thread: at End its finalizer thread would wait on X for ever.
        NotifyIconMain.Visible = False
        NotifyIcon1.Visible = False
        End
    End Sub

    ''' <summary>
    ''' Starts the bundled viewer from the program folder with /RegServer, using the runas verb so
    ''' Windows can ask for elevation. The process is not waited on, and any failure, such as a
    ''' declined prompt, is ignored.
    ''' </summary>
    Private Sub RegisterPDFXChange()
        Try
            Dim proc As New Process()
            proc.StartInfo.FileName = App_Path() & "PDFXCview.exe"
            proc.StartInfo.Arguments = "/RegServer"
            proc.StartInfo.Verb = "runas"
            proc.Start()
            proc.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Registers the bundled ActiveX DLL with regsvr32. The path is quoted so spaces in the program
    ''' folder work, and /s suppresses regsvr32's own dialogs. Like the viewer step, it is elevated,
    ''' not waited on, and failures are ignored.
    ''' </summary>
    Private Sub RegisterPDFXChangeDLL()
        Try
            Dim proc As New Process()
            proc.StartInfo.FileName = "c:/windows/system32/regsvr32.exe"
            proc.StartInfo.Arguments = """" & App_Path() & "PDFXCviewAx.dll"" /s"
            proc.StartInfo.Verb = "runas"
            proc.Start()
            proc.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Program folder with a trailing backslash, so file names can be appended directly.
    ''' </summary>
    Public Function App_Path() As String
        Return Application.StartupPath & "\"
    End Function

    ''' <summary>
    ''' Runs both registration steps again on demand. The message appears as soon as both processes
    ''' have started, before either has finished.
    ''' </summary>
    Private Sub RegisterPDFScanViewerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegisterPDFScanViewerToolStripMenuItem.Click
        RegisterPDFXChange()
        RegisterPDFXChangeDLL()
        MsgBox("PDF Viewer Registered!")
    End Sub
End Class
