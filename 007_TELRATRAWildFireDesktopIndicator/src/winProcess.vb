Partial Public Class winProcess
    Inherits System.Windows.Forms.Form

    Private Sub winProcess_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A user close becomes hiding, so the form survives to be shown again.
        If e.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

   
End Class
