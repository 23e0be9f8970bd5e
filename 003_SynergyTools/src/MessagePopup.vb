''' <summary>
''' Small notice popup that raises itself, takes focus and selects its OK button on load, then
''' closes on an OK click or when Enter is released on the button.
''' </summary>
Public Class MessagePopup

    Private Sub MessagePopup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Selecting the button first lets a following Enter keystroke reach btnok_KeyUp and close
        ' the popup.
        btnok.Select()
        Me.BringToFront()
        Me.Activate()
    End Sub

    Private Sub btnok_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnok.KeyUp
        If e.KeyCode = Keys.Enter Then
            Me.Close()
        End If
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Me.Close()
    End Sub
End Class
