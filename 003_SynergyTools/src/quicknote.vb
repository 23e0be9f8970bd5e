' Hands the typed note text to a new postquicknote form, shows and focuses that form, then closes
' itself; cancel only closes.
Imports System.Windows.Forms
Public Class quicknote

    Private Sub btnpostnewnote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnpostnewnote.Click
        Dim newdialog As postquicknote
        newdialog = New postquicknote
        newdialog.StrNewPostingNotes = txtnewnote.Text
        newdialog.Show()
        newdialog.Activate()
        Me.Close()
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub
End Class
