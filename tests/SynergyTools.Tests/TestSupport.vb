Imports System.Reflection
Imports Microsoft.Win32
Imports LogicNP.FileViewControl

<Assembly: Global.Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a fresh folder, the main window as the program opens it behind the
''' licence gate, a user's clicks on the file list, and answers to the program's message boxes.
''' </summary>
Module TestSupport
    ''' <summary>
    ''' The texts of message boxes answered by Answer, cleared at the start of each Answer call.
    ''' </summary>
    Public ReadOnly Messages As New List(Of String)

    Public Function NewFolder() As String
        ' A new GUID in N format (32 hex digits, no hyphens) gives each call its own empty folder
        ' under the temp path.
        Dim StrFolder As String = Path.Combine(Path.GetTempPath(), "sttest-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(StrFolder)
        Return StrFolder
    End Function

    ''' <summary>
    ''' Writes StrText, "x" by default, so the file is never empty, and returns the full path for
    ''' the caller.
    ''' </summary>
    Public Function MakeFile(StrFolder As String, StrName As String, Optional StrText As String = "x") As String
        Dim StrPath As String = Path.Combine(StrFolder, StrName)
        File.WriteAllText(StrPath, StrText)
        Return StrPath
    End Function

    Public Sub SetTool(StrName As String, StrValue As String)
        ' CreateSubKey opens the key or creates it when missing, so SetTool works on a clean
        ' registry.
        Registry.CurrentUser.CreateSubKey("SOFTWARE\SYNERGY\Tools\").SetValue(StrName, StrValue)
    End Sub

    ''' <summary>
    ''' Returns Nothing when the key does not exist; StrKey lets callers read keys other than Tools,
    ''' such as SIGNATURE.
    ''' </summary>
    Public Function GetTool(StrName As String, Optional StrKey As String = "SOFTWARE\SYNERGY\Tools\") As String
        Dim Key As RegistryKey = Registry.CurrentUser.OpenSubKey(StrKey)
        Return If(Key Is Nothing, Nothing, CStr(Key.GetValue(StrName)))
    End Function

    ''' <summary>The main window loaded on a home folder, as the tray program opens it.</summary>
    Public Function OpenMain(StrHome As String, Optional BolPlus As Boolean = False) As synergytoolsmain
        ' Both paths are stored with a trailing backslash, the form the settings tests expect to
        ' read back.
        SetTool("DefaultPath", StrHome & "\")
        SetTool("ScansPath", StrHome & "\")
        SetTool("ViewerRegistered", "True")
        Dim f As New synergytoolsmain()
        f.Show()
        Pump()
        ' The licence flag is set only after the first load, then RefreshPlusLicense and a second
        ' Show apply it to the open window.
        BolPlusVersion = BolPlus
        f.RefreshPlusLicense()
        f.Show()
        Pump()
        Return f
    End Function

    Public Sub Pump(Optional IntMs As Integer = 100)
        ' Runs the message loop for at least IntMs, in passes about 10 ms apart; the default 100
        ' gives roughly ten passes, and the body runs once even for 0.
        Dim Until As Date = Now.AddMilliseconds(IntMs)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < Until
    End Sub

    Public Sub CallPrivate(o As Object, StrName As String, ParamArray Args() As Object)
        ' Finds a non-public instance method by name alone, so an overloaded name raises
        ' AmbiguousMatchException and a missing one leaves Invoke on Nothing.
        o.GetType().GetMethod(StrName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, Args)
    End Sub

    Public Function Item(fv As FileView, StrName As String) As ListItem
        ' Compares file names only, taking the first match; First throws when no item has that
        ' name.
        Return fv.Items.First(Function(i) Path.GetFileName(i.Path) = StrName)
    End Function

    ''' <summary>A user's click (ctrl-click when BolAdd) on the named item.</summary>
    Public Sub ClickItem(fv As FileView, StrName As String, Optional BolAdd As Boolean = False)
        ' ToList copies the selection so clearing Selected does not change the collection being
        ' walked.
        If Not BolAdd Then fv.SelectedItems.ToList().ForEach(Sub(i) i.Selected = False)
        Dim li As ListItem = Item(fv, StrName)
        li.Selected = True
        ' A point 5 pixels inside the item's left edge, halfway down, so the mouse events land on
        ' the item.
        Dim pt As Point = New Point(li.Bounds.Left + 5, li.Bounds.Top + li.Bounds.Height \ 2)
        Dim args As New MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0)
        For Each StrEvent As String In {"OnMouseDown", "OnMouseUp"}
            ' Calls the control's protected mouse handlers directly, in down then up order, as a
            ' real click would raise them.
            GetType(FileView).GetMethod(StrEvent, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(fv, {args})
        Next
        Pump()
    End Sub

    ''' <summary>Answers every message box the next action shows with the button captioned
    ''' StrButton, keeping each box's text in Messages.</summary>
    Public Sub Answer(ByVal StrButton As String, Action As Action)
        ' 50 ms ticks keep running inside a message box's own modal loop, which is what lets the
        ' box be answered while Action is blocked.
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 ' Copied to a list because clicking a button closes the box and
                                 ' changes OpenForms during the loop.
                                 For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                     If frm.GetType().Name = "MessageBoxForm" AndAlso frm.Visible Then
                                         ' The box's text is read from its private msgbox_text
                                         ' field.
                                         Dim StrText As String = CStr(frm.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm))
                                         Messages.Add(StrText)
                                         For Each c As Control In frm.Controls
                                             ' Removing the ampersand mnemonic lets "&OK" match
                                             ' "OK".
                                             If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = StrButton Then CType(c, Button).PerformClick()
                                         Next
                                     End If
                                 Next
                             End Sub
        Messages.Clear()
        tmr.Start()
        Try
            Action()
            ' A short pump after Action answers boxes that appear late; Finally stops the timer
            ' even when Action throws.
            Pump(300)
        Finally
            tmr.Stop()
        End Try
    End Sub
End Module

''' <summary>Documents for the tests: PDFs of blank pages of a given width, a small Word document.</summary>
Module TestDocuments
    ''' <summary>
    ''' Every page is 792 points high and DblWidth wide; the default 612 gives US Letter, 8.5 by 11
    ''' inches at 72 points an inch.
    ''' </summary>
    Public Function MakePdf(StrPath As String, IntPages As Integer, Optional DblWidth As Double = 612) As String
        Using doc As New PdfSharp.Pdf.PdfDocument()
            For i As Integer = 1 To IntPages
                Dim pg As PdfSharp.Pdf.PdfPage = doc.AddPage()
                pg.Width = PdfSharp.Drawing.XUnit.FromPoint(DblWidth)
                pg.Height = PdfSharp.Drawing.XUnit.FromPoint(792)
            Next
            doc.Save(StrPath)
        End Using
        Return StrPath
    End Function

    Public Function PageWidths(StrPath As String) As Double()
        ' Opened in Import mode only to read the page widths, returned in points in page order.
        Using doc = PdfSharp.Pdf.IO.PdfReader.Open(StrPath, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
            Return doc.Pages.Cast(Of PdfSharp.Pdf.PdfPage)().Select(Function(p) p.Width.Point).ToArray()
        End Using
    End Function

    ''' <summary>
    ''' Writes the three parts a minimal Word document needs: content types, the package
    ''' relationship and the body; StrText goes into a single w:t element unchanged.
    ''' </summary>
    Public Function MakeDocx(StrPath As String, StrText As String) As String
        Using zip As New IO.Compression.ZipArchive(File.Create(StrPath), IO.Compression.ZipArchiveMode.Create)
            Dim Parts As New Dictionary(Of String, String) From {
                {"[Content_Types].xml", "<?xml version=""1.0""?><Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/word/document.xml"" ContentType=""application/vnd.openxmlformats-officedocument.wordprocessingml.document.main+xml""/></Types>"},
                {"_rels/.rels", "<?xml version=""1.0""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""word/document.xml""/></Relationships>"},
                {"word/document.xml", "<?xml version=""1.0""?><w:document xmlns:w=""http://schemas.openxmlformats.org/wordprocessingml/2006/main""><w:body><w:p><w:r><w:t>" & StrText & "</w:t></w:r></w:p></w:body></w:document>"}}
            For Each kv In Parts
                ' Disposing the writer closes each entry's stream before the next is created,
                ' since an archive in Create mode allows one open entry at a time.
                Using w As New StreamWriter(zip.CreateEntry(kv.Key).Open())
                    w.Write(kv.Value)
                End Using
            Next
        End Using
        Return StrPath
    End Function

    ''' <summary>The text of a PDF as poppler's pdftotext reads it, with each word's box.</summary>
    Public Function PdfText(StrPath As String, Optional StrOptions As String = "") As String
        ' Options go before the quoted path, and the trailing "-" sends the text to standard
        ' output.
        Dim p As Process = Process.Start(New ProcessStartInfo("pdftotext", StrOptions & " """ & StrPath & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Output is read to the end before waiting for exit, so a full pipe cannot stall the child
        ' process.
        Dim StrText As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return StrText
    End Function
End Module
