' Stand-in for LogicNP.FileViewControl (a file list control that cannot be had here): a working
' file list on a ListView. It shows the folders and then the files of CurrentFolder (backslash
' paths are accepted), in the columns Name, Size, Type and Date Modified, each offered first
' through BeforeColumnAdd. A double-click on a folder opens it; GoUp and RefreshView; a
' FileSystemWatcher on CurrentFolder refreshes the list when files or folders there are added,
' removed, renamed or changed, as a shell view follows its folder. The
' selection is read through SelectedItems, SelectedCount and FirstSelectedItem/NextSelectedItem.
' Events: ItemClick (a user's click on an item, after the selection changed), AfterSelectionChange
' and CurrentFolderChanged.

Namespace LogicNP.FileViewControl

    ''' <summary>How the list is shown. The designer files write Details, Detailed and the number 1;
    ''' all three give the detailed list with columns.</summary>
    Public Enum ViewStyles
        Details = 1
        Detailed = 1
    End Enum

    ''' <summary>One file or folder in the list.</summary>
    Public Class ListItem
        Inherits ListViewItem

        Private ReadOnly _path As String
        Private ReadOnly _isFolder As Boolean

        Friend Sub New(itemPath As String, folder As Boolean)
            MyBase.New(System.IO.Path.GetFileName(itemPath))
            _path = itemPath
            _isFolder = folder
        End Sub

        ''' <summary>The full path of the file or folder, in this system's form.</summary>
        Public ReadOnly Property Path As String
            Get
                Return _path
            End Get
        End Property

        ''' <summary>The name without its extension (a folder keeps its whole name).</summary>
        Public ReadOnly Property DisplayName As String
            Get
                If _isFolder Then
                    Return System.IO.Path.GetFileName(_path)
                End If
                Return System.IO.Path.GetFileNameWithoutExtension(_path)
            End Get
        End Property

        Public Function IsFolder() As Boolean
            Return _isFolder
        End Function
    End Class

    Public Class FileViewEventArgs
        Inherits EventArgs

        Private ReadOnly _item As ListItem

        Public Sub New(item As ListItem)
            _item = item
        End Sub

        ''' <summary>The item the event is about (Nothing where there is none).</summary>
        Public ReadOnly Property Item As ListItem
            Get
                Return _item
            End Get
        End Property
    End Class

    ''' <summary>Offered for each column before it is added; Cancel leaves the column out.</summary>
    Public Class ColumnAddEventArgs
        Inherits System.ComponentModel.CancelEventArgs

        Private ReadOnly _columnName As String

        Public Sub New(columnName As String)
            _columnName = columnName
        End Sub

        Public ReadOnly Property ColumnName As String
            Get
                Return _columnName
            End Get
        End Property
    End Class

    Public Class FileView
        Inherits ListView

        Private Shared ReadOnly ColumnNames As String() = {"Name", "Size", "Type", "Date Modified"}
        Private Shared ReadOnly DefaultWidths As Integer() = {250, 80, 120, 150}

        Private _currentFolder As String = ""
        Private _viewStyle As ViewStyles = ViewStyles.Details
        Private _columnsBuilt As Boolean
        Private ReadOnly _columnWidths As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Private _quiet As Boolean
        Private _nextSelected As Integer
        Private _pressedItem As ListItem
        Private _watcher As System.IO.FileSystemWatcher
        Private _refreshQueued As Integer

        Public Event ItemClick As EventHandler(Of FileViewEventArgs)
        Public Event AfterSelectionChange As EventHandler(Of FileViewEventArgs)
        Public Event CurrentFolderChanged As EventHandler
        Public Event BeforeColumnAdd As EventHandler(Of ColumnAddEventArgs)

        Public Sub New(container As System.ComponentModel.IContainer)
            MyBase.New()
            If container IsNot Nothing Then
                container.Add(Me)
            End If
            MyBase.View = System.Windows.Forms.View.Details
            MyBase.FullRowSelect = True
            MyBase.MultiSelect = True
            MyBase.HideSelection = False
        End Sub

        Public Property ViewStyle As ViewStyles
            Get
                Return _viewStyle
            End Get
            Set(value As ViewStyles)
                _viewStyle = value
            End Set
        End Property

        ''' <summary>The folder shown, without a trailing separator. Setting it accepts backslashes and
        ''' a trailing separator; a folder that does not exist is not opened.</summary>
        Public Property CurrentFolder As String
            Get
                Return _currentFolder
            End Get
            Set(value As String)
                Dim folder As String = ToFileSystemPath(value)
                If folder = "" OrElse Not System.IO.Directory.Exists(folder) Then
                    Return
                End If
                Dim changed As Boolean = Not String.Equals(folder, _currentFolder, StringComparison.Ordinal)
                _currentFolder = folder
                FillList(Not changed)
                If changed Then
                    WatchFolder()
                    RaiseEvent CurrentFolderChanged(Me, EventArgs.Empty)
                End If
            End Set
        End Property

        ''' <summary>Sets the width of the column headed <paramref name="name"/>. Columns can be left out
        ''' through BeforeColumnAdd, so the name decides which column is meant, not the index; a width
        ''' set before the columns are built is kept for them.</summary>
        Public Sub SetColumnWidth(name As String, index As Integer, width As Integer)
            _columnWidths(name) = width
            For Each column As ColumnHeader In MyBase.Columns
                If String.Equals(column.Text, name, StringComparison.OrdinalIgnoreCase) Then
                    column.Width = width
                End If
            Next
        End Sub

        Public Sub GoUp()
            If _currentFolder = "" Then
                Return
            End If
            Dim parent As System.IO.DirectoryInfo = System.IO.Directory.GetParent(_currentFolder)
            If parent IsNot Nothing Then
                CurrentFolder = parent.FullName
            End If
        End Sub

        ''' <summary>Reads the folder again; items that are still there stay selected.</summary>
        Public Sub RefreshView()
            If _currentFolder <> "" Then
                FillList(True)
            End If
        End Sub

        ''' <summary>The items of the list, folders first.</summary>
        Public Shadows ReadOnly Property Items As ListItem()
            Get
                Dim list As New List(Of ListItem)
                For Each item As ListItem In MyBase.Items
                    list.Add(item)
                Next
                Return list.ToArray()
            End Get
        End Property

        ''' <summary>The selected items, in the order of the list.</summary>
        Public Shadows ReadOnly Property SelectedItems As ListItem()
            Get
                Dim list As New List(Of ListItem)
                For Each item As ListItem In MyBase.Items
                    If item.Selected Then
                        list.Add(item)
                    End If
                Next
                Return list.ToArray()
            End Get
        End Property

        Public ReadOnly Property SelectedCount As Integer
            Get
                Return SelectedItems.Length
            End Get
        End Property

        Public ReadOnly Property ItemCount As Integer
            Get
                Return MyBase.Items.Count
            End Get
        End Property

        ''' <summary>The first selected item (Nothing if none); NextSelectedItem then gives the rest.</summary>
        Public Function FirstSelectedItem() As ListItem
            _nextSelected = 0
            Return NextSelectedItem()
        End Function

        ''' <summary>The next selected item after the one last given, or Nothing at the end.</summary>
        Public Function NextSelectedItem() As ListItem
            Do While _nextSelected < MyBase.Items.Count
                Dim item As ListItem = CType(MyBase.Items(_nextSelected), ListItem)
                _nextSelected += 1
                If item.Selected Then
                    Return item
                End If
            Loop
            Return Nothing
        End Function

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            BuildColumns()
            If _refreshQueued = 1 Then
                RefreshQueued()
            End If
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _watcher IsNot Nothing Then
                _watcher.Dispose()
                _watcher = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>Moves the watch to the current folder.</summary>
        Private Sub WatchFolder()
            If _watcher Is Nothing Then
                _watcher = New System.IO.FileSystemWatcher()
                _watcher.NotifyFilter = System.IO.NotifyFilters.FileName Or System.IO.NotifyFilters.DirectoryName Or
                                        System.IO.NotifyFilters.LastWrite Or System.IO.NotifyFilters.Size
                AddHandler _watcher.Created, AddressOf FolderChanged
                AddHandler _watcher.Deleted, AddressOf FolderChanged
                AddHandler _watcher.Changed, AddressOf FolderChanged
                AddHandler _watcher.Renamed, AddressOf FolderChanged
            End If
            _watcher.EnableRaisingEvents = False
            _watcher.Path = _currentFolder
            _watcher.EnableRaisingEvents = True
        End Sub

        ''' <summary>Called on the watcher's thread: queues one refresh on the list's own thread for a
        ''' burst of changes. Without a handle yet, the refresh waits for it.</summary>
        Private Sub FolderChanged(sender As Object, e As System.IO.FileSystemEventArgs)
            If System.Threading.Interlocked.Exchange(_refreshQueued, 1) = 1 Then
                Return
            End If
            Try
                MyBase.BeginInvoke(New MethodInvoker(AddressOf RefreshQueued))
            Catch ex As Exception
            End Try
        End Sub

        Private Sub RefreshQueued()
            _refreshQueued = 0
            If Not MyBase.IsDisposed Then
                RefreshView()
            End If
        End Sub

        Protected Overrides Sub OnItemSelectionChanged(e As ListViewItemSelectionChangedEventArgs)
            MyBase.OnItemSelectionChanged(e)
            If Not _quiet Then
                RaiseEvent AfterSelectionChange(Me, New FileViewEventArgs(TryCast(e.Item, ListItem)))
            End If
        End Sub

        ''' <summary>A click is a press and a release on the same item; the list has changed the
        ''' selection by then, so ItemClick comes after it.</summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            _pressedItem = TryCast(MyBase.GetItemAt(e.X, e.Y), ListItem)
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim item As ListItem = TryCast(MyBase.GetItemAt(e.X, e.Y), ListItem)
            Dim pressed As ListItem = _pressedItem
            _pressedItem = Nothing
            If item IsNot Nothing AndAlso item Is pressed Then
                RaiseEvent ItemClick(Me, New FileViewEventArgs(item))
            End If
        End Sub

        Protected Overrides Sub OnItemActivate(e As EventArgs)
            MyBase.OnItemActivate(e)
            Dim item As ListItem = TryCast(MyBase.FocusedItem, ListItem)
            If item Is Nothing OrElse Not item.Selected Then
                item = FirstSelectedItem()
            End If
            If item IsNot Nothing AndAlso item.IsFolder() Then
                CurrentFolder = item.Path
            End If
        End Sub

        ''' <summary>Offers each column through BeforeColumnAdd, once, the first time the list is
        ''' shown or filled (handlers attached after the constructor are asked).</summary>
        Private Sub BuildColumns()
            If _columnsBuilt Then
                Return
            End If
            _columnsBuilt = True
            For i As Integer = 0 To ColumnNames.Length - 1
                Dim name As String = ColumnNames(i)
                Dim args As New ColumnAddEventArgs(name)
                RaiseEvent BeforeColumnAdd(Me, args)
                If Not args.Cancel Then
                    Dim width As Integer = DefaultWidths(i)
                    If _columnWidths.ContainsKey(name) Then
                        width = _columnWidths(name)
                    End If
                    Dim column As ColumnHeader = MyBase.Columns.Add(name, width)
                    column.Name = name
                    If name = "Size" Then
                        column.TextAlign = HorizontalAlignment.Right
                    End If
                End If
            Next
        End Sub

        ''' <summary>Lists the current folder: folders, then files, each by name; hidden ones are left
        ''' out. With keepSelection the items whose paths were selected are selected again.</summary>
        Private Sub FillList(keepSelection As Boolean)
            BuildColumns()
            Dim before As New List(Of String)
            For Each item As ListItem In SelectedItems
                before.Add(item.Path)
            Next
            Dim after As New List(Of String)

            _quiet = True
            MyBase.BeginUpdate()
            Try
                MyBase.Items.Clear()
                Dim folders As New List(Of String)
                Dim files As New List(Of String)
                Try
                    folders.AddRange(System.IO.Directory.GetDirectories(_currentFolder))
                Catch ex As Exception
                End Try
                Try
                    files.AddRange(System.IO.Directory.GetFiles(_currentFolder))
                Catch ex As Exception
                End Try
                folders.Sort(AddressOf CompareNames)
                files.Sort(AddressOf CompareNames)
                For Each folder As String In folders
                    AddEntry(New System.IO.DirectoryInfo(folder), True, keepSelection, before, after)
                Next
                For Each file As String In files
                    AddEntry(New System.IO.FileInfo(file), False, keepSelection, before, after)
                Next
            Finally
                MyBase.EndUpdate()
                _quiet = False
            End Try

            If before.Count <> after.Count Then
                RaiseEvent AfterSelectionChange(Me, New FileViewEventArgs(Nothing))
            End If
        End Sub

        Private Sub AddEntry(info As System.IO.FileSystemInfo, folder As Boolean, keepSelection As Boolean,
                             before As List(Of String), after As List(Of String))
            Try
                If (info.Attributes And System.IO.FileAttributes.Hidden) = System.IO.FileAttributes.Hidden Then
                    Return
                End If
            Catch ex As Exception
                Return
            End Try
            Dim item As New ListItem(info.FullName, folder)
            For i As Integer = 1 To MyBase.Columns.Count - 1
                item.SubItems.Add(ColumnText(MyBase.Columns(i).Name, info, folder))
            Next
            MyBase.Items.Add(item)
            If keepSelection AndAlso before.Contains(item.Path) Then
                item.Selected = True
                after.Add(item.Path)
            End If
        End Sub

        Private Shared Function ColumnText(column As String, info As System.IO.FileSystemInfo, folder As Boolean) As String
            Select Case column
                Case "Size"
                    If folder Then
                        Return ""
                    End If
                    Dim size As Long = CType(info, System.IO.FileInfo).Length
                    Return Format((size + 1023) \ 1024, "#,##0") & " KB"
                Case "Type"
                    If folder Then
                        Return "File folder"
                    End If
                    Dim extension As String = info.Extension.TrimStart("."c)
                    If extension = "" Then
                        Return "File"
                    End If
                    Return extension.ToUpperInvariant() & " File"
                Case "Date Modified"
                    Return info.LastWriteTime.ToString("g")
            End Select
            Return ""
        End Function

        Private Shared Function CompareNames(a As String, b As String) As Integer
            Return String.Compare(System.IO.Path.GetFileName(a), System.IO.Path.GetFileName(b), StringComparison.CurrentCultureIgnoreCase)
        End Function

        ''' <summary>The caller's path in this system's form: backslashes become the separator, and a
        ''' trailing separator is dropped (a root keeps its own).</summary>
        Private Shared Function ToFileSystemPath(value As String) As String
            If value Is Nothing Then
                Return ""
            End If
            Dim result As String = value.Trim()
            If System.IO.Path.DirectorySeparatorChar <> "\"c Then
                result = result.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
            End If
            If result = "" Then
                Return ""
            End If
            Try
                result = System.IO.Path.GetFullPath(result)
            Catch ex As Exception
                Return ""
            End Try
            Dim root As String = System.IO.Path.GetPathRoot(result)
            Do While result.Length > root.Length AndAlso
                    (result.EndsWith(System.IO.Path.DirectorySeparatorChar) OrElse result.EndsWith(System.IO.Path.AltDirectorySeparatorChar))
                result = result.Substring(0, result.Length - 1)
            Loop
            Return result
        End Function

    End Class

End Namespace
