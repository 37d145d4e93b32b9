' Modal dialog for entering weather data. It sets the date picker to the current hour and closes
' with OK or Cancel as its result. It keeps an arrow image in a panel rotated to the wind
' direction, which can be typed or picked from menu items.
Imports Telerik.WinControls
Public Class DialogMeteo

    ''' <summary>
    ''' Starts the date at the current hour with minutes and seconds zeroed, so 14:37 becomes 14:00.
    ''' </summary>
    Public Sub New()

        ' Этот вызов является обязательным для конструктора.
        InitializeComponent()

        ' Добавьте все инициализированные компоненты после вызова InitializeComponent().
        dtpDate.Value = New Date(Now.Year, Now.Month, Now.Day, Now.Hour, 0, 0)
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub seMeteoWindDirection_ValueChanged(sender As System.Object, e As System.EventArgs) Handles _
            seWindDirection.ValueChanged
        ' Forces a repaint so the Paint handler redraws the arrow at the new angle.
        paArrow.Refresh()
    End Sub
    Private Sub paArrow_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles paArrow.Paint
        Dim FullTurnAngle As Double
        FullTurnAngle = Convert.ToDouble(seWindDirection.Value)
        Dim myMatrix As New System.Drawing.Drawing2D.Matrix()
        Dim pointPivot As New System.Drawing.Point(26, 26)
        ' Rotation adds 45 degrees, so a direction of 90 turns the image 135 degrees about point
        ' (26, 26), then scales it to a quarter.
        myMatrix.RotateAt(FullTurnAngle + 45, pointPivot)
        myMatrix.Scale(0.25F, 0.25F)
        e.Graphics.Transform = myMatrix
        myMatrix.Dispose()
        e.Graphics.DrawImage(PictureBox1.Image, pointPivot)
    End Sub
    Private Sub RadMenuItemDirect_Click(sender As System.Object, e As System.EventArgs) Handles _
                        RadMenuItem3.Click, RadMenuItem2.Click, RadMenuItem1.Click, _
                        RadMenuItem8.Click, RadMenuItem7.Click, RadMenuItem6.Click, _
                        RadMenuItem5.Click, RadMenuItem4.Click
        Dim rmitem As Telerik.WinControls.UI.RadMenuItem
        rmitem = CType(sender, Telerik.WinControls.UI.RadMenuItem)
        ' Each menu item's Tag must convert to Decimal, or CType throws here.
        seWindDirection.Value = CType(rmitem.Tag, Decimal)
    End Sub
End Class
