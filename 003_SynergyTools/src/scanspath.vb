Imports System.Windows.Forms
Public Class scanspath

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim bsel As System.Windows.Forms.DialogResult = FolderBrowserDialog1.ShowDialog()
        If bsel = Windows.Forms.DialogResult.OK Then
            TextBox1.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        ' A folder that does not exist leaves StrScansPath unchanged. That earlier value is then
        ' written back.
        If IO.Directory.Exists(TextBox1.Text) Then
            StrScansPath = TextBox1.Text
            ' The path is always stored with a trailing backslash, so C:\Scans becomes C:\Scans\.
            If Not StrScansPath.EndsWith("\") Then
                StrScansPath = StrScansPath & "\"
            End If
        End If
        ' The path is saved under the current user, so each Windows user keeps their own scans
        ' folder.
        Dim strresult As String = WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\Tools\", "ScansPath", StrScansPath)
        Me.Close()
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub
    Private Sub scanspath_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' This is cleared so the next request builds a fresh form.
        If fscanspath IsNot Nothing Then
            fscanspath = Nothing
        End If
    End Sub
    Private Sub scanspath_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = StrScansPath
        TextBox1.Select()
    End Sub
End Class
