' Lets the user pick a symbol style and a label kind for a fire result's zone layer, then passes
' both to systemWF.GIS.StyleFire. Prepare must run before Apply or OK, because it stores the
' result they read and loads its data first if needed.
Imports TELRATRA.WildFire.Desktop.Interface
Public Class DialogFireStyle
    Dim FResult As IFireResult
    Public Sub Prepare(ByVal fr As IFireResult)
        FResult = fr
        If Not fr.IsRead Then
            fr.ReadData()
        End If
        ' Symbol choice is turned off for results whose IsStates is true.
        Me.gbSymbol.Enabled = Not fr.IsStates
    End Sub

    Private Sub Apply_Button_Click(sender As Object, e As EventArgs) Handles Apply_Button.Click
        Dim lbl As Int16
        Dim sy As Int16
        If Me.gbSymbol.Enabled = True Then
            If Me.rbSymbolSimple.IsChecked = True Then sy = 1
            If Me.rbSymbolGR.IsChecked = True Then sy = 2
            If Me.rbSymbolRB.IsChecked = True Then sy = 3
        Else
            ' -1 tells StyleFire there is no symbol choice; with the group enabled but no button
            ' checked, sy stays 0.
            sy = -1
        End If
        ' Labels map to 1 to 4 by button, and stay 0 if none is checked.
        If Me.rbLabelNo.IsChecked = True Then lbl = 1
        If Me.rbLabelDate.IsChecked = True Then lbl = 2
        If Me.rbLabelTime.IsChecked = True Then lbl = 3
        If Me.rbLabelArea.IsChecked = True Then lbl = 4
        systemWF.GIS.StyleFire(FResult.LayerZone, sy, lbl)

    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' The Apply handler ignores its arguments, so OK applies the style before closing.
        Apply_Button_Click(Nothing, Nothing)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' A user's close is cancelled and the form only hidden, so this instance keeps its choices and
    ''' can be shown again. The Close() calls in OK and Cancel also end up here.
    ''' </summary>
    Private Sub DialogFireStyle_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

End Class
