''' <summary>
''' A dialog that asks the user to confirm or edit the name of a new file. The caller sets the
''' source path, the suggested name and the owning synergytoolsmain form before showing it.
''' Confirming passes the source path and the typed name to that form's CreateNewVersion, then
''' closes the dialog.
''' </summary>
Public Class NewVersion
    Public StrTheSourcePathFilename As String
    Public StrTheSuggestedFilename As String
    Public MyDocumentsLinkCaller As synergytoolsmain

    Private Sub NewVersion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Clearing fnewversion on every close, whether from OK, Cancel or the window's close box,
        ' drops the shared reference to this form.
        If fnewversion Is Nothing Then
        Else
            fnewversion = Nothing
        End If
    End Sub

    Private Sub NewVersion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtfilename.Text = StrTheSuggestedFilename
    End Sub

    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        ProcessOK()
    End Sub
    Private Sub ProcessOK()
        ' Disabling both buttons first stops them from starting a second request while
        ' CreateNewVersion runs.
        btnok.Enabled = False
        btncancel.Enabled = False
        ' MyDocumentsLinkCaller must be set before OK is pressed, or this call throws a null
        ' reference error.
        MyDocumentsLinkCaller.CreateNewVersion(StrTheSourcePathFilename, txtfilename.Text)
        Me.Close()
    End Sub

    Private Sub txtfilename_KeyUp(sender As Object, e As KeyEventArgs) Handles txtfilename.KeyUp
        If e.KeyCode = Keys.Enter Then
            ProcessOK()
        End If
    End Sub

    Private Sub btncancel_Click(sender As Object, e As EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub
End Class
