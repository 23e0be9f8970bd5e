''' <summary>
''' The home folder that Load and Home use, kept as scanspath keeps the scans folder.
''' </summary>
Public Class defaultpaths

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        scanspath.PickFolder(FolderBrowserDialog1, TextBox1)
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        StrDefaultSynergyPath = scanspath.StorePath(TextBox1.Text, StrDefaultSynergyPath, "DefaultPath")
        Me.Close()
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Private Sub defaultpaths_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        fdefaultpaths = Nothing
    End Sub

    Private Sub defaultpaths_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = StrDefaultSynergyPath
        TextBox1.Select()
    End Sub
End Class
