Imports Xunit
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Carto
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.FireManager

''' <summary>The cellular-automaton model (010) through FireForecast and the calculator: the fire spreads over its grid.</summary>
Public Class CellularTests
    Inherits ForecastFixture

    ' Two hours in 10-minute steps, a zone each half hour; the model set in its dialog from the calculator (50 m cells).
    Private Function Spread(more As Action(Of DialogCalculator)) As List(Of IFireZone)
        ' The handler is only registered here. Run calls this just before pressing the
        ' calculator's model setup button, so the handler is waiting when DialogCellularAutoma
        ' opens.
        Dim setup = Sub() WhenShown(Of DialogCellularAutoma)(Sub(s)
                                                                 s.miBroadleavedforest.PerformClick()
                                                                 s.seBurnSpeed.Value = 1
                                                                 s.seCellSize.Value = 50
                                                                 s.OK_Button.PerformClick()
                                                             End Sub)
        ' Model 2 runs for 2 hours, computed every 600 s and saved every 1800 s. 7200 / 1800 gives
        ' four zones, at 0.5, 1.0, 1.5 and 2.0 hours.
        Dim zs = Zones(Run(2, 2, 600, 1800, more, setup))
        Assert.Equal({0.5, 1.0, 1.5, 2.0}, zs.Select(Function(z) z.ZoneHour))
        Return zs
    End Function

    <Fact>
    Public Sub FlatGroundWithoutWindGrowsARoundZone()
        Dim zs = Spread(Sub(d) d.seMeteoConstWindSpeed.Value = 0)
        For i = 1 To 3
            Assert.True(zs(i).ZoneAreaM2 > zs(i - 1).ZoneAreaM2)
        Next
        Dim e = zs(3).Shape.Envelope
        ' The fire sits at x = 0, so a sum of zero (to six places) means the zone reaches as far
        ' west as east.
        Assert.Equal(0, e.XMin + e.XMax, 6)
        Assert.Equal(e.Width, e.Height, 6)
        ' a disc, not the square of the grid: about π/4 of the envelope (a square fills it)
        Assert.InRange(zs(3).ZoneAreaM2 / (e.Width * e.Height), 0.7, 0.92)
        Assert.Equal({2}, zs(3).StateShapes.Select(Function(s) CInt(s.State)))
    End Sub

    <Fact>
    Public Sub WindAndSlopeDriveTheFire()
        ' Run's own weather is kept here: 10 m/s from 270°. So the east edge must pass the west
        ' one by more than 100 m.
        Dim e = Spread(Nothing)(3).Shape.Envelope
        Assert.True(e.XMax > -e.XMin + 100, "faster downwind (east)")

        ' a relief raster rising northwards, half a metre a metre
        Dim dem = IO.Path.Combine(TempDir(), "dem.asc")
        ' 50 × 50 cells of 100 m cover [-2500, 2500]. The top row, r = 0, gets (2450 - 0) \ 2 =
        ' 1225 and the bottom row, r = 49, gets -1225, so each row's height is half the y of its
        ' centre.
        IO.File.WriteAllText(dem, "ncols 50" & vbLf & "nrows 50" & vbLf & "xllcorner -2500" & vbLf & "yllcorner -2500" & vbLf & "cellsize 100" & vbLf &
                             String.Join(vbLf, Enumerable.Range(0, 50).Select(Function(r) String.Join(" ", Enumerable.Repeat(CStr((2450 - r * 100) \ 2), 50)))))
        Dim rl As IRasterLayer = New RasterLayerClass
        rl.CreateFromFilePath(dem)
        Map.AddLayer(rl)
        ' With no wind, only the slope can stretch the zone, here northwards.
        e = Spread(Sub(d)
                      d.seMeteoConstWindSpeed.Value = 0
                      d.ckReliefUse.Checked = True
                      d.cbReliefLayer.SelectedIndex = 0
                  End Sub)(3).Shape.Envelope
        Assert.True(e.YMax > -e.YMin + 100, "faster uphill (north)")
    End Sub

    <Fact>
    Public Sub NoFuelBeyondTheVegetationStopsTheFire()
        Dim forest = NewClass(ws, "Forest", esriGeometryType.esriGeometryPolygon, SR(3395))
        ' Square takes a half side, so the forest covers x from -5800 to 200. The zone may not
        ' pass that east edge at 200, yet must still run more than 300 m west.
        AddFeature(forest, Square(-2800, 0, 3000, SR(3395)))
        Map.AddLayer(Layer(forest, "Лес"))
        Dim zs = Spread(Sub(d)
                           d.seMeteoConstWindSpeed.Value = 0
                           d.ckVegetationUse.Checked = True
                           d.cbVegetationLayer.SelectedIndex = 0
                       End Sub)
        Assert.True(zs(3).Shape.Envelope.XMax <= 200)
        Assert.True(zs(3).Shape.Envelope.XMin < -300)
    End Sub
End Class
