Imports Xunit
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Carto
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.ArcMap
Imports TELRATRA.WildFire.Desktop.FireResult
Imports TELRATRA.WildFire.Desktop.FireManager

''' <summary>What the forecast tests share: a fire on the map, FireForecast with the calculator driven as a user would.</summary>
Public MustInherit Class ForecastFixture
    Inherits ShellFixture
    ''' <summary>
    ''' Start runs as a field initializer, before the constructor. Each test instance gets its own
    ''' input geodatabase in a temporary folder.
    ''' </summary>
    Protected ReadOnly w As WindowWildFire = Start()
    Friend ws As IFeatureWorkspace = NewGdb(TempDir(), "in.gdb")

    ' A fire point at (0, 0) in World Mercator, on a layer with its date; the setup adds the zones' states.
    Public Sub New()
        ' The setting is assigned back through the property after the change. With
        ' AddForecastState on, the zones get the state shapes the tests check.
        Dim st = Sys.Setup.Setting
        st.AddForecastState = True
        Sys.Setup.Setting = st
        Dim fires = NewClass(ws, "Fires", esriGeometryType.esriGeometryPoint, SR(3395), "FireNumber:s", "FireDate:t")
        AddFeature(fires, Pt(0, 0, SR(3395)), "FireNumber", "7", "FireDate", Day)
        Map.AddLayer(Layer(fires, "Очаги"))
    End Sub

    ' The calculator: the model (its setup first, if given), the fire layer with 4 ha a fire, the period and steps,
    ' a constant wind of 10 m/s from the west; more changes the weather or the environment; then Finish.
    ' The result as FireForecast shows it (drawn in "Пожары", chosen in the window), or Nothing.
    Friend Function Run(model As Integer, hours As Integer, stepCalc As Integer, stepSave As Integer, Optional more As Action(Of DialogCalculator) = Nothing, Optional setup As Action = Nothing) As IFireResult
        ' The steps go page by page through the wizard. Each page's fields must be set before its
        ' Next is pressed, since NextButton.PerformClick does nothing unless the button is enabled
        ' and visible.
        WhenShown(Of DialogCalculator)(Sub(d)
                                           d.cbModel.SelectedIndex = model
                                           If setup IsNot Nothing Then
                                               ' setup must register its own dialog handler before
                                               ' the model setup button opens that dialog.
                                               setup()
                                               d.buModelSetup.PerformClick()
                                           End If
                                           d.wizData.NextButton.PerformClick()
                                           d.rbFireLayer.Checked = True
                                           ' The layer is found by its place in FeatureLayers, so
                                           ' that list and the combo must be in the same order.
                                           d.cbFireLayer.SelectedIndex = d.FeatureLayers.FindIndex(Function(l) l.Name = "Очаги")
                                           ' The last area choice with 40000: 40,000 m² is the 4
                                           ' ha a fire named above.
                                           d.cbFireLayerArea.SelectedIndex = d.cbFireLayerArea.Items.Count - 1
                                           d.seFireLayerArea.Value = 40000
                                           d.cbFireLayerDate.SelectedIndex = 0
                                           d.wizData.NextButton.PerformClick()
                                           d.rbPeriodValue.Checked = True
                                           d.sePeriodValue.Value = hours
                                           ' The steps are unsynced so the calculation and save
                                           ' steps can differ, such as 600 and 1800 s in the
                                           ' cellular tests.
                                           d.ckStepSync.Checked = False
                                           d.seStepCalc.Value = stepCalc
                                           d.seStepSave.Value = stepSave
                                           d.wizData.NextButton.PerformClick()
                                           d.rbMeteoConst.Checked = True
                                           d.seMeteoConstWindSpeed.Value = 10
                                           d.seMeteoConstWindDirection.Value = 270
                                           d.seMeteoConstTemperature.Value = 20
                                           d.seMeteoConstHumidity.Value = 40
                                           d.ckVegetationUse.Checked = False
                                           d.ckReliefUse.Checked = False
                                           ' more runs after every default set here, so it can
                                           ' override any of them, for example by setting the wind
                                           ' to 0.
                                           If more IsNot Nothing Then more(d)
                                           d.wizData.NextButton.PerformClick()
                                           d.wizData.FinishButton.PerformClick()
                                       End Sub)
        ' The result is taken from the window's fire combo, which must now hold the new forecast
        ' as its selected item.
        If Not Sys.FireForecast(Nothing) Then Return Nothing
        Dim fr = CType(w.cbFireLayer.SelectedItem.Tag, IFireResult)
        Assert.Contains(fr.LayerZone, Drawn())
        Return fr
    End Function

    ' The zones of the fire as the window reads them: read back from the result's zone layer.
    Friend Function Zones(fr As IFireResult) As List(Of IFireZone)
        ' A fresh result is opened on the zone layer, so the zones come from what was stored
        ' rather than from the result in memory.
        Dim back As IFireResult = New FireResultClass
        Assert.True(back.OpenFromLayer(fr.LayerZone))
        back.ReadData()
        ' The run must produce exactly one fire, and its zones are sorted by hour.
        Return Assert.Single(back.Fires).Zones.OrderBy(Function(z) z.ZoneHour).ToList()
    End Function
End Class

''' <summary>A forecast (010) through SystemWildFire.FireForecast, read back from the zone layer (004).</summary>
Public Class ForecastTests
    Inherits ForecastFixture

    <Theory>
    <InlineData(0)>
    <InlineData(1)>
    Public Sub ZonesGrowWithTheHoursFasterDownwind(model As Integer)
        ' the ВНИИ ГО ЧС setup opens from the calculator; the peat model has none
        Dim setup = Sub() WhenShown(Of dialogVNIIGOCHS_Setup)(Sub(s)
                                                                  s.sePointCount.Value = 40
                                                                  s.OK_Button.PerformClick()
                                                              End Sub)
        ' 3 hours in 3600 s steps give zones at 1, 2 and 3 hours, the third dated Day + 3 h.
        Dim zs = Zones(Run(model, 3, 3600, 3600, setup:=If(model = 0, setup, Nothing)))
        Assert.Equal({1.0, 2.0, 3.0}, zs.Select(Function(z) z.ZoneHour))
        Assert.Equal(Day.AddHours(3), zs(2).ZoneDate)
        Assert.True(zs(0).ZoneAreaM2 < zs(1).ZoneAreaM2 AndAlso zs(1).ZoneAreaM2 < zs(2).ZoneAreaM2)
        Dim e = zs(2).Shape.Envelope
        ' The east edge must lie more than twice as far from the fire as the west edge.
        Assert.True(e.XMax > 2 * -e.XMin, "the wind from the west drives the fire east")
        ' the front moves as far each hour
        Dim front = zs.Select(Function(z) CDbl(z.Parameters.First(Function(p) p.Key.Contains("фронт")).Value)).ToList()
        ' The ratio must fall within 1/3 % of 3: a front of 100 m at 1 h needs 299 to 301 m at 3
        ' h.
        Assert.InRange(front(2) / front(0), 2.99, 3.01)
        ' the burning part and the part burned out by the hour before
        Assert.Equal({2, 3}, zs(1).StateShapes.Select(Function(s) CInt(s.State)))
    End Sub

    <Fact>
    Public Sub DatedWeatherTableTurnsADrawnFire()
        ' There is no layer fire here: a selected 200 m square graphic around the origin is the
        ' fire.
        Dim el As IElement = New PolygonElementClass With {.Geometry = Square(0, 0, 100, SR(3395))}
        CType(Map.ActiveGraphicsLayer, IGraphicsContainer).AddElement(el, 0)
        CType(Map.ActiveGraphicsLayer, IGraphicsContainerSelect).SelectElement(el)
        ' Adds one weather row: it registers the DialogMeteo handler, then presses the add button
        ' that opens it.
        Dim row = Sub(d As DialogCalculator, hour As Integer, direction As Integer)
                      WhenShown(Of DialogMeteo)(Sub(m)
                                                    m.dtpDate.Value = Day.AddHours(hour)
                                                    m.seWindSpeed.Value = 10
                                                    m.seWindDirection.Value = direction
                                                    m.OK_Button.PerformClick()
                                                End Sub)
                      d.buSeveralAdd.PerformClick()
                  End Sub
        ' Four hours: the wind blows from the west (270°) from hour 0 and from the east (90°) from
        ' hour 2, changed sharply.
        Dim zs = Zones(Run(0, 4, 3600, 3600, Sub(d)
                                                      d.rbFireGraphic.Checked = True
                                                      d.dtpFireGraphicDate.Value = Day
                                                      d.rbMeteoChange.Checked = True
                                                      d.rbMeteoChangeSharp.Checked = True
                                                      ' The rows are cleared first, so only the two added
                                                      ' here are used.
                                                      d.buSeveralClear.PerformClick()
                                                      row(d, 0, 270)
                                                      row(d, 2, 90)
                                                  End Sub))
        Assert.Equal(4, zs.Count)
        Dim e1 = zs(0).Shape.Envelope, e4 = zs(3).Shape.Envelope
        Assert.True(e1.XMax > -e1.XMin, "east in the first hour")
        Assert.True(-e4.XMin > e4.XMax, "west from the second hour on")
    End Sub

    <Fact>
    Public Sub SelectedFiresTakeTheWeatherOfTheNearestStationInTheRadius()
        Dim fires = CType(Map.Items.First(Function(l) l.Name = "Очаги"), IFeatureLayer)
        ' A second fire is added at (5000, 0) and selected. Only it should be computed, which
        ' Zones checks by expecting a single fire.
        CType(fires, IFeatureSelection).Add(AddFeature(fires.FeatureClass, Pt(5000, 0, SR(3395)), "FireNumber", "8", "FireDate", Day))
        Dim st = NewClass(ws, "Meteo", esriGeometryType.esriGeometryPoint, SR(4326), "Speed:d", "Direct:d", "Temperat:d", "Humidity:d", "MDate:t")
        ' x = 4000 is 1000 m from the fire, with 90° at hour 0 and 270° at hour 1. x = 5500 is 500
        ' m away, with 0° at hour 1. x = -90000 is 95 km away, with 90° at hour 2.
        For Each s In {New With {.X = 4000, .Dir = 90.0, .H = 0}, New With {.X = 4000, .Dir = 270.0, .H = 1}, New With {.X = 5500, .Dir = 0.0, .H = 1}, New With {.X = -90000, .Dir = 90.0, .H = 2}}
            Dim p = Pt(s.X, 0, SR(3395))
            ' The points are built in World Mercator and projected, because the station class is
            ' in WGS 84 (4326).
            p.Project(SR(4326))
            AddFeature(st, p, "Speed", 10.0, "Direct", s.Dir, "Temperat", 20.0, "Humidity", 30.0, "MDate", Day.AddHours(s.H))
        Next
        Map.AddLayer(Layer(st, "Метео"))
        Dim zs = Zones(Run(0, 2, 3600, 3600, Sub(d)
                                                      d.ckFireSelect.Checked = True
                                                      d.rbMeteoLayer.Checked = True
                                                      d.seMeteoLayerRadiusFind.Value = 20
                                                      d.ckMeteoLayerDatetime.Checked = True
                                                      d.rbMeteoLayerSharp.Checked = True
                                                  End Sub))
        ' only the selected fire; from 11:00 the nearest station says: wind from the north (the one from the east at noon is too far)
        Dim e = zs(1).Shape.Envelope
        ' The zone's centre must stay on the selected fire at x = 5000, to whole metres.
        Assert.Equal(5000, (e.XMin + e.XMax) / 2, 0)
        Assert.True(-(e.YMin) > e.YMax + 100, "south")
    End Sub

    <Fact>
    Public Sub CancelOrAZeroStepGivesNothing()
        ' Cancelling the wizard makes FireForecast return False.
        WhenShown(Of DialogCalculator)(Sub(d) d.wizData.CancelButton.PerformClick())
        Assert.False(Sys.FireForecast(Nothing))
        Dim said = False
        ' The handler waits for the message box the zero step brings up; Run then returns Nothing.
        WhenShownNamed("MessageBoxForm", Sub(m)
                                             said = True
                                             m.Close()
                                         End Sub)
        Assert.Null(Run(0, 3, 0, 3600))
        Assert.True(said)
    End Sub
End Class
