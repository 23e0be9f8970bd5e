Imports System.Windows.Forms
Public Class scanspath
    ' defaultpaths uses this form for the home folder, under its own value.
    Protected StrValueName As String = "ScansPath"

    Protected Overridable Property StrThePath As String
        Get
            Return StrScansPath
        End Get
        Set(ByVal value As String)
            StrScansPath = value
        End Set
    End Property

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PickFolder(FolderBrowserDialog1, TextBox1)
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        StrThePath = StorePath(TextBox1.Text, StrThePath, StrValueName)
        Me.Close()
    End Sub

    ''' <summary>
    ''' generalsettings picks its folders the same way.
    ''' </summary>
    Friend Shared Sub PickFolder(ByVal FolderBrowserDialog1 As FolderBrowserDialog, ByVal TextBox1 As TextBox)
        Dim bsel As System.Windows.Forms.DialogResult = FolderBrowserDialog1.ShowDialog()
        If bsel = Windows.Forms.DialogResult.OK Then
            TextBox1.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Returns the path to keep and writes it under the value name; generalsettings stores its
    ''' folders by the same rule.
    ''' </summary>
    Friend Shared Function StorePath(ByVal StrFolder As String, ByVal StrPath As String, ByVal StrValueName As String) As String
        ' A folder that does not exist leaves StrPath unchanged. That earlier value is then
        ' written back.
        If IO.Directory.Exists(StrFolder) Then
            StrPath = StrFolder
            ' The path is always stored with a trailing backslash, so C:\Scans becomes C:\Scans\.
            If Not StrPath.EndsWith("\") Then
                StrPath = StrPath & "\"
            End If
        End If
        ' The path is saved under the current user, so each Windows user keeps their own scans
        ' folder.
        WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\Tools\", StrValueName, StrPath)
        Return StrPath
    End Function

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub
    Private Sub scanspath_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' This is cleared so the next request builds a fresh form.
        If fscanspath Is Me Then
            fscanspath = Nothing
        End If
    End Sub
    Private Sub scanspath_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = StrThePath
        TextBox1.Select()
    End Sub
End Class
