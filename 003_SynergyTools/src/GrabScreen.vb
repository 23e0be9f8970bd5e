''' <summary>
''' A see-through frame that the user moves and sizes over a signature on the screen. Capture
''' saves the screen area under the frame and hands it to fsetupsignature, whose tmrloadimage
''' stores and shows it.
''' </summary>
Public Class GrabScreen

    Private Sub btncapture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncapture.Click
        Dim rcArea As Rectangle = pnlframe.RectangleToScreen(pnlframe.ClientRectangle)
        ' The frame is hidden first so that the capture holds what lies under it.
        Me.Hide()
        For i As Integer = 1 To 10
            Application.DoEvents()
            System.Threading.Thread.Sleep(30)
        Next
        Dim StrImageFile As String = IO.Path.GetTempPath() & getGUID() & ".bmp"
        Using bmp As New Bitmap(rcArea.Width, rcArea.Height)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.CopyFromScreen(rcArea.Location, Point.Empty, rcArea.Size)
            End Using
            bmp.Save(StrImageFile, Imaging.ImageFormat.Bmp)
        End Using
        fsetupsignature.StrTheTempImageFile = StrImageFile
        fsetupsignature.tmrloadimage.Enabled = True
        Me.Close()
    End Sub

    Private Sub GrabScreen_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        frmGrabScreen = Nothing
    End Sub
End Class
