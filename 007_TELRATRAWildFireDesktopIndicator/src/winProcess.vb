Partial Public Class winProcess
    Inherits System.Windows.Forms.Form

    Private Sub winProcess_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing becomes hiding, so the form survives to be shown again.
        e.Cancel = True
        Me.Hide()
    End Sub

   
End Class
