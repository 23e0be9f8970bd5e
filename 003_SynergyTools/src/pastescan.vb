''' <summary>
''' Form that previews a scanned file and moves it into a destination folder under a name the user
''' types. The caller sets StrSrcPathFilename, StrDstPath and StrDstFilename before showing it. Load
''' puts the default name in the text box, and the delay timer's tick opens the source in the viewer
''' only when its extension is ".pdf". OK or Enter both call SaveTheScan, which closes the preview,
''' builds the target path, moves the file, appends the new path to a shared list file, then closes
''' the form.
''' </summary>
Public Class pastescan

    Private StrCommonOcrPath As String
    Public StrSrcPathFilename As String
    Public StrDstPathFilename As String

    Public StrDstPath As String
    Public StrDstFilename As String

    Private Sub pastescan_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        txtfilename.Text = StrDstFilename
    End Sub

    Private Sub btncancel_Click(sender As System.Object, e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Private Sub btnok_Click(sender As System.Object, e As System.EventArgs) Handles btnok.Click
        SaveTheScan()
    End Sub

    Private Sub tmrdelayshow_Tick(sender As System.Object, e As System.EventArgs) Handles tmrdelayshow.Tick
        Dim fiSrcInfo As System.IO.FileInfo
        Dim strExt As String
        ' The timer is switched off first so the preview is loaded on one tick only.
        tmrdelayshow.Enabled = False
        fiSrcInfo = New System.IO.FileInfo(StrSrcPathFilename)
        strExt = fiSrcInfo.Extension
        If strExt.ToLower = ".pdf" Then
            Dim errcode As Integer = 0
            Try
                AxCoPDFXCview1.SetDevInfo("<PDFXCHANGE_DEV_ID>", "<PDFXCHANGE_DEV_KEY>")
                ' Any viewer error is swallowed, so the form still works for naming and saving
                ' without a preview.
                AxCoPDFXCview1.OpenDocument(StrSrcPathFilename, "", errcode, 0)
            Catch ex As Exception
            End Try
        End If

        txtfilename.Select()
    End Sub

    Private Sub txtfilename_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtfilename.KeyUp
        If e.KeyCode = Keys.Enter Then
            SaveTheScan()
        End If
    End Sub

    Private Sub SaveTheScan()
        Dim fiSrcInfo As System.IO.FileInfo
        Dim strExt As String
        Dim StrDstFilePath As String

        Try
            ' The preview is closed before the move, and a failure here is ignored, including when
            ' no document was opened.
            AxCoPDFXCview1.CloseAllDocuments()
        Catch ex As Exception
        End Try

        fiSrcInfo = New System.IO.FileInfo(StrSrcPathFilename)
        strExt = fiSrcInfo.Extension
        ' The typed text is used as is: with StrDstPath "C:\Scans" and an empty box this gives
        ' "C:\Scans\", which then becomes "C:\Scans\.pdf".
        StrDstFilePath = StrDstPath & "\" & txtfilename.Text
        ' The check ignores case: with source extension ".pdf", a typed "Smith" becomes
        ' "Smith.pdf" and "Smith.PDF" stays "Smith.PDF".
        If StrDstFilePath.ToLower.EndsWith(strExt.ToLower) = False Then
            StrDstFilePath = StrDstFilePath & strExt
        End If
        StrDstFilePath = stcommon.PathFilenameExistsIncrement(StrDstFilePath)
        ' A failed move throws out of this method, so the list line is not written and the form
        ' stays open.
        My.Computer.FileSystem.MoveFile(StrSrcPathFilename, StrDstFilePath)

        StrCommonOcrPath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Synergy Tools\"
        If System.IO.Directory.Exists(StrCommonOcrPath) = False Then
            Try
                System.IO.Directory.CreateDirectory(StrCommonOcrPath)
            Catch ex As Exception
            End Try
        End If
        Dim strline As String
        strline = StrDstFilePath & vbCrLf
        ' Each saved path is appended as one line, and the file is created if it is missing.
        System.IO.File.AppendAllText(StrCommonOcrPath & "stocrlist.txt", strline)

        Me.Close()
    End Sub
End Class
