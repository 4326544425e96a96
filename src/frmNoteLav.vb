Public Class frmNoteLav

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        OnOK()
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        OnCancel()
    End Sub

    ''' <summary>
    ''' Writes the typed text to NoteLavorazione before closing, so the value is already set once
    ''' the form has closed.
    ''' </summary>
    Private Sub OnOK()
        NoteLavorazione = txtNoteLav.Text
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancelling stores an empty string, so a cancelled form leaves no earlier note in
    ''' NoteLavorazione.
    ''' </summary>
    Private Sub OnCancel()
        NoteLavorazione = ""
        Me.Close()
    End Sub

    Private Sub frmNoteLav_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        With e
            ' Every key starts out consumed; only F10 (confirm) and F11 (cancel) stay that way,
            ' and Case Else releases all other keys so typing still works.
            .Handled = True
            .SuppressKeyPress = True
            Select Case e.KeyCode
                Case Keys.F10
                    OnOK()
                Case Keys.F11
                    OnCancel()
                Case Else
                    .Handled = False
                    .SuppressKeyPress = False
            End Select
        End With
    End Sub
End Class
