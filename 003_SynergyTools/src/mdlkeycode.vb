Imports System.Security.Cryptography
Imports System.Management


''' <summary>
''' Holds the shared licensing state and the startup routine: Main gates the main window behind
''' VerifyLicense, and the key-code helpers derive the expected key from machine, login, registry
''' and volume data.
''' </summary>
Module mdlkeycode
    Public STRPRODUCTGROUPNAME As String = "SYNERGY"
    Public STRAPPLICATIONNAME As String = "TOOLS"
    ''' <summary>
    ''' Main reads this after the activation form's message loop ends, and starts the main window
    ''' only if it is True.
    ''' </summary>
    Public LicenseAccepted As Boolean = False
    Public MyActivationForm As frmActivation
    Public MyPlusActivationForm As frmPlusActivation
    ''' <summary>
    ''' LoadAuthCode fills this, and it is mixed into every authorization string; both verify
    ''' functions replace it with fixed text when the registered user starts with roaming.
    ''' </summary>
    Public StrAuthCode As String
    Public BolPlusVersion As Boolean = False
    Private s_Mutex As Threading.Mutex

    Sub Main(ByVal sArgs() As String)

        Dim FilePath As String
        Dim sb As System.Text.StringBuilder
        ' Application.CommonAppDataPath ends in a product-version folder, so taking its parent
        ' places the marker file in a folder that does not change between versions.
        FilePath = IO.Path.GetDirectoryName(Application.CommonAppDataPath) & "\d.dat"

        ' The file is created only when missing and opened in append mode with one line holding a
        ' space, so existing content is never rewritten here.
        If IO.File.Exists(FilePath) = False Then
            sb = New System.Text.StringBuilder()
            sb.Append(" ")
            ' Write to the file. 
            Using dfile As New IO.StreamWriter(FilePath, True)
                dfile.WriteLine(sb.ToString)
            End Using
            sb = Nothing
        End If
        Dim MySocket As New Chilkat.Socket
        Dim bSuccess As Boolean

        ' Startup stops before any window appears if the socket component cannot be unlocked.
        bSuccess = MySocket.UnlockComponent("YOUR_CHILKAT_UNLOCK_CODE")
        If (bSuccess <> True) Then
            MessageBox.Show("Failed to unlock chilkat component")
            Return
        End If


        ' The mutex is created with initial ownership. WaitOne(0) then succeeds at once in the
        ' process that owns it, while a second instance gets False immediately and exits without a
        ' message. The module field keeps the mutex alive for the whole run.
        s_Mutex = New Threading.Mutex(True, "Synergy Tools")
        If s_Mutex.WaitOne(0, False) Then
            Try
                'this should cause the system to verify the software license and force a file view selection screen for each file open
                If VerifyLicense() = True Then
                    fmain = New synergytoolsmain
                    Application.Run(fmain)
                Else
                    ' The activation form runs its own message loop; when it closes, control
                    ' returns here and LicenseAccepted decides whether the main window follows.
                    If MyActivationForm Is Nothing Then
                        MyActivationForm = New frmActivation
                    End If
                    Application.Run(MyActivationForm)
                    If LicenseAccepted = True Then
                        fmain = New synergytoolsmain
                        Application.Run(fmain)
                    End If
                End If
            Catch ex As Exception
                ' Any exception escaping either message loop is shown here, and then Main returns
                ' and the program ends.
                MessageBox.Show(ex.Message)
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Connects on port 1100 with a 10-second timeout, sends the request string and returns the
    ''' first CRLF-terminated reply. Every failure shows the socket's error text and returns an
    ''' empty string, which VerifyPlusLicense treats as a refusal.
    ''' </summary>
    Private Function SendMessage(ByVal StrMessage As String) As String
        Dim StrResults As String = ""
        Dim MySocket As New Chilkat.Socket
        Dim bSuccess As Boolean

        bSuccess = MySocket.UnlockComponent("YOUR_CHILKAT_UNLOCK_CODE")
        If (bSuccess <> True) Then
            MessageBox.Show("Failed to unlock chilkat component")
            Return ""
        End If

        Dim port As Integer
        Dim Timeout As Integer
        Dim Outbound As Boolean
        ' The third Connect argument is the library's SSL flag, so False opens a plain TCP
        ' connection.
        Outbound = False
        port = 1100
        Timeout = 10000 ' 10000 milliseconds = 10 seconds
        bSuccess = MySocket.Connect("activation.licensing.example", port, Outbound, Timeout)
        If (bSuccess <> True) Then
            MessageBox.Show(MySocket.LastErrorText)
            Return ""
        End If

        ' Send our message:
        bSuccess = MySocket.SendString(StrMessage)
        If (bSuccess <> True) Then
            MessageBox.Show(MySocket.LastErrorText)
            Return ""
        End If

        Dim incomingMsg As String

        ' Wait for a small text message from the server that
        ' ends in a CRLF:
        incomingMsg = MySocket.ReceiveToCRLF()
        If (incomingMsg Is Nothing) Then
            MessageBox.Show(MySocket.LastErrorText)
            Return ""
        End If

        StrResults = incomingMsg
        Return StrResults

    End Function
    ''' <summary>
    ''' CRLF pairs are removed first and then any lone CR, so a reply of "Trial" followed by CRLF
    ''' compares equal to "Trial". A lone LF is left in place.
    ''' </summary>
    Public Function FilterCRLF(ByVal StrIn As String) As String
        Dim StrWork As String = ""
        StrWork = StrIn.Replace(vbCrLf, "")
        FilterCRLF = StrWork.Replace(vbCr, "")
    End Function
    ''' <summary>
    ''' Runs the same key check as VerifyLicense against the Plus registry values. If the stored key
    ''' does not match, a trial is granted only when the three trial values are all set, the pd.dat
    ''' age is in range and the server answers Trial.
    ''' </summary>
    Public Function VerifyPlusLicense() As Boolean
        Dim StrWork As String
        Dim StrKeyCode As String
        Dim StrAuthorization As String
        Dim StrCompiledUniqueTextInfo As String
        Dim StrMachineName As String
        Dim StrSerial As String
        Dim StrUser As String
        Dim StrWorkKey As String
        Dim StrWorkSerial As String
        Dim StrWork1 As String

        'load the auth code
        Call LoadAuthCode()

        StrKeyCode = ""
        StrSerial = ""
        StrUser = ""
        StrWorkKey = RegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\Tools\", "PlusKeyCode", "")
        StrWorkSerial = RegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\Tools\", "PlusSerial", "")
        StrWork1 = RegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\Tools\", "PlusRegisteredUser", "")
        ' Concatenating with & turns a Nothing from RegValue into an empty string, so StrUser is
        ' never Nothing when ToLower runs below.
        StrKeyCode = StrKeyCode & StrWorkKey
        StrSerial = StrSerial & StrWorkSerial
        StrUser = StrUser & StrWork1

        StrMachineName = System.Environment.MachineName

        ' A registered user starting with roaming, in any case, swaps the machine name and auth
        ' code for fixed text. The key then depends only on the login, user and serial, and the
        ' changed StrAuthCode is also what the trial request sends.
        If StrUser.ToLower.StartsWith("roaming") Then
            StrMachineName = "SMMachine"
            StrAuthCode = "SMAuth"
        End If

        ' The parts are joined without separators. For example, machine PC1, login bob, user Ann,
        ' auth code ABCD and serial " 42 " give PC1bobAnnABCD42 as the text to hash.
        StrAuthorization = StrMachineName & System.Environment.UserName.ToLower & StrUser & StrAuthCode & Trim(StrSerial)
        StrCompiledUniqueTextInfo = StrAuthorization
        StrWork = GenerateKeyCode(StrCompiledUniqueTextInfo)
        ' The comparison is exact and case-sensitive, including the dashes FormatKeyCode inserts,
        ' so the stored key must be in that grouped form.
        If StrWork = StrKeyCode Then
            Return True
        Else
            'allow trial 
            Dim StrTrialFirm As String = ""
            Dim StrTrialName As String = ""
            Dim StrTrialEmail As String = ""
            StrTrialFirm = RegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\Tools\", "PlusTrialFirm", "")
            StrTrialName = RegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\Tools\", "PlusTrialName", "")
            StrTrialEmail = RegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\Tools\", "PlusTrialEmail", "")
            If StrTrialEmail <> "" And StrTrialName <> "" And StrTrialFirm <> "" Then
                'check start time of the trial
                Dim MyFileInfo As IO.FileInfo

                ' The file's last write time marks the trial start. When the file is missing, the
                ' Exists check below replaces the computed day count with 6, so the trial can go
                ' on.
                MyFileInfo = New IO.FileInfo(IO.Path.GetDirectoryName(Application.CommonAppDataPath) & "\pd.dat")
                Dim DtmDate As Date = MyFileInfo.LastWriteTime
                Dim Time As Date = DtmDate.AddDays(7)
                Dim IntDaysleft As Integer = 0
                Dim MyTimeSpan As TimeSpan = Time.Subtract(Now)
                ' TimeSpan.Days truncates toward zero. A file written 2.5 days ago gives 7 - 2.5 =
                ' 4.5, so 4 days left; one written 7.5 days ago gives -0.5, which truncates to 0.
                IntDaysleft = MyTimeSpan.Days
                If MyFileInfo.Exists = False Then
                    IntDaysleft = 6
                End If
                Dim BolTimeExpired As Boolean = False
                ' More than 7 days left means the timestamp is in the future, and fewer than 0
                ' means the week has passed. Only 0 to 7 go on to the server check.
                If IntDaysleft > 7 Then
                    BolTimeExpired = True
                Else
                    If IntDaysleft < 0 Then
                        BolTimeExpired = True
                    End If
                End If
                If BolTimeExpired = True Then
                    Return False
                End If
                'send request to validate trial
                Dim StrSentMessage As String
                Dim StrResults As String
                Dim StrWorkParams As String = System.Environment.MachineName & "|" & System.Environment.UserName.ToLower & "|" & StrAuthCode & "|" & StrTrialName & "|" & StrTrialFirm & "|" & StrTrialEmail
                ' The request is pipe-separated: product tag, Trial, machine, login, auth code,
                ' trial name, firm, email. Only an exact Trial reply, after CR and LF removal,
                ' grants access.
                StrSentMessage = "SynergyToolsPlus|Trial|" & StrWorkParams
                StrResults = SendMessage(StrSentMessage)
                StrResults = FilterCRLF(StrResults)
                If StrResults = "Trial" Then
                    Return True
                Else
                    Return False
                End If
            End If
            ' If any of the three trial values is empty, no trial is offered.
            Return False
        End If
    End Function
    ''' <summary>
    ''' Recomputes the expected key from LoadAuthCode's result and the KeyCode, Serial and
    ''' RegisteredUser values under HKCU\SOFTWARE\SYNERGY\Tools. It returns True only on an exact
    ''' match and has no trial fallback.
    ''' </summary>
    Public Function VerifyLicense() As Boolean
        Dim StrWork As String
        Dim StrKeyCode As String
        Dim StrAuthorization As String
        Dim StrCompiledUniqueTextInfo As String
        Dim StrMachineName As String
        Dim StrSerial As String
        Dim StrUser As String
        Dim StrWorkKey As String
        Dim StrWorkSerial As String
        Dim StrWork1 As String

        'load the auth code
        Call LoadAuthCode()

        StrKeyCode = ""
        StrSerial = ""
        StrUser = ""
        StrWorkKey = RegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\Tools\", "KeyCode", "")
        StrWorkSerial = RegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\Tools\", "Serial", "")
        StrWork1 = RegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SYNERGY\Tools\", "RegisteredUser", "")
        StrKeyCode = StrKeyCode & StrWorkKey
        StrSerial = StrSerial & StrWorkSerial
        StrUser = StrUser & StrWork1

        StrMachineName = System.Environment.MachineName

        If StrUser.ToLower.StartsWith("roaming") Then
            StrMachineName = "SMMachine"
            StrAuthCode = "SMAuth"
        End If

        StrAuthorization = StrMachineName & System.Environment.UserName.ToLower & StrUser & StrAuthCode & Trim(StrSerial)
        StrCompiledUniqueTextInfo = StrAuthorization
        StrWork = GenerateKeyCode(StrCompiledUniqueTextInfo)
        If StrWork = StrKeyCode Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function GenerateKeyCode(ByVal StrUniqueText As String) As String
        ' Return the key code.
        Dim hash As String = GenerateHash(StrUniqueText)
        ' The MD5 digest is 16 bytes, and its Base64 form is 24 characters ending in ==. Trimming
        ' the padding leaves 22 characters (176 bits), which Base32Enc turns into 36 symbols.
        ' Dropping the first leaves 35, which FormatKeyCode groups as eight blocks of four plus a
        ' final block of three.
        Dim base32 As String = Base32Enc(hash.TrimEnd(CType("=", Char))).Substring(1)
        Return FormatKeyCode(base32)
    End Function

    Public Function VerifyKeyCode(ByVal StrKeyCode As String) As Boolean
        Dim hash As String = GenerateHash(StrKeyCode)
        Dim base32 As String = Base32Enc(hash.TrimEnd(CType("=", Char))).Substring(1)
        If StrKeyCode = FormatKeyCode(base32) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' The text is hashed as UTF-16 bytes, so the same letters in another encoding would give a
    ''' different key.
    ''' </summary>
    Public Function GenerateHash(ByVal SourceText As String) As String
        ' Create an encoding object to ensure the encoding standard for the source text
        Dim Ue As New System.Text.UnicodeEncoding()
        ' Retrieve a byte array based on the source text
        Dim ByteSourceText() As Byte = Ue.GetBytes(SourceText)
        ' Instantiate an MD5 Provider object
        Dim Md5 As New System.Security.Cryptography.MD5CryptoServiceProvider()
        ' Compute the hash value from the source
        Dim ByteHash() As Byte = Md5.ComputeHash(ByteSourceText)
        ' And convert it to String format for return
        Return Convert.ToBase64String(ByteHash)
    End Function

    ''' <summary>
    ''' Emits one symbol per 5 bits, starting from the low end. Each pass maps the last character's
    ''' low 5 bits through the 32-symbol table, which has digits and letters but no I, O, Q or U. It
    ''' then shifts the whole string right 5 bits and prepends the symbol, so the output reads
    ''' most-significant first.
    ''' </summary>
    Public Function Base32Enc(ByVal StrIn As String) As String
        Dim StrWork As String
        Dim Bytecode As Byte
        Dim StrEncodedChar As String
        Dim IntB As Long
        Dim IntD As Long
        Dim StrConvertedText As String = ""
        Dim IntLen As Long
        Dim IntII As Long
        Const StrCharTable = "0123456789ABCDEFGHJKLMNPRSTVWXYZ"
        Dim FirstGroupCharacterLength As Char

        StrWork = StrIn

        'length of string x 8 bits, encoded in groups of 5 bits

        IntLen = Len(StrIn) * 8

        ' The symbol count is the bit count divided by 5, rounded up: 176 bits give 35 full groups
        ' plus one partial group, so 36 symbols.
        StrEncodeWork = Int(IntLen / 5)
        If IntLen Mod 5 <> 0 Then
            StrEncodeWork = StrEncodeWork + 1
        End If

        FirstGroupCharacterLength = ChrW(Len(StrIn))

        IntB = 0
        For IntD = 1 To StrEncodeWork
            ' And 31 keeps the low 5 bits of the character code, and +1 turns 0-31 into Mid's
            ' 1-based index. For example, A (65) gives 1, index 2, symbol "1".
            Bytecode = Microsoft.VisualBasic.Asc(Microsoft.VisualBasic.Mid$(StrWork, Len(StrWork), 1))
            IntII = CByte(Bytecode) And 31
            Bytecode = IntII + 1

            StrEncodedChar = Microsoft.VisualBasic.Mid$(StrCharTable, Bytecode, 1)
            StrWork = ShiftStrRight(StrWork, 5)
            StrConvertedText = String.Concat(StrEncodedChar, StrConvertedText)
        Next
        Base32Enc = StrConvertedText

    End Function
    Private StrEncodeWork As String
    ''' <summary>
    ''' Treats the string as a big-endian bit field of 8-bit characters and shifts it right by Bits,
    ''' filling with zero bits from the left, without changing the length. For example, AB (65, 66)
    ''' shifted by 5 gives characters 2 and 10, as 16706 / 32 = 522 = 2 * 256 + 10.
    ''' </summary>
    Public Function ShiftStrRight(ByVal StrIn As String, ByVal Bits As Long) As String
        Dim Pos As Long
        Dim HiMask As Byte
        Dim LoMask As Byte
        Dim Remainder As Byte
        Dim MergeByte As Byte
        Dim CarryByte As Byte
        Dim StrHold As Byte
        Dim Bytecode As Byte
        Dim NewString As String = ""
        Dim StrOut As String = ""
        Dim LenNewString As Integer
        Dim LenOf As Integer
        Dim ByteWork As Byte
        Pos = 1
        Dim LoopCount As Long
        Dim i As Long

        'logic is pretty simple, build a Mask for every bit, which is 2^((shift amount))-1
        LoopCount = Int(Bits / 8)
        Remainder = Bits Mod 8
        ' For Bits = 5, Remainder is 5: LoMask 224 keeps each byte's top 3 bits, which move down,
        ' and HiMask 31 keeps its low 5 bits, which carry into the next byte.
        LoMask = 255 - ((2 ^ Remainder) - 1)
        HiMask = Not LoMask
        ByteWork = ((2 ^ Remainder) - 1)

        LenOf = Len(StrIn)
        LenNewString = LenOf * 8
        NewString = StrIn

        ' When Bits is at least the string's total bit count, the result is the same number of
        ' Chr(0) characters.
        If LenNewString > Bits Then
            ' if the Loop Count is greater than 0 then shift out bytes first
            If LoopCount > 0 Then
                'trim off most remaining bytes 
                'merge in \0's for shift out bits
                NewString = Left$(NewString, LenOf - LoopCount)
                ' Whole-byte shifts drop characters from the right end and add the same number of
                ' Chr(0) on the left before the partial-bit pass.
                For i = 1 To LoopCount
                    NewString = Chr(0) & NewString
                Next i
                StrOut = NewString
            End If

            If Remainder > 0 Then
                StrOut = ""
                ' Works from the last character to the first. Each output byte combines this
                ' byte's low bits, moved to the top, with the next byte's high bits, moved down;
                ' the first character's high bits become the leading byte.
                For Pos = Len(NewString) To 1 Step -1
                    Bytecode = Microsoft.VisualBasic.Asc(Microsoft.VisualBasic.Mid$(NewString, Pos, 1))
                    MergeByte = CByte(Bytecode) And LoMask
                    ' Masking with LoMask first leaves a multiple of 2^Remainder, so the division
                    ' is exact and nothing is rounded when the result is stored in a Byte.
                    MergeByte = MergeByte / (2 ^ Remainder)
                    StrHold = CByte(Bytecode) And HiMask
                    StrHold = StrHold * (2 ^ (8 - Remainder))
                    If Pos = Len(NewString) Then
                        'initialize for first position
                        'ignore string hold since its the first time thru
                        CarryByte = MergeByte
                    Else
                        Bytecode = StrHold Or CarryByte
                        CarryByte = MergeByte
                        StrOut = Microsoft.VisualBasic.Chr(Bytecode) & StrOut
                    End If
                Next
                StrOut = Microsoft.VisualBasic.Chr(CarryByte) & StrOut
            End If
        Else
            'quite simply - if more bits are shifted than there are characters total then blank
            For i = 1 To LenOf
                StrOut = StrOut & Microsoft.VisualBasic.Chr(0)
            Next
        End If

        ShiftStrRight = StrOut
    End Function

    ''' <summary>
    ''' Splits the text into GrpLen-character groups joined by dashes, with any leftover characters
    ''' as a shorter last group. For example, 10 characters with GrpLen 4 give XXXX-XXXX-XX.
    ''' </summary>
    Public Function FormatKeyCode(ByVal StrIn As String, Optional ByVal GrpLen As Long = 4) As String
        Dim i As Long
        Dim CharStart As Long
        Dim StrWork As String
        Dim StrFormated As String = ""
        Dim RefLen As Long
        Dim GrpCount As Integer
        Dim GrpRemainder As Integer

        RefLen = Len(StrIn)
        GrpCount = Int(RefLen / GrpLen)
        GrpRemainder = RefLen Mod GrpLen

        For i = 0 To GrpCount - 1
            CharStart = (i * GrpLen) + 1
            StrWork = Mid(StrIn, CharStart, GrpLen)
            If i > 0 Then
                StrFormated = StrFormated & "-" & StrWork
            Else
                StrFormated = StrFormated & StrWork
            End If
        Next
        If GrpRemainder > 0 Then
            StrFormated = StrFormated & "-" & Right(StrIn, GrpRemainder)
        End If

        Return StrFormated
    End Function
    ''' <summary>
    ''' Reduces the C: volume serial and the machine name plus lower-case login to letters A-Z, then
    ''' merges the two strings position by position into StrAuthCode. The result therefore changes
    ''' if the volume, machine or login changes.
    ''' </summary>
    Public Sub LoadAuthCode()
        'the authcode needs to be unique to the lawfirm and to the PC
        Dim StrHWID16 As String
        Dim StrLF16 As String
        Dim StrHardwareID As String
        Dim StrLawfirmID As String

        'Retrieve the hardwareID - this can't be changed easily by a network manager for this software
        ' so vary important that this is included in the unique id string for this application
        ' get the primary drive id 
        StrHardwareID = GetHardwareUniqueID()

        ' combine the machine name and the account name
        ' this is unique to this account name and is controllable by the admin
        StrLawfirmID = System.Environment.MachineName & System.Environment.UserName.ToLower()

        'Now divide this up into 16 groups and build a new string 16 bytes long
        StrHWID16 = DivideHardwareIDInto16(StrHardwareID)
        StrLF16 = DivideLawfirmIDInto16(StrLawfirmID)

        ' now merge these together into a single unique ID
        StrAuthCode = CombineAndDivideHLInto16(StrHWID16, StrLF16)
    End Sub
    ''' <summary>
    ''' Queries WMI for the C: volume serial and returns it written three times in a row. If several
    ''' objects come back, the last one wins; if none do, the function returns Nothing.
    ''' </summary>
    Public Function GetHardwareUniqueID() As String
        Dim strWork As String
        Dim item As ManagementObject
        Dim ident As ManagementObjectCollection
        Dim query As New ManagementObjectSearcher("Select Volumeserialnumber from Win32_LogicalDisk where DeviceID='C:'")
        Dim strIDb As String
        ident = query.Get

        For Each item In ident
            strWork = item("Volumeserialnumber")
            strIDb = String.Format("{0}", strWork)
            GetHardwareUniqueID = strIDb & strIDb & strIDb
        Next
    End Function
    Public Function DivideHardwareIDInto16(ByVal StrHardwareID As Object) As String
        Dim IntHWID As Integer
        Dim SBO As String
        Dim IntTotalIDLength As Integer
        Dim IntHWIDSplitInto As Integer
        Dim IntSegmentSum As Integer
        Dim IntWorkHEX As Integer
        Dim SBOM As Integer

        IntTotalIDLength = Len(StrHardwareID)
        ' Assigning the division to an Integer rounds it: a 24-character input gives 1.5, which
        ' rounds to 2, so a letter is emitted after every second character, 12 letters in all.
        IntHWIDSplitInto = IntTotalIDLength / 16
        SBOM = 1
        For IntHWID = 1 To IntTotalIDLength
            ' IntSegmentSum is never reset, so each emitted letter comes from the running total of
            ' all codes read so far, divided by the group size.
            IntSegmentSum = IntSegmentSum + Asc(Mid(CStr(StrHardwareID), IntHWID, 1))
            SBOM = SBOM + 1
            If SBOM > IntHWIDSplitInto Then
                IntWorkHEX = (IntSegmentSum / IntHWIDSplitInto)
                ' Values above 90 drop by 20 and values below 65 rise by 20 until they fall in
                ' 65-90 (A-Z). That span is 26 wide, so the loops always end; for example, 100
                ' becomes 80 (P).
                While IntWorkHEX > 90
                    IntWorkHEX = IntWorkHEX - 20
                End While
                While IntWorkHEX < 65
                    IntWorkHEX = IntWorkHEX + 20
                End While
                SBO = SBO & Chr(IntWorkHEX)
                SBOM = 1
            End If
        Next
        DivideHardwareIDInto16 = SBO
    End Function
    Public Function DivideLawfirmIDInto16(ByVal StrLawfirmID As Object) As String
        Dim IntLFID As Integer
        Dim SBO As String
        Dim IntTotalIDLength As Integer
        Dim decLawfirmIDSplitInto As Decimal
        Dim IntSegmentSum As Integer
        Dim IntWorkHEX As Integer
        Dim SBOM As Integer

        IntTotalIDLength = Len(StrLawfirmID)
        ' The group size is a third of the length and kept as a Decimal, so a 10-character input
        ' emits after characters 3, 6 and 9, and the 10th adds to the sum without producing a
        ' letter.
        decLawfirmIDSplitInto = (IntTotalIDLength / 3)
        If decLawfirmIDSplitInto = 0 Then decLawfirmIDSplitInto = 0.5D
        SBOM = 1
        For IntLFID = 1 To IntTotalIDLength
            IntSegmentSum = IntSegmentSum + Asc(Mid(CStr(StrLawfirmID), IntLFID, 1))
            SBOM = SBOM + 1
            If SBOM > decLawfirmIDSplitInto Then
                ' As with the hardware string, the sum accumulates across groups, and
                ' Convert.ToInt32 rounds the quotient before the fold into A-Z.
                IntWorkHEX = Convert.ToInt32(IntSegmentSum / decLawfirmIDSplitInto)
                While IntWorkHEX > 90
                    IntWorkHEX = IntWorkHEX - 20
                End While
                While IntWorkHEX < 65
                    IntWorkHEX = IntWorkHEX + 20
                End While
                SBO = SBO & Chr(IntWorkHEX)
                SBOM = 1
            End If
        Next
        DivideLawfirmIDInto16 = SBO
    End Function
    Public Function CombineAndDivideHLInto16(ByVal StrHardware16 As String, ByVal StrLawfirm16 As String) As String
        Dim StrWork As String
        Dim IntHWChar As Integer
        Dim IntLFChar As Integer
        Dim IntLHLembeded As Integer
        Dim intWork As Integer
        Dim intAA As Integer

        intWork = 1
        ' The output has one letter per hardware character. Each is that character's code plus
        ' half the lawfirm code at the same position, or 0 once the lawfirm string runs out,
        ' folded into A-Z. For example, A (65) with B (66) gives 98, which becomes 78 (N).
        For IntHWChar = 1 To Len(StrHardware16)
            intAA = Asc(Mid(StrHardware16, IntHWChar, 1))
            intWork = Len(StrLawfirm16)
            If intWork >= IntHWChar Then IntLFChar = Asc(Mid(StrLawfirm16, IntHWChar, 1)) Else IntLFChar = 0
            ' The half can be fractional; assigning the sum to an Integer rounds it, so 65 + 67 /
            ' 2 = 98.5 becomes 98.
            IntLHLembeded = intAA + (IntLFChar / 2)
            While IntLHLembeded > 90
                IntLHLembeded = IntLHLembeded - 20
            End While
            While IntLHLembeded < 65
                IntLHLembeded = IntLHLembeded + 20
            End While
            StrWork = Chr(IntLHLembeded)
            CombineAndDivideHLInto16 = CombineAndDivideHLInto16 & StrWork
        Next
    End Function
End Module
