' A modal dialog that collects three numbers in the editors seHeatThreshold, seBurnThreshold and
' seFuel. Each menu item fills all three at once through SetData with a fixed preset. OK or Cancel
' sets DialogResult and closes the form, so the caller can tell which button ended it.
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Primitives

Public Class DialogCellularAutoma

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Setting DialogResult before Close is what lets the ShowDialog caller tell OK from
        ' Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub miPastures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPastures.Click
        ' Pastures and grass load the same preset: 0.02, 7 and 9.
        SetData(0.02, 7, 9)
    End Sub

    Private Sub miWoodgrowing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miWoodgrowing.Click
        SetData(0.12, 12, 13)
    End Sub

    Private Sub miResinousforest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miResinousforest.Click
        SetData(0.06, 15, 19)
    End Sub

    Private Sub miBroadleavedforest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBroadleavedforest.Click
        ' Broadleaved and coppice forest share 0.12, 12 and 16; woodgrowing differs from them only
        ' in fuel (13).
        SetData(0.12, 12, 16)
    End Sub

    Private Sub miCoppiceforest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCoppiceforest.Click
        SetData(0.12, 12, 16)
    End Sub

    Private Sub miGrass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miGrass.Click
        SetData(0.02, 7, 9)
    End Sub

    ''' <summary>
    ''' Each call overwrites all three editors, so values typed by hand before choosing a preset are
    ''' lost.
    ''' </summary>
    Private Sub SetData(ByVal HeatThreshold As Double, _
                        ByVal BurnThreshold As Double, _
                        ByVal fuel As Double)
        seHeatThreshold.Value = HeatThreshold
        seBurnThreshold.Value = BurnThreshold
        seFuel.Value = fuel
    End Sub
 
End Class
