Imports System.Reflection
Imports Microsoft.Win32
Imports LogicNP.FileViewControl

<Assembly: Global.Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a fresh folder, the main window as the program opens it behind the
''' licence gate, a user's clicks on the file list, and answers to the program's message boxes.
''' </summary>
Module TestSupport
    Public ReadOnly Messages As New List(Of String)

    Public Function NewFolder() As String
        Dim StrFolder As String = Path.Combine(Path.GetTempPath(), "sttest-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(StrFolder)
        Return StrFolder
    End Function

    Public Function MakeFile(StrFolder As String, StrName As String, Optional StrText As String = "x") As String
        Dim StrPath As String = Path.Combine(StrFolder, StrName)
        File.WriteAllText(StrPath, StrText)
        Return StrPath
    End Function

    Public Sub SetTool(StrName As String, StrValue As String)
        Registry.CurrentUser.CreateSubKey("SOFTWARE\SYNERGY\Tools\").SetValue(StrName, StrValue)
    End Sub

    Public Function GetTool(StrName As String, Optional StrKey As String = "SOFTWARE\SYNERGY\Tools\") As String
        Dim Key As RegistryKey = Registry.CurrentUser.OpenSubKey(StrKey)
        Return If(Key Is Nothing, Nothing, CStr(Key.GetValue(StrName)))
    End Function

    ''' <summary>The main window loaded on a home folder, as the tray program opens it.</summary>
    Public Function OpenMain(StrHome As String, Optional BolPlus As Boolean = False) As synergytoolsmain
        SetTool("DefaultPath", StrHome & "\")
        SetTool("ScansPath", StrHome & "\")
        SetTool("ViewerRegistered", "True")
        Dim f As New synergytoolsmain()
        f.Show()
        Pump()
        BolPlusVersion = BolPlus
        f.RefreshPlusLicense()
        f.Show()
        Pump()
        Return f
    End Function

    Public Sub Pump(Optional IntMs As Integer = 100)
        Dim Until As Date = Now.AddMilliseconds(IntMs)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < Until
    End Sub

    Public Function Item(fv As FileView, StrName As String) As ListItem
        Return fv.Items.First(Function(i) Path.GetFileName(i.Path) = StrName)
    End Function

    ''' <summary>A user's click (ctrl-click when BolAdd) on the named item.</summary>
    Public Sub ClickItem(fv As FileView, StrName As String, Optional BolAdd As Boolean = False)
        If Not BolAdd Then fv.SelectedItems.ToList().ForEach(Sub(i) i.Selected = False)
        Dim li As ListItem = Item(fv, StrName)
        li.Selected = True
        Dim pt As Point = New Point(li.Bounds.Left + 5, li.Bounds.Top + li.Bounds.Height \ 2)
        Dim args As New MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0)
        For Each StrEvent As String In {"OnMouseDown", "OnMouseUp"}
            GetType(FileView).GetMethod(StrEvent, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(fv, {args})
        Next
        Pump()
    End Sub

    ''' <summary>Answers every message box the next action shows with the button captioned
    ''' StrButton, keeping each box's text in Messages.</summary>
    Public Sub Answer(ByVal StrButton As String, Action As Action)
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                     If frm.GetType().Name = "MessageBoxForm" AndAlso frm.Visible Then
                                         Dim StrText As String = CStr(frm.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm))
                                         Messages.Add(StrText)
                                         For Each c As Control In frm.Controls
                                             If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = StrButton Then CType(c, Button).PerformClick()
                                         Next
                                     End If
                                 Next
                             End Sub
        Messages.Clear()
        tmr.Start()
        Try
            Action()
            Pump(300)
        Finally
            tmr.Stop()
        End Try
    End Sub
End Module
