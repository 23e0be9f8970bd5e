''' <summary>
''' The Plus licence through frmActivation's form and steps, under the values VerifyPlusLicense
''' reads and the "SynergyToolsPlus" messages, with the trial counted from pd.dat.
''' </summary>
Public Class frmPlusActivation
    Inherits frmActivation

    Public Sub New()
        MyBase.New()
        StrValuePrefix = "Plus"
        StrProductMessage = "SynergyToolsPlus"
        StrTrialDateFile = "pd.dat"
        Me.Text = "Synergy Tools Plus"
        Label1.Text = "Synergy Tools Plus"
        ' The Plus trial starts when this form first opens, as Main starts the trial with d.dat.
        Dim FilePath As String = IO.Path.GetDirectoryName(Application.CommonAppDataPath) & "\" & StrTrialDateFile
        If IO.File.Exists(FilePath) = False Then
            IO.File.WriteAllText(FilePath, " " & vbCrLf)
        End If
    End Sub

    Protected Overrides Sub AcceptLicense(ByVal BolAccepted As Boolean)
        If BolAccepted Then
            BolPlusVersion = True
            fmain.RefreshPlusLicense()
        End If
    End Sub

    Private Sub frmPlusActivation_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MyPlusActivationForm = Nothing
    End Sub
End Class
