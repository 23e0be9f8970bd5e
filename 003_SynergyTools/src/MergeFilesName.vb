''' <summary>
''' Dialog that asks for the output filename of a PDF merge. On load it shows the name the caller
''' put in StrTheSuggestedFilename. OK, or releasing Enter in the text box, passes the text to the
''' caller's MergeAsPDFwithOutputFilename and then closes. The caller must set both public fields
''' before showing the form. On closing it clears MyDocMergeFilesName if that reference is set.
''' </summary>
Public Class MergeFilesName
    Public StrTheSuggestedFilename As String
    Public MyDocumentsLinkCaller As synergytoolsmain

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Call ProcessOK()
    End Sub

    Private Sub ProcessOK()
        ' Both buttons are disabled before the merge call, so a second click or Enter cannot start
        ' another merge while the first one runs.
        btnok.Enabled = False
        btncancel.Enabled = False

        MyDocumentsLinkCaller.MergeAsPDFwithOutputFilename(txtfilename.Text)

        Me.Close()
    End Sub

    Private Sub MergeFilesName_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub MergeFilesName_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtfilename.Text = StrTheSuggestedFilename
    End Sub

    Private Sub txtfilename_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtfilename.KeyUp
        If e.KeyCode = Keys.Enter Then
            Call ProcessOK()
        End If
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Private Sub MergeFilesName_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If MyDocMergeFilesName Is Nothing Then Return
        MyDocMergeFilesName = Nothing
    End Sub
End Class
