''' <summary>
''' Form for reading and adding to a "Synergy Notes.stn" file kept in whichever folder the file
''' browser control shows. The caller can set StrNewPostingNotes before showing it to pre-fill the
''' new note. Load starts the browser at stcommon.StrDefaultSynergyPath and reads that folder's
''' notes. Changing folders repoints StrNotesPathFilename and reloads the notes, so saving writes to
''' the folder current at that moment.
''' </summary>
Public Class postquicknote

    Public StrNewPostingNotes As String = ""
    Private StrNotesPathFilename As String = ""
    Private Sub postquicknote_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        fileviewdocs.SetColumnWidth("Name", 0, 200)
        fileviewdocs.SetColumnWidth("Type", 2, 100)
        fileviewdocs.SetColumnWidth("Date Modified", 3, 150)
        fileviewdocs.CurrentFolder = stcommon.StrDefaultSynergyPath
        StrNotesPathFilename = fileviewdocs.CurrentFolder & "\Synergy Notes.stn"
        If System.IO.File.Exists(StrNotesPathFilename) = True Then
            txtpreviousnotes.Text = System.IO.File.ReadAllText(StrNotesPathFilename)
        End If
        txtnewnote.Text = StrNewPostingNotes
    End Sub

    Private Sub btnsavenote_Activate(sender As Object, e As System.EventArgs) Handles btnsavenote.Activate
        ' The whole file is rewritten with the newest entry on top: a date and 12-hour time with
        ' AM/PM, the user name, the new note, a blank line, then whatever the previous-notes box
        ' holds, so edits made in that box are saved too.
        System.IO.File.WriteAllText(StrNotesPathFilename, Format(Now, "MMM dd, yyyy hh:mm tt ") & System.Environment.UserName & vbCrLf & txtnewnote.Text & vbCrLf & vbCrLf & txtpreviousnotes.Text)
        txtnewnote.Text = ""
        txtpreviousnotes.Text = System.IO.File.ReadAllText(StrNotesPathFilename)
        Me.Close()
    End Sub

    Private Sub fileviewdocs_AfterSelectionChange(sender As System.Object, e As LogicNP.FileViewControl.FileViewEventArgs) Handles fileviewdocs.AfterSelectionChange

    End Sub

    Private Sub fileviewdocs_CurrentFolderChanged(sender As System.Object, e As System.EventArgs) Handles fileviewdocs.CurrentFolderChanged
        ' The box is cleared first so a folder with no notes file shows nothing instead of the
        ' last folder's notes.
        txtpreviousnotes.Text = ""
        StrNotesPathFilename = fileviewdocs.CurrentFolder & "\Synergy Notes.stn"
        If System.IO.File.Exists(StrNotesPathFilename) = True Then
            txtpreviousnotes.Text = System.IO.File.ReadAllText(StrNotesPathFilename)
        End If
    End Sub

    Private Sub btncancel_Activate(sender As Object, e As System.EventArgs) Handles btncancel.Activate
        Me.Close()
    End Sub
End Class
