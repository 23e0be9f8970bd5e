' Stands in for Microsoft.Office.Interop.Word, the automation library of Microsoft Word (a host
' program). This is a plain stand-in, not Word: Documents.Open keeps the file's path; SaveAs2 with
' wdFormatPDF converts that file with LibreOffice (soffice --headless --convert-to pdf, with its own
' profile under the temp folder); SaveAs copies the kept file to the path; Compare hands the
' comparison to LibreOffice through wordcompare.py (Debian's python3-uno), whose result, a Word
' document with tracked changes, becomes the document's file.
' Paths may come with Windows backslashes; they are turned into "/" before any file or soffice use.

Namespace Microsoft.Office.Interop.Word

    Public Enum WdSaveFormat
        wdFormatPDF = 17
    End Enum

    Public Enum WdCompareTarget
        wdCompareTargetCurrent = 1
    End Enum

    Public Enum WdWindowState
        wdWindowStateNormal = 0
        wdWindowStateMaximize = 1
    End Enum

    ''' <summary>The host program. Holds the open documents; nothing is shown on screen.</summary>
    Public Class Application

        Private ReadOnly _documents As Documents

        Public Sub New()
            _documents = New Documents(Me)
        End Sub

        ''' <summary>The version this stand-in reports (the number Word 2013 gives).</summary>
        Public ReadOnly Property Version As String
            Get
                Return "15.0"
            End Get
        End Property

        Public ReadOnly Property Documents As Documents
            Get
                Return _documents
            End Get
        End Property

        ''' <summary>The document opened last and still open; with none open it throws, as Word does.</summary>
        Public ReadOnly Property ActiveDocument As Document
            Get
                Dim doc As Document = _documents.Active
                If doc Is Nothing Then
                    Throw New InvalidOperationException("This command is not available because no document is open.")
                End If
                Return doc
            End Get
        End Property

        Public Property Visible As Boolean

        Public Property WindowState As WdWindowState = WdWindowState.wdWindowStateNormal

        ''' <summary>Would bring Word's window to the front; there is no window here.</summary>
        Public Sub ShowMe()
        End Sub

        ''' <summary>Closes every open document.</summary>
        Public Sub Quit()
            _documents.CloseAll()
        End Sub

    End Class

    ''' <summary>The open documents of one Application.</summary>
    Public Class Documents

        Private ReadOnly _app As Application
        Private ReadOnly _open As New List(Of Document)

        Friend Sub New(app As Application)
            _app = app
        End Sub

        ''' <summary>
        ''' Opens (keeps) the file. The other fifteen arguments of Word's Open are accepted and
        ''' not used. A missing file throws, as in Word.
        ''' </summary>
        Public Function Open(FileName As Object,
                             Optional ConfirmConversions As Object = Nothing,
                             Optional [ReadOnly] As Object = Nothing,
                             Optional AddToRecentFiles As Object = Nothing,
                             Optional PasswordDocument As Object = Nothing,
                             Optional PasswordTemplate As Object = Nothing,
                             Optional Revert As Object = Nothing,
                             Optional WritePasswordDocument As Object = Nothing,
                             Optional WritePasswordTemplate As Object = Nothing,
                             Optional Format As Object = Nothing,
                             Optional Encoding As Object = Nothing,
                             Optional Visible As Object = Nothing,
                             Optional OpenAndRepair As Object = Nothing,
                             Optional DocumentDirection As Object = Nothing,
                             Optional NoEncodingDialog As Object = Nothing,
                             Optional XMLTransform As Object = Nothing) As Document
            If FileName Is Nothing OrElse TypeOf FileName Is System.Reflection.Missing Then
                Throw New ArgumentNullException("FileName")
            End If
            Dim path As String = HostPaths.Normalise(CStr(FileName))
            ' Without MONO_IOMAP a caller's backslash path names a file with "\" in its name.
            If Not System.IO.File.Exists(path) AndAlso System.IO.File.Exists(CStr(FileName)) Then path = CStr(FileName)
            If Not System.IO.File.Exists(path) Then
                Throw New System.IO.FileNotFoundException("Word could not find the file.", path)
            End If
            Dim doc As New Document(Me, System.IO.Path.GetFullPath(path))
            _open.Add(doc)
            Return doc
        End Function

        Friend ReadOnly Property Active As Document
            Get
                If _open.Count = 0 Then Return Nothing
                Return _open(_open.Count - 1)
            End Get
        End Property

        Friend Sub Remove(doc As Document)
            _open.Remove(doc)
        End Sub

        Friend Sub CloseAll()
            For Each doc As Document In _open.ToArray()
                doc.Close()
            Next
        End Sub

    End Class

    ''' <summary>An open document: the path of the file it was opened from (or last saved to).</summary>
    Public Class Document

        Private ReadOnly _owner As Documents
        Private _path As String
        Private _closed As Boolean

        Friend Sub New(owner As Documents, path As String)
            _owner = owner
            _path = path
        End Sub

        Public Property TrackRevisions As Boolean
        Public Property ShowRevisions As Boolean
        Public Property PrintRevisions As Boolean

        ''' <summary>
        ''' With wdFormatPDF, writes the document as a PDF at FileName through LibreOffice; with no
        ''' format, copies the document there as SaveAs does. Other formats are not rebuilt.
        ''' </summary>
        Public Sub SaveAs2(FileName As Object, Optional FileFormat As Object = Nothing)
            CheckOpen()
            Dim target As String = TargetPath(FileName)
            If FileFormat Is Nothing OrElse TypeOf FileFormat Is System.Reflection.Missing Then
                CopyTo(target)
            ElseIf CInt(FileFormat) = WdSaveFormat.wdFormatPDF Then
                HostPaths.ConvertToPdf(_path, target)
            Else
                Throw New NotSupportedException("Only wdFormatPDF is rebuilt here (format " & CInt(FileFormat) & ").")
            End If
        End Sub

        ''' <summary>Writes the open document to FileName (a copy of its file); it is then the document's file.</summary>
        Public Sub SaveAs(FileName As Object)
            CheckOpen()
            CopyTo(TargetPath(FileName))
        End Sub

        ''' <summary>Turns the open document into its comparison with the revised document Name: the
        ''' differences are marked as tracked changes (the other arguments are accepted and not used).</summary>
        Public Sub Compare(Name As String,
                           Optional AuthorName As Object = Nothing,
                           Optional CompareTarget As Object = Nothing,
                           Optional DetectFormatChanges As Object = Nothing,
                           Optional IgnoreAllComparisonWarnings As Object = Nothing,
                           Optional AddToRecentFiles As Object = Nothing,
                           Optional RemovePersonalInformation As Object = Nothing,
                           Optional RemoveDateAndTime As Object = Nothing)
            CheckOpen()
            Dim result As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "wordcompare-" & Guid.NewGuid().ToString("N") & ".docx")
            HostPaths.CompareDocuments(_path, TargetPath(Name), result)
            _path = result
        End Sub

        Public Sub Close()
            If Not _closed Then
                _closed = True
                _owner.Remove(Me)
            End If
        End Sub

        Private Sub CheckOpen()
            If _closed Then
                Throw New InvalidOperationException("The document has been closed.")
            End If
        End Sub

        Private Shared Function TargetPath(FileName As Object) As String
            If FileName Is Nothing OrElse TypeOf FileName Is System.Reflection.Missing Then
                Throw New ArgumentNullException("FileName")
            End If
            Return System.IO.Path.GetFullPath(HostPaths.Normalise(CStr(FileName)))
        End Function

        Private Sub CopyTo(target As String)
            If Not String.Equals(target, _path, StringComparison.Ordinal) Then
                System.IO.File.Copy(_path, target, True)
                _path = target
            End If
        End Sub

    End Class

    ''' <summary>Path clean-up and the LibreOffice calls behind SaveAs2 and Compare.</summary>
    Friend NotInheritable Class HostPaths

        Private Const ConvertTimeoutMs As Integer = 180000

        Private Sub New()
        End Sub

        Friend Shared Function Normalise(path As String) As String
            Return path.Replace("\"c, "/"c)
        End Function

        ''' <summary>
        ''' Converts source to PDF into a fresh folder under the temp folder, with a profile of its
        ''' own there (so several conversions never share one), then moves the PDF to target.
        ''' </summary>
        Friend Shared Sub ConvertToPdf(source As String, target As String)
            Dim work As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "wordstandin-" & Guid.NewGuid().ToString("N"))
            Dim outDir As String = System.IO.Path.Combine(work, "out")
            Dim profile As String = System.IO.Path.Combine(work, "profile")
            System.IO.Directory.CreateDirectory(outDir)
            Try
                Dim output As String = Run("soffice", Quote("-env:UserInstallation=" & New Uri(profile).AbsoluteUri) &
                                           " --headless --norestore --convert-to pdf --outdir " & Quote(outDir) &
                                           " " & Quote(source), "converting " & source)
                Dim made As String = System.IO.Path.Combine(outDir, System.IO.Path.GetFileNameWithoutExtension(source) & ".pdf")
                If Not System.IO.File.Exists(made) Then
                    Dim pdfs As String() = System.IO.Directory.GetFiles(outDir, "*.pdf")
                    If pdfs.Length = 0 Then
                        Throw New System.IO.IOException("LibreOffice made no PDF from " & source & ": " & output)
                    End If
                    made = pdfs(0)
                End If
                Dim targetDir As String = System.IO.Path.GetDirectoryName(target)
                If Not String.IsNullOrEmpty(targetDir) AndAlso Not System.IO.Directory.Exists(targetDir) Then
                    Throw New System.IO.DirectoryNotFoundException("The folder of " & target & " does not exist.")
                End If
                If System.IO.File.Exists(target) Then System.IO.File.Delete(target)
                System.IO.File.Move(made, target)
            Finally
                Try
                    System.IO.Directory.Delete(work, True)
                Catch
                End Try
            End Try
        End Sub

        ''' <summary>
        ''' Writes to result the comparison of original with revised, made by LibreOffice through
        ''' wordcompare.py, which ships beside this library in the program's folder. python3-uno serves Debian's own python3, so that one runs it.
        ''' </summary>
        Friend Shared Sub CompareDocuments(original As String, revised As String, result As String)
            Dim helper As String = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "wordcompare.py")
            Dim output As String = Run("/usr/bin/python3", Quote(helper) & " " & Quote(original) & " " & Quote(revised) & " " & Quote(result),
                                       "comparing " & original & " with " & revised)
            If Not System.IO.File.Exists(result) Then
                Throw New System.IO.IOException("LibreOffice made no comparison of " & original & " with " & revised & ": " & output)
            End If
        End Sub

        ''' <summary>Runs a program to its end and gives what it wrote; one that cannot be started or
        ''' does not end in time throws.</summary>
        Private Shared Function Run(program As String, arguments As String, what As String) As String
            Dim psi As New System.Diagnostics.ProcessStartInfo(program, arguments)
            psi.UseShellExecute = False
            psi.CreateNoWindow = True
            psi.RedirectStandardOutput = True
            psi.RedirectStandardError = True
            Dim output As New System.Text.StringBuilder()
            Using proc As New System.Diagnostics.Process()
                proc.StartInfo = psi
                AddHandler proc.OutputDataReceived, Sub(s, e) If e.Data IsNot Nothing Then SyncLock output : output.AppendLine(e.Data) : End SyncLock
                AddHandler proc.ErrorDataReceived, Sub(s, e) If e.Data IsNot Nothing Then SyncLock output : output.AppendLine(e.Data) : End SyncLock
                Try
                    proc.Start()
                Catch ex As System.ComponentModel.Win32Exception
                    Throw New InvalidOperationException(program & " could not be started: " & ex.Message, ex)
                End Try
                proc.BeginOutputReadLine()
                proc.BeginErrorReadLine()
                If Not proc.WaitForExit(ConvertTimeoutMs) Then
                    Try
                        proc.Kill()
                    Catch
                    End Try
                    Throw New TimeoutException("LibreOffice did not finish " & what & " within " & (ConvertTimeoutMs \ 1000) & " s.")
                End If
                proc.WaitForExit()
            End Using
            Return output.ToString().Trim()
        End Function

        ' Mono splits the argument string as a shell does: double quotes, with \ " $ ` escaped.
        Private Shared Function Quote(arg As String) As String
            Dim sb As New System.Text.StringBuilder("""")
            For Each c As Char In arg
                If c = """"c OrElse c = "\"c OrElse c = "$"c OrElse c = "`"c Then sb.Append("\"c)
                sb.Append(c)
            Next
            sb.Append(""""c)
            Return sb.ToString()
        End Function

    End Class

End Namespace
