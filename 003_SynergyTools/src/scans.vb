' Lets the user browse the folder held in StrScansPath and previews a single selected PDF in the
' viewer control. On confirm, it copies the selected file paths into the shared scansitems array
' before closing. Selection changes only arm a 200 ms timer, and the preview runs on the timer's
' tick rather than on each change. Closing clears the shared fscans reference.
Imports TD.SandBar
Imports System.IO
Imports LogicNP.FileViewControl

Public Class scans

    Private Sub btnselectscan_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnselectscan.Activate
        If Me.fileviewdocs.SelectedCount > 0 Then
            ' The array is sized to exactly the selected count and filled in selection order, so
            ' three selected files fill indices 0 to 2; with nothing selected, scansitems keeps
            ' its earlier contents.
            ReDim scansitems(fileviewdocs.SelectedCount - 1)
            Dim idx As Integer = 0
            For Each item As LogicNP.FileViewControl.ListItem In Me.fileviewdocs.SelectedItems
                scansitems(idx) = item.Path
                idx = idx + 1
            Next
        End If
        ' The form closes whether or not anything was selected.
        Me.Close()
    End Sub

    Private Sub scans_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If fscans IsNot Nothing Then
            fscans = Nothing
        End If
    End Sub

    Private Sub scans_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.fileviewdocs.CurrentFolder = StrScansPath
        ' Name gets the control width minus 180, leaving room for the 150-wide Date Modified
        ' column; a 700-wide view gives Name 520.
        Me.fileviewdocs.SetColumnWidth("Name", 0, Me.fileviewdocs.Width - 180)
        Me.fileviewdocs.SetColumnWidth("Date Modified", 2, 150)
        ' The first file is preselected only when the folder lists at least one item.
        If fileviewdocs.ItemCount > 0 Then
            fileviewdocs.Focus()
            fileviewdocs.Select()
            Dim fileitem As LogicNP.FileViewControl.ListItem = Me.fileviewdocs.Items(0)
            fileitem.Selected = True
        End If
    End Sub

    Private Sub btnclose_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnclose.Activate
        Me.Close()
    End Sub


    Private Sub fileviewdocs_AfterSelectionChange(ByVal sender As Object, ByVal e As LogicNP.FileViewControl.FileViewEventArgs) Handles fileviewdocs.AfterSelectionChange
        ' An empty selection clears the viewer at once, and errors from the viewer are ignored.
        If fileviewdocs.SelectedCount = 0 Then
            Try
                Me.AxCoPDFXCview1.CloseAllDocuments()
            Catch ex As Exception

            End Try
        Else
            tmrdelaypreview.Interval = 200
            tmrdelaypreview.Enabled = True
        End If
    End Sub

    Private Sub fileviewdocs_BeforeColumnAdd(ByVal sender As Object, ByVal e As LogicNP.FileViewControl.ColumnAddEventArgs) Handles fileviewdocs.BeforeColumnAdd
        ' Size and Type are cancelled before being added, so they never appear.
        If e.ColumnName = "Size" Or e.ColumnName = "Type" Then
            e.Cancel = True
        End If
    End Sub

    Private Sub tmrdelaypreview_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrdelaypreview.Tick
        ' The timer disables itself first, so each arming gives at most one preview load.
        tmrdelaypreview.Enabled = False

        ' With several files selected, or a non-PDF file, the viewer keeps its previous document.
        ' The extension check ignores case, so .PDF also opens.
        If fileviewdocs.SelectedCount = 1 Then
            Dim filename As String = fileviewdocs.FirstSelectedItem.Path
            Dim fileInfo As New IO.FileInfo(filename)
            Dim strext As String = fileInfo.Extension
            If strext.ToLower = ".pdf" Then
                Dim iPageCount As Integer
                Try
                    Me.AxCoPDFXCview1.SetDevInfo("YOUR-DEV-KEY", "YOUR-DEV-CODE")
                    Me.AxCoPDFXCview1.OpenDocument(filename, "", iPageCount, 0)
                Catch ex As Exception

                End Try
            End If


        End If
    End Sub

End Class
