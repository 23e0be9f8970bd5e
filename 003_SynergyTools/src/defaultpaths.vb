''' <summary>
''' The home folder that Load and Home use, kept through scanspath's form and rule under the
''' DefaultPath value.
''' </summary>
Public Class defaultpaths
    Inherits scanspath

    Public Sub New()
        MyBase.New()
        StrValueName = "DefaultPath"
        Label1.Text = "Default Path"
        Me.Text = "Default Path"
    End Sub

    Protected Overrides Property StrThePath As String
        Get
            Return StrDefaultSynergyPath
        End Get
        Set(ByVal value As String)
            StrDefaultSynergyPath = value
        End Set
    End Property

    Private Sub defaultpaths_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        fdefaultpaths = Nothing
    End Sub
End Class
