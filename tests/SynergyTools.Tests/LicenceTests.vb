Imports Microsoft.Win32
Imports Xunit

''' <summary>The licence gate stays in force: these tests start behind it, on forms made directly.</summary>
Public Class LicenceTests
    ''' <summary>
    ''' Creating the key first gives DeleteSubKeyTree something to remove, because that call throws
    ''' when the key is absent. Together the two lines wipe every value under the Tools key, so the
    ''' test that follows starts with no licence, trial or path settings.
    ''' </summary>
    Private Shared Sub ClearLicence()
        Registry.CurrentUser.CreateSubKey("SOFTWARE\SYNERGY\Tools\").Close()
        Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\SYNERGY\Tools\")
    End Sub

    <Fact>
    Public Sub StartWritesTheTrialFileThenStopsAtTheComponentUnlock()
        ' The trial file sits in the parent of CommonAppDataPath. It is deleted first so that its
        ' existence at the end shows Main wrote it during this run.
        Dim StrTrialFile As String = Path.GetDirectoryName(Application.CommonAppDataPath) & "\d.dat"
        File.Delete(StrTrialFile)
        Answer("OK", Sub() mdlkeycode.Main(Nothing))
        ' Exactly one message is expected, so Main must stop at the component unlock failure
        ' without going on to show anything further.
        Assert.Equal({"Failed to unlock chilkat component"}, Messages)
        Assert.True(File.Exists(StrTrialFile))
    End Sub

    <Fact>
    Public Sub KeyCodesFollowTheirInput()
        ' The same input must always give the same code, and a one-character change must give a
        ' different one. The pattern asks for a first group of four uppercase letters or digits,
        ' then one or more dash-separated groups of one to four, e.g. "ABCD-12" or "ABCD-EFGH-1".
        Assert.Equal(GenerateKeyCode("PC1jdoeSmithAUTH123"), GenerateKeyCode("PC1jdoeSmithAUTH123"))
        Assert.NotEqual(GenerateKeyCode("PC1jdoeSmithAUTH123"), GenerateKeyCode("PC1jdoeSmithAUTH124"))
        Assert.Matches("^[0-9A-Z]{4}(-[0-9A-Z]{1,4})+$", GenerateKeyCode("PC1jdoeSmithAUTH123"))
    End Sub

    ''' <summary>What frmActivation and frmPlusActivation share: the code shown, a refused manual
    ''' code, a refused server, and the rule that enables Continue Trial.</summary>
    Private Shared Sub RefusesWithoutAValidCode(frm As frmActivation, StrValuePrefix As String)
        ' The authorization code shown to the user must consist of uppercase letters only.
        Assert.Matches("^[A-Z]+$", frm.txtauthorizationcode.Text)
        ' A code that looks well formed but is wrong must be refused, and no KeyCode value may be
        ' stored under the given prefix.
        frm.txtactivationcode.Text = "AAAA-BBBB-CCCC"
        Answer("OK", Sub() frm.btnactivatenow.PerformClick())
        Assert.Equal({"Manual Activation Failed!"}, Messages)
        Assert.Null(GetTool(StrValuePrefix & "KeyCode"))
        ' An empty activation code sends the form down the online path. Here that path first
        ' reports the unlock failure and then the online failure, in that order.
        frm.txtactivationcode.Text = ""
        Answer("OK", Sub() frm.btnactivatenow.PerformClick())
        Assert.Equal({"Failed to unlock chilkat component", "Online Activation Failed!"}, Messages)
        Assert.Null(GetTool(StrValuePrefix & "KeyCode"))
        Assert.False(frm.btncontinuetrial.Enabled)
        frm.txttrialname.Text = "Jo Doe"
        frm.txttrialfirm.Text = "Doe LLP"
        frm.txtemailaddress.Text = "jo@doe"
        Assert.False(frm.btncontinuetrial.Enabled)
        frm.txtemailaddress.Text = "jo@doe.example"
        Assert.True(frm.btncontinuetrial.Enabled)
    End Sub

    <Fact>
    Public Sub ActivationShowsTheSameCodeAndRefusesWrongOnes()
        ClearLicence()
        ' A trial file is put in place before the forms open.
        File.WriteAllText(Path.GetDirectoryName(Application.CommonAppDataPath) & "\d.dat", " ")
        Dim frm As New frmActivation()
        frm.Show()
        ' A second, independent form must show the same authorization code, so the code stays
        ' stable between instances.
        Dim frm2 As New frmActivation()
        frm2.Show()
        Assert.Equal(frm.txtauthorizationcode.Text, frm2.txtauthorizationcode.Text)
        frm2.Close()
        RefusesWithoutAValidCode(frm, "")
        ' The flag is set to True first, so reading False afterwards proves that Continue Trial
        ' cleared it.
        LicenseAccepted = True
        Answer("OK", Sub() frm.btncontinuetrial.PerformClick())
        Assert.False(LicenseAccepted)
        Assert.Equal("Jo Doe", GetTool("TrialName"))
    End Sub

    <Fact>
    Public Sub PlusLicenceFormRefusesAndKeepsThePlusButtonsHidden()
        Dim f As synergytoolsmain = OpenMain(NewFolder())
        ' The licence is wiped only after the main window is open, so the menu item below works
        ' from an unlicensed state and must create pd.dat.
        ClearLicence()
        f.SynergyToolsPlusLicenseToolStripMenuItem.PerformClick()
        Assert.True(File.Exists(Path.GetDirectoryName(Application.CommonAppDataPath) & "\pd.dat"))
        Dim frm As frmPlusActivation = MyPlusActivationForm
        RefusesWithoutAValidCode(frm, "Plus")
        Answer("OK", Sub() frm.btncontinuetrial.PerformClick())
        Assert.Equal("Jo Doe", GetTool("PlusTrialName"))
        ' After Continue Trial, the Plus form reference is cleared and the Plus flag stays off. As
        ' a result, none of the three Plus-only buttons may become available.
        Assert.Null(MyPlusActivationForm)
        Assert.False(BolPlusVersion)
        Assert.False(f.btncompare.Available OrElse f.btnscans.Available OrElse f.btnnotes.Available)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub FirstLoadStoresTheDefaultFolders()
        ClearLicence()
        Dim f As New synergytoolsmain()
        f.Show()
        ' Events are pumped before the registry is read, so the values written while the form
        ' loads are in place.
        Pump()
        Dim StrPersonal As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\"
        ' With the Tools key empty, both stored paths must be the Personal folder with a trailing
        ' backslash, and the viewer must be recorded as registered.
        Assert.Equal({StrPersonal, StrPersonal, "True"}, {GetTool("DefaultPath"), GetTool("ScansPath"), GetTool("ViewerRegistered")})
        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.Personal), f.fileviewdocs.CurrentFolder)
        f.Dispose()
    End Sub
End Class
