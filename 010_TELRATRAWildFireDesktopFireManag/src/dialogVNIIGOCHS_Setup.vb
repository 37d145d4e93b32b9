' Closes this setup dialog and reports through DialogResult whether OK or Cancel ended it, for the
' code that showed it.
Imports Telerik.WinControls.UI
Public Class dialogVNIIGOCHS_Setup

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The result is set before Close, so it is already in place when the form closes.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
 
End Class
