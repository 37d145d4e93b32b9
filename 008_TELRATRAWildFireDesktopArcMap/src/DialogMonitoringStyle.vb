' Lets the user pick how a monitoring result's fire layer is symbolised and labelled, and passes
' the choice to systemWF.GIS.StyleMonitoring. Prepare stores the result, reads its data if not yet
' read, and enables the picture symbol only for point results. Apply styles the layer stored by
' Prepare and keeps the dialog open; OK applies first, then closes.
Imports TELRATRA.WildFire.Desktop.Interface

Public Class DialogMonitoringStyle
    Dim MResult As IMonitoringResult
    Public Sub Prepare(ByVal mr As IMonitoringResult)
        MResult = mr
        If Not mr.IsRead Then mr.ReadData()
        rbSymbolPicture.Enabled = mr.IsPoint
        ' A hidden picture choice falls back to simple, so Apply never sends code 2 for a
        ' non-point result.
        If Not rbSymbolPicture.Enabled And rbSymbolPicture.IsChecked Then rbSymbolSimple.IsChecked = True
    End Sub

    Private Sub Apply_Button_Click(sender As Object, e As EventArgs) Handles Apply_Button.Click
        Dim TypeStyle As Int16
        Dim ElementSymbol As Int16
        If rbSymbolSimple.IsChecked Then ElementSymbol = 1
        If rbSymbolPicture.IsChecked Then ElementSymbol = 2
        If rbSymbolSemaphor.IsChecked Then ElementSymbol = 3
        ' A disabled symbol group overrides any checked button with 0.
        If Not gbSymbol.Enabled Then ElementSymbol = 0
        ' With neither label option checked, TypeStyle keeps its default of 0.
        If rbLabelNo.IsChecked Then TypeStyle = 1
        If rbLabelDate.IsChecked Then TypeStyle = 2
        systemWF.GIS.StyleMonitoring(MResult.LayerFire, ElementSymbol, TypeStyle)
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' Apply ignores sender and e, so Nothing is enough here.
        Apply_Button_Click(Nothing, Nothing)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' A user's close is cancelled and the form only hidden, so one instance is reused and Prepare
    ''' must run before each showing.
    ''' </summary>
    Private Sub DialogMonitoringStyle_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub
End Class
