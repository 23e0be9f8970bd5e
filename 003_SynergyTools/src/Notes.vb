''' <summary>
''' Shows and adds to a notes file named Synergy Notes.stn in the folder held in StrCurrentFolder.
''' On load the file's text goes into the history box. Posting writes a stamped entry above that
''' history and reads the file back. The edit button switches between editing the history and saving
''' it to the file.
''' </summary>
Public Class notes
    Public StrCurrentFolder As String
    Private StrNotesPathFilename As String
    Private Sub notes_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If fnotes Is Nothing Then
        Else
            fnotes = Nothing
        End If
    End Sub

    Private Sub notes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' StrCurrentFolder must be set before the form loads, because the path is built only here
        ' and both save actions reuse it.
        StrNotesPathFilename = StrCurrentFolder & "\Synergy Notes.stn"
        ' If the file is missing, the history box stays empty and the first post creates the file.
        If System.IO.File.Exists(StrNotesPathFilename) = True Then
            txtpreviousnotes.Text = System.IO.File.ReadAllText(StrNotesPathFilename)
        End If
    End Sub
    Private Sub btnpostnewnote_Click(sender As Object, e As EventArgs) Handles btnpostnewnote.Click
        ' The whole file is rewritten. It holds a header with the date, 12-hour time, AM/PM and
        ' Windows user name, then the note, a blank line, and the current history box text.
        ' Unapplied edits in that box are therefore saved as well.
        System.IO.File.WriteAllText(StrNotesPathFilename, (Format(Now(), "MMM dd, yyyy hh:mm tt ") & Environment.UserName & vbCrLf & txtnewnote.Text & vbCrLf & vbCrLf & txtpreviousnotes.Text))
        txtnewnote.Text = ""
        ' Reading the file back shows exactly what was stored, with the new entry on top.
        txtpreviousnotes.Text = System.IO.File.ReadAllText(StrNotesPathFilename)
    End Sub

    Private Sub btnclose_Click(sender As Object, e As EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub

    Private Sub btneditpreviousnotes_Click(sender As Object, e As EventArgs) Handles btneditpreviousnotes.Click
        ' The button caption holds the mode, so both captions must match these literals exactly.
        If btneditpreviousnotes.Text = "Edit Previous Notes" Then
            txtpreviousnotes.ReadOnly = False
            txtpreviousnotes.SelectionStart = 0
            txtpreviousnotes.SelectionLength = 0
            txtpreviousnotes.Select()
            btneditpreviousnotes.Text = "Apply Changes"
        Else
            txtpreviousnotes.ReadOnly = True
            btneditpreviousnotes.Text = "Edit Previous Notes"
            ' Applying overwrites the whole file with the edited history text.
            System.IO.File.WriteAllText(StrNotesPathFilename, (txtpreviousnotes.Text))
        End If
    End Sub
End Class
