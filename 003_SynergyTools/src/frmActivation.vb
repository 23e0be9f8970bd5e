Imports Synergy_Tools.stcommon

Public Class frmActivation
    ' frmPlusActivation reuses this form for the Plus licence, under its own values, messages and
    ' trial date file.
    Protected StrValuePrefix As String = ""
    Protected StrProductMessage As String = "SynergyTools"
    Protected StrTrialDateFile As String = "d.dat"

    ''' <summary>
    ''' Overridable so a subclass can set its own acceptance flag instead of the shared mdlkeycode
    ''' one; both activation paths and the trial button report their result only through this call.
    ''' </summary>
    Protected Overridable Sub AcceptLicense(ByVal BolAccepted As Boolean)
        mdlkeycode.LicenseAccepted = BolAccepted
    End Sub

    ''' <summary>
    ''' Handles both activation paths. A typed activation code is checked locally, while an empty
    ''' box makes the form ask the server for a code and then check it the same way. Either success
    ''' stores the three values that Form1_Load reads back.
    ''' </summary>
    Private Sub btnactivatenow_Click(sender As System.Object, e As System.EventArgs) Handles btnactivatenow.Click
        Dim machinename As String = System.Environment.MachineName
        ' A registered name starting with "roaming", in any case, swaps in fixed machine and auth
        ' values so the key no longer depends on this computer. This overwrites the shared
        ' mdlkeycode.StrAuthCode for the rest of the session, while txtauthorizationcode keeps
        ' showing the old value.
        If txtregisteredtoname.Text.ToLower.StartsWith("roaming") Then
            machinename = "SMMachine"
            mdlkeycode.StrAuthCode = "SMAuth"
        End If
        Dim keycode As String
        Dim valid As String
        If txtactivationcode.Text <> "" Then
            ' The key input joins machine name, lower-cased user name, registered name as typed,
            ' auth code and trimmed serial with no separators. Changing any of them, even the case
            ' of the registered name, gives a different key.
            valid = machinename & System.Environment.UserName.ToLower & txtregisteredtoname.Text & mdlkeycode.StrAuthCode & Trim(txtserialnumber.Text)
            keycode = mdlkeycode.GenerateKeyCode(valid)
            ' Exact, case-sensitive match against the locally generated key.
            If txtactivationcode.Text = keycode Then
                ' Stored under HKCU\SOFTWARE\<group>\<application>\ so the next load prefills the
                ' boxes.
                stcommon.WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\" & mdlkeycode.STRPRODUCTGROUPNAME & "\" & mdlkeycode.STRAPPLICATIONNAME & "\", StrValuePrefix & "KeyCode", txtactivationcode.Text)
                stcommon.WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\" & mdlkeycode.STRPRODUCTGROUPNAME & "\" & mdlkeycode.STRAPPLICATIONNAME & "\", StrValuePrefix & "Serial", Trim(txtserialnumber.Text))
                stcommon.WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\" & mdlkeycode.STRPRODUCTGROUPNAME & "\" & mdlkeycode.STRAPPLICATIONNAME & "\", StrValuePrefix & "RegisteredUser", txtregisteredtoname.Text)
                AcceptLicense(True)
                MsgBox("Manual License Accepted")
                Me.Close()
            Else
                MsgBox("Manual Activation Failed!")
            End If
        Else
            ' The server gets the same five fields as the local check, but pipe-separated and
            ' ending in a newline.
            Dim buf As String = machinename & "|" & System.Environment.UserName.ToLower & "|" & txtregisteredtoname.Text & "|" & mdlkeycode.StrAuthCode & "|" & Trim(txtserialnumber.Text) & vbNewLine
            Dim ServerCode As String
            With Me
                ServerCode = ""
                ServerCode = SendMessage(Trim(StrProductMessage & "|Activation|" & buf))
                ' The server reply, with line breaks removed, is shown as the activation code and
                ' must still match the locally generated key, so the server's answer alone does
                ' not activate.
                txtactivationcode.Text = Replace(ServerCode, vbNewLine, "")
                valid = machinename & System.Environment.UserName.ToLower & txtregisteredtoname.Text & mdlkeycode.StrAuthCode & Trim(txtserialnumber.Text)
                keycode = mdlkeycode.GenerateKeyCode(valid)
                If txtactivationcode.Text = keycode Then
                    stcommon.WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\" & mdlkeycode.STRPRODUCTGROUPNAME & "\" & mdlkeycode.STRAPPLICATIONNAME & "\", StrValuePrefix & "KeyCode", txtactivationcode.Text)
                    stcommon.WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\" & mdlkeycode.STRPRODUCTGROUPNAME & "\" & mdlkeycode.STRAPPLICATIONNAME & "\", StrValuePrefix & "Serial", Trim(txtserialnumber.Text))
                    stcommon.WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\" & mdlkeycode.STRPRODUCTGROUPNAME & "\" & mdlkeycode.STRAPPLICATIONNAME & "\", StrValuePrefix & "RegisteredUser", txtregisteredtoname.Text)
                    AcceptLicense(True)
                    MsgBox("Online License Accepted")
                    Me.Close()
                Else
                    MsgBox("Online Activation Failed!")
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Opens a new socket for each call, sends one string and reads one reply line. Any failure
    ''' shows a message box and returns "", so callers cannot tell an error from an empty reply.
    ''' </summary>
    Private Function SendMessage(ByVal StrMessage As String) As String
        SendMessage = ""
        Dim strResponse As String
        Dim port As Integer
        Dim bConnected As Boolean
        Dim success As Boolean
        Dim chilkatSock As Chilkat.Socket

        chilkatSock = New Chilkat.Socket()

        success = chilkatSock.UnlockComponent("YOUR_CHILKAT_UNLOCK_CODE")
        If (success <> True) Then
            MessageBox.Show("Failed to unlock chilkat component")
            Exit Function
        End If

        '* Connect to the activation server.
        port = 1100
        bConnected = False
        Dim maxWaitMillisec As Integer = 10000
        ' Chilkat's third Connect argument is its SSL flag, here False, so this is a plain TCP
        ' connection that waits at most 10 seconds.
        success = chilkatSock.Connect("activation.examplevendor.example", port, bConnected, maxWaitMillisec)

        If (success <> True) Then
            MessageBox.Show(chilkatSock.LastErrorText)
            Exit Function
        End If
        success = chilkatSock.SendString(StrMessage)
        If (success <> True) Then
            MessageBox.Show(chilkatSock.LastErrorText)
            Exit Function
        End If
        ' Blocks until a CRLF-terminated line arrives and returns Nothing on error or timeout.
        strResponse = chilkatSock.ReceiveToCRLF()
        If (strResponse Is Nothing) Then
            MessageBox.Show(chilkatSock.LastErrorText)
            Exit Function
        End If
        SendMessage = strResponse
    End Function

    ''' <summary>
    ''' Prefills the form from the registry, then works out the trial state from the trial date
    ''' file's last write time.
    ''' </summary>
    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Must run before the button handlers, which build keys from mdlkeycode.StrAuthCode.
        mdlkeycode.LoadAuthCode()
        txtauthorizationcode.Text = mdlkeycode.StrAuthCode
        Dim activation_code As String
        activation_code = ""
        ' Concatenating with "" yields a String, and only a non-empty stored value replaces what
        ' the designer put in the box.
        activation_code = ("" + RegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\" & mdlkeycode.STRPRODUCTGROUPNAME & "\" & mdlkeycode.STRAPPLICATIONNAME & "\", StrValuePrefix & "KeyCode", ""))
        If activation_code <> "" Then
            txtactivationcode.Text = activation_code
        End If

        Dim serial_number As String
        serial_number = ""
        serial_number = ("" + RegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\" & mdlkeycode.STRPRODUCTGROUPNAME & "\" & mdlkeycode.STRAPPLICATIONNAME & "\", StrValuePrefix & "Serial", ""))
        If serial_number <> "" Then
            txtserialnumber.Text = serial_number
        End If

        Dim registered_user As String
        registered_user = ""
        registered_user = ("" + RegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\" & mdlkeycode.STRPRODUCTGROUPNAME & "\" & mdlkeycode.STRAPPLICATIONNAME & "\", StrValuePrefix & "RegisteredUser", ""))
        If registered_user <> "" Then
            txtregisteredtoname.Text = registered_user
        End If

        txttrialname.Text = "" + RegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\" & mdlkeycode.STRPRODUCTGROUPNAME & "\" & mdlkeycode.STRAPPLICATIONNAME & "\", StrValuePrefix & "TrialName", "")
        txttrialfirm.Text = "" + RegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\" & mdlkeycode.STRPRODUCTGROUPNAME & "\" & mdlkeycode.STRAPPLICATIONNAME & "\", StrValuePrefix & "TrialFirm", "")
        txtemailaddress.Text = "" + RegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\" & mdlkeycode.STRPRODUCTGROUPNAME & "\" & mdlkeycode.STRAPPLICATIONNAME & "\", StrValuePrefix & "TrialEmail", "")


        ' CommonAppDataPath ends in a version folder, so GetDirectoryName drops it and the trial
        ' file is shared by all versions of the product.
        Dim fInfo As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath) & "\" & StrTrialDateFile)
        ' For a missing file .NET reports a 1601 date, which makes the trial count expired below.
        Dim tDateTime As DateTime = fInfo.LastWriteTime
        tDateTime = tDateTime.AddDays(7)
        Dim trialdayscntr As Integer = 0
        ' .Days truncates. A file written 2.5 days ago gives 7 − 2.5 = 4.5, so 4.
        trialdayscntr = tDateTime.Subtract(Now).Days
        ' Only 0 to 7 counts as an active trial. A write time more than a day in the future gives
        ' over 7 and is treated as expired like a negative count.
        If trialdayscntr <= 7 Then
            If trialdayscntr >= 0 Then
                ' Displays one more than the truncated count, so 4 shows "5" and the range is 1 to
                ' 8.
                lbldaysleft.Text = (trialdayscntr + 1).ToString
                txttrialname.Enabled = True
                txttrialfirm.Enabled = True
                txtemailaddress.Enabled = True
                ValidateTrialInfo()
            Else
                lblexpired.Visible = True
            End If
        Else
            lblexpired.Visible = True
        End If

    End Sub

    Private Sub txtemailaddress_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtemailaddress.TextChanged
        ValidateTrialInfo()
    End Sub

    ''' <summary>
    ''' The trial details are saved before the server is contacted, so they persist even if the
    ''' request fails. The form closes whatever the outcome.
    ''' </summary>
    Private Sub btncontinuetrial_Click(sender As System.Object, e As System.EventArgs) Handles btncontinuetrial.Click
        stcommon.WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\" & mdlkeycode.STRPRODUCTGROUPNAME & "\" & mdlkeycode.STRAPPLICATIONNAME & "\", StrValuePrefix & "TrialName", txttrialname.Text)
        stcommon.WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\" & mdlkeycode.STRPRODUCTGROUPNAME & "\" & mdlkeycode.STRAPPLICATIONNAME & "\", StrValuePrefix & "TrialFirm", txttrialfirm.Text)
        stcommon.WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\" & mdlkeycode.STRPRODUCTGROUPNAME & "\" & mdlkeycode.STRAPPLICATIONNAME & "\", StrValuePrefix & "TrialEmail", txtemailaddress.Text)
        ' Unlike the activation record, this one has no serial or registered name and no trailing
        ' newline.
        Dim buf As String = System.Environment.MachineName & "|" & System.Environment.UserName.ToLower & "|" & mdlkeycode.StrAuthCode & "|" & txttrialname.Text & "|" & txttrialfirm.Text & "|" & txtemailaddress.Text
        Dim Trialcode As String = SendMessage(StrProductMessage & "|Trial|" & buf)
        Trialcode = mdlkeycode.FilterCRLF(Trialcode)
        ' Only an exact "Trial" reply accepts. A failed send returns "" and so rejects.
        If Trialcode = "Trial" Then
            AcceptLicense(True)
        Else
            AcceptLicense(False)
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs from Form1_Load and every trial TextChanged. It enables Continue only while a nonzero
    ''' day count is shown, all three fields are filled and the email contains both "@" and "."
    ''' anywhere.
    ''' </summary>
    Private Sub ValidateTrialInfo()
        ' lbldaysleft is set only in Form1_Load during an active trial, and VB converts its text
        ' for this numeric comparison.
        If lbldaysleft.Text <> 0 Then
            If Not txttrialname.Text = "" And Not txttrialfirm.Text = "" And Not txtemailaddress.Text = "" Then
                If txtemailaddress.Text.Contains("@") And txtemailaddress.Text.Contains(".") Then
                    btncontinuetrial.Enabled = True
                Else
                    btncontinuetrial.Enabled = False
                End If
            End If
        End If
    End Sub

    Private Sub txttrialname_TextChanged(sender As System.Object, e As System.EventArgs) Handles txttrialname.TextChanged
        ValidateTrialInfo()
    End Sub

    Private Sub txttrialfirm_TextChanged(sender As System.Object, e As System.EventArgs) Handles txttrialfirm.TextChanged
        ValidateTrialInfo()
    End Sub

    ''' <summary>
    ''' Opens the product website in the default browser.
    ''' </summary>
    Private Sub Label11_Click(sender As System.Object, e As System.EventArgs) Handles Label11.Click
        System.Diagnostics.Process.Start("http://www.examplevendor.example")
    End Sub

    Private Sub btnexit_Click(sender As System.Object, e As System.EventArgs) Handles btnexit.Click
        Me.Close()
    End Sub
End Class
