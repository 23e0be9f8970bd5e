''' <summary>
''' Lets the user choose a signature image, either from a file or from a screen capture, and
''' previews it in PictureBox1. The chosen image is copied into a "synergy" folder under
''' LocalApplicationData, and that path is written to the CurrentUser registry value ImageFile. On
''' load, the form reads that registry value and previews the file if it opens. A capture runs
''' through the shared GrabScreen form, and then tmrloadimage copies StrTheTempImageFile into that
''' folder. StrTheTempImageFile must therefore name a readable file before the timer ticks. Closing
''' the form clears the module-wide reference to it.
''' </summary>
Public Class setupsignature

    ''' <summary>
    ''' Source path that the load timer copies from, so it has to point at an existing file by the
    ''' time that tick runs.
    ''' </summary>
    Public StrTheTempImageFile As String

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub

    Private Sub btncapturefromscreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncapturefromscreen.Click
        ' frmGrabScreen is a module-level instance that is reused while it still exists and
        ' rebuilt only when it is Nothing.
        If frmGrabScreen Is Nothing Then
            frmGrabScreen = New GrabScreen
        End If
        ' Show the form in this thread.
        frmGrabScreen.Show()
        frmGrabScreen.Activate()
        ' These two lines put the capture form's bottom-right corner at this form's top-left
        ' corner.
        frmGrabScreen.Top = Me.Top - frmGrabScreen.Height
        frmGrabScreen.Left = Me.Left - frmGrabScreen.Width
    End Sub

    Private Sub btnselectimagefile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselectimagefile.Click
        Dim SelectFileDialog As New OpenFileDialog()
        Dim myStream As IO.FileStream
        With SelectFileDialog
            .CheckFileExists = True
            .ShowReadOnly = False
            .Filter = "All Files|*.*|Bitmap Files (*)|*.bmp;*.gif;*.jpg;*.wmf;*.png"
            ' FilterIndex is 1-based, so 2 selects the bitmap entry rather than All Files.
            .FilterIndex = 2
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Try
                    Dim StrNewImageFile As String = ""
                    ' Only the file name is kept, so picking "C:\a\sig.png" targets
                    ' ...\synergy\sig.png and replaces any earlier file with that name.
                    StrNewImageFile = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\synergy\" & .SafeFileName
                    If Not IO.Directory.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\synergy\") Then
                        IO.Directory.CreateDirectory(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\synergy\")
                    End If
                    ' An image chosen from the signature folder itself is already in place.
                    If String.Compare(IO.Path.GetFullPath(.FileName), IO.Path.GetFullPath(StrNewImageFile), True) <> 0 Then
                        ' if the new image file exists already than delete it
                        If IO.File.Exists(StrNewImageFile) Then
                            ' File.Copy without overwrite throws when the target exists, which is
                            ' why the old copy is deleted first.
                            IO.File.Delete(StrNewImageFile)
                        End If
                        IO.File.Copy(.FileName, StrNewImageFile)
                    End If

                    ' Any failure above skips this write, says why, and leaves the previous
                    ' registry path and preview in place.
                    WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\SIGNATURE\", "ImageFile", StrNewImageFile)
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Exit Sub
                End Try
                ' The preview reads the originally selected file, not the copy. A file that is not
                ' an image is reported instead.
                Try
                    myStream = New IO.FileStream(.FileName, IO.FileMode.Open, IO.FileAccess.Read)
                    Me.PictureBox1.Image = Image.FromStream(myStream)
                Catch ex As Exception
                    MsgBox(ex.Message)
                Finally
                    If myStream IsNot Nothing Then myStream.Close()
                End Try
            End If
        End With
    End Sub

    Private Sub setupsignature_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clearing the module-level reference lets code that tests fsetupsignature for Nothing
        ' build a fresh form next time.
        If Not fsetupsignature Is Nothing Then
            fsetupsignature = Nothing
        End If
    End Sub

    Private Sub setupsignature_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim myStream As IO.FileStream
        Dim FilenameandPath As String = RegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\SIGNATURE\", "ImageFile")
        ' A missing registry value comes back empty, so in that case no preview is attempted.
        If FilenameandPath <> "" Then
            Try
                myStream = New IO.FileStream(FilenameandPath, IO.FileMode.Open, IO.FileAccess.Read)
                Me.PictureBox1.Image = Image.FromStream(myStream)
                myStream.Close()
            Catch ex As Exception
                ' A missing or unreadable file is passed over silently, and the picture box stays
                ' empty.
                If myStream IsNot Nothing Then myStream.Close()
            End Try
        End If
    End Sub

    Private Sub tmrmouseovericon_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrmouseovericon.Tick
        ' The handler only disables the timer, so each enabling gives one tick that does nothing
        ' else.
        tmrmouseovericon.Enabled = False
    End Sub

    Private Sub tmrloadimage_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrloadimage.Tick
        ' The timer is disabled first, so the copy and preview run once per enabling.
        tmrloadimage.Enabled = False
        Dim myStream As IO.FileStream
        Me.PictureBox1.Image = Nothing
        Dim StrNewImageFile As String = ""
        ' Every capture goes to this fixed name, so each new capture replaces the last one.
        StrNewImageFile = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\synergy\mycapture.bmp"
        ' A first capture may come before any image file made the folder.
        IO.Directory.CreateDirectory(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\synergy\")
        ' if the new image file exists already than delete it
        If IO.File.Exists(StrNewImageFile) Then
            IO.File.Delete(StrNewImageFile)
        End If
        ' The file is copied rather than moved, so the temporary file stays where it was.
        IO.File.Copy(StrTheTempImageFile, StrNewImageFile)
        WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\SIGNATURE\", "ImageFile", StrNewImageFile)
        myStream = New IO.FileStream(StrNewImageFile, IO.FileMode.Open, IO.FileAccess.Read)
        Me.PictureBox1.Image = Image.FromStream(myStream)
        myStream.Close()
    End Sub
End Class
