''' <summary>
''' The general settings in one dialog: the home folder and the scans folder, each stored on OK by
''' the rule scanspath uses.
''' </summary>
Public Class generalsettings

    Private Sub btndefaultpath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndefaultpath.Click
        scanspath.PickFolder(FolderBrowserDialog1, txtdefaultpath)
    End Sub

    Private Sub btnscanspath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnscanspath.Click
        scanspath.PickFolder(FolderBrowserDialog1, txtscanspath)
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        StrDefaultSynergyPath = scanspath.StorePath(txtdefaultpath.Text, StrDefaultSynergyPath, "DefaultPath")
        StrScansPath = scanspath.StorePath(txtscanspath.Text, StrScansPath, "ScansPath")
        Me.Close()
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Private Sub generalsettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtdefaultpath.Text = StrDefaultSynergyPath
        txtscanspath.Text = StrScansPath
    End Sub
End Class
