Imports System.IO
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
''' <summary>
''' fsetupsignature and frmGrabScreen each hold at most one instance of their form.
''' </summary>
Module stcommon
    Public fnotes As notes
    Public scansitems() As String
    Public fmain As synergytoolsmain
    Public fnewversion As NewVersion
    Public fdefaultpaths As defaultpaths
    Public fscanspath As scanspath
    Public fscans As scans
    Public MSWordVersion As String = ""
    Public fsetupsignature As setupsignature
    Public frmGrabScreen As GrabScreen
    Public StrDefaultSynergyPath As String
    Public StrScansPath As String
    Public fnumberpdfpages As Number_Document_Pages
    Public MyDocMergeFilesName As MergeFilesName

    ''' <summary>
    ''' Sets both the creation time and the last-write time. A missing file or denied access is
    ''' ignored without notice.
    ''' </summary>
    Public Sub SetDateOnFile(ByVal dtNewDate As Date, ByVal StrFileToSet As String)
        Try
            Dim myFi As FileInfo
            myFi = New FileInfo(StrFileToSet)
            myFi.CreationTime = dtNewDate
            myFi.LastWriteTime = dtNewDate
            myFi.Refresh()
            myFi = Nothing
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The popup is non-modal, so this returns at once.
    ''' </summary>
    Public Sub MyMessagePopup(ByVal StrMessage As String)
        Dim fmessage As New MessagePopup
        fmessage.message.Text = StrMessage
        fmessage.Show()
        fmessage.Activate()
    End Sub
    ''' <summary>
    ''' Process.Start opens the path through its shell association. Pass True to suppress the error
    ''' box.
    ''' </summary>
    Public Sub OpenExternalApplication(ByVal StrPathFilename As String, Optional ByVal BolNoErrorMsg As Boolean = False)
        Try
            System.Diagnostics.Process.Start(StrPathFilename)
        Catch ex As Exception
            If BolNoErrorMsg = False Then
                MsgBox(ex.Message)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same behaviour as OpenExternalApplication.
    ''' </summary>
    Public Sub OpenFile(ByVal StrPathFilename As String, Optional ByVal BolNoErrorMsg As Boolean = False)
        Try
            System.Diagnostics.Process.Start(StrPathFilename)
        Catch ex As Exception
            If BolNoErrorMsg = False Then
                MsgBox(ex.Message)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only after the value is written, and creates the subkey if it is missing. A
    ''' hive not listed below leaves objParentKey Nothing, so CreateSubKey throws and the result is
    ''' False.
    ''' </summary>
    Public Function WriteToRegistry(ByVal ParentKeyHive As Microsoft.Win32.RegistryHive, ByVal SubKeyName As String, ByVal ValueName As String, ByVal Value As Object) As Boolean
        Try
            Dim objParentKey As Microsoft.Win32.RegistryKey = Nothing

            'DetermineParentKey passed value and return proper key
            Select Case ParentKeyHive
                Case Microsoft.Win32.RegistryHive.ClassesRoot
                    objParentKey = Microsoft.Win32.Registry.ClassesRoot
                Case Microsoft.Win32.RegistryHive.CurrentConfig
                    objParentKey = Microsoft.Win32.Registry.CurrentConfig
                Case Microsoft.Win32.RegistryHive.CurrentUser
                    objParentKey = Microsoft.Win32.Registry.CurrentUser
                Case Microsoft.Win32.RegistryHive.DynData
                    objParentKey = Microsoft.Win32.Registry.DynData
                Case Microsoft.Win32.RegistryHive.LocalMachine
                    objParentKey = Microsoft.Win32.Registry.LocalMachine
                Case Microsoft.Win32.RegistryHive.PerformanceData
                    objParentKey = Microsoft.Win32.Registry.PerformanceData
                Case Microsoft.Win32.RegistryHive.Users
                    objParentKey = Microsoft.Win32.Registry.Users
            End Select

            Dim objSubKey As Microsoft.Win32.RegistryKey

            'Try to open SubKey
            If objParentKey Is Nothing Then
                objSubKey = Nothing
            Else
                ' Opened writable because SetValue on a read-only key throws.
                objSubKey = objParentKey.OpenSubKey(SubKeyName, True) 'Try to open Subkey
            End If

            If objSubKey Is Nothing Then ' If objSubkey is nothing
                objSubKey = objParentKey.CreateSubKey(SubKeyName) 'Try to create subkey
            End If

            objSubKey.SetValue(ValueName, Value) 'Write Value
            objSubKey.Close()

            Return True 'Everything seemed to work out

        Catch ex As Exception
            Return False 'Caught an exception, return false
        End Try
    End Function
    ''' <summary>
    ''' A missing key, a missing value or an exception all return Nothing or "", which VB's = treats
    ''' as equal to "". ErrInfo is not cleared on entry, and the not-found text is set only while it
    ''' is empty.
    ''' </summary>
    Public Function RegValue(ByVal Hive As Microsoft.Win32.RegistryHive, ByVal Key As String, ByVal ValueName As String, Optional ByRef ErrInfo As String = "") As String
        Dim RootKey As RegistryKey
        ' An unlisted hive leaves RootKey Nothing, and the OpenSubKey call then throws inside the
        ' Try.
        Select Case Hive
            Case RegistryHive.ClassesRoot : RootKey = Registry.ClassesRoot
            Case RegistryHive.CurrentConfig : RootKey = Registry.CurrentConfig
            Case RegistryHive.CurrentUser : RootKey = Registry.CurrentUser
            Case RegistryHive.PerformanceData : RootKey = Registry.PerformanceData
            Case RegistryHive.LocalMachine : RootKey = Registry.LocalMachine
            Case RegistryHive.Users : RootKey = Registry.Users
            Case RegistryHive.DynData : RootKey = Registry.DynData
        End Select
        Try
            Using aKey As RegistryKey = RootKey.OpenSubKey(Key)
                If Not aKey Is Nothing Then
                    Return CStr(aKey.GetValue(ValueName))
                End If
            End Using
        Catch ex As Exception
            ErrInfo = ex.Message
        Finally
            If ErrInfo = "" And RegValue = "" Then
                ErrInfo = "No value found for requested registry key"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Every call starts a Word instance through COM and then quits it, so it is slow and needs
    ''' Word installed. Versions not listed, including anything after 16.0, return "Not able to
    ''' get".
    ''' </summary>
    Public Function GetMSWordVersion() As String
        Dim wordapp As New Microsoft.Office.Interop.Word.Application
        Dim StrVersionNumber As String
        Dim StrVersionName As String
        StrVersionNumber = wordapp.Version
        Select Case StrVersionNumber
            Case "7.0"
                StrVersionName = "95"
            Case "8.0"
                StrVersionName = "97"
            Case "9.0"
                StrVersionName = "2000"
            Case "10.0"
                StrVersionName = "2002"
            Case "11.0"
                StrVersionName = "2003"
            Case "12.0"
                StrVersionName = "2007"
            Case "14.0"
                StrVersionName = "2010"
            Case "15.0"
                StrVersionName = "2013"
            Case "16.0"
                StrVersionName = "2016"
            Case Else
                StrVersionName = "Not able to get"
        End Select
        ' Quit ends the Word instance that this call started.
        wordapp.Quit()
        wordapp = Nothing
        Return StrVersionName
    End Function
    ''' <summary>
    ''' Returns a free file name without its path. Example: C:\a\report.pdf and report (1).pdf both
    ''' exist, so it returns "report (2).pdf". If the input is free it comes back unchanged. Once k
    ''' reaches 100 it returns "", so "(100)" is never offered.
    ''' </summary>
    Public Function FilenameExistsIncrement(ByVal StrPathFilenameToCheck As String) As String
        Dim myFi As New FileInfo(StrPathFilenameToCheck)
        Dim strFilename As String = myFi.Name
        ' The base name keeps every dot but the extension's, so "a.b.txt" gives "a.b (1).txt".
        Dim strBaseName As String = Path.GetFileNameWithoutExtension(strFilename)
        Dim strExt As String = myFi.Extension
        Dim strPath As String = myFi.DirectoryName
        Dim k As Integer = 0
        Dim strNewFilename As String = strFilename
        Dim StrPathFilename As String = StrPathFilenameToCheck
        Do While File.Exists(StrPathFilename) And k < 100
            k = k + 1
            strNewFilename = strBaseName & " (" & k.ToString & ")" & strExt
            StrPathFilename = strPath & "\" & strNewFilename
        Loop
        If k < 100 Then
            'found one that doesn't exist so return it with no path
            Return strNewFilename
        Else
            'Did not find an open one so return no path means error
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Returns the text before the first dot, or the whole input when there is no dot. Example:
    ''' ".hidden" returns "".
    ''' </summary>
    Public Function GetTrueFilename(ByVal StrFilename As String) As String
        Dim strReturnFilename As String = StrFilename
        Dim intLocationDot As Integer
        intLocationDot = InStr(StrFilename, ".")
        If intLocationDot > 0 Then
            strReturnFilename = Left(StrFilename, intLocationDot - 1)
        End If
        Return strReturnFilename
    End Function

    'Returns a Globally Unique Identifier.
    Public Function getGUID() As String
        ' The default GUID text has 36 characters, and the braces bring it to 38.
        Return "{" & Guid.NewGuid().ToString() & "}"
    End Function
    ''' <summary>
    ''' Deletes only the files directly inside the folder. A file that cannot be deleted is passed
    ''' over. Dir without attributes skips hidden and system files, and Directory.Delete is not
    ''' recursive, so any leftover entry makes the folder delete fail silently.
    ''' </summary>
    Public Sub DeleteDirectoryAndFilesInIt(ByVal StrDirToDelete As String)
        Dim StrFoundFile As String = ""
        'get all the files in the directory
        StrFoundFile = Dir(StrDirToDelete & "\" & "*.*")
        Do While StrFoundFile <> "" ' Start the loop.
            Try
                File.Delete(StrDirToDelete & "\" & StrFoundFile)
                System.Threading.Thread.Sleep(200)
            Catch ex As Exception
                System.Threading.Thread.Sleep(200)
            End Try
            StrFoundFile = Dir()     ' Get next entry.
        Loop
        Try
            IO.Directory.Delete(StrDirToDelete)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same search as FilenameExistsIncrement but returns the full path. Example: C:\a\report
    ''' (1).pdf.
    ''' </summary>
    Public Function PathFilenameExistsIncrement(ByVal StrPathFilenameToCheck As String) As String
        Dim myFi As New FileInfo(StrPathFilenameToCheck)
        Dim strFilename As String = myFi.Name
        Dim strBaseName As String = Path.GetFileNameWithoutExtension(strFilename)
        Dim strExt As String = myFi.Extension
        Dim strPath As String = myFi.DirectoryName
        Dim k As Integer = 0
        Dim strNewFilename As String = strFilename
        Dim StrPathFilename As String = StrPathFilenameToCheck
        Do While File.Exists(StrPathFilename) And k < 100
            k = k + 1
            strNewFilename = strBaseName & " (" & k.ToString & ")" & strExt
            StrPathFilename = strPath & "\" & strNewFilename
        Loop
        If k < 100 Then
            'found one that doesn't exist so return it with no path
            Return StrPathFilename
        Else
            'Did not find an open one so return no path means error
            Return ""
        End If
    End Function

End Module
