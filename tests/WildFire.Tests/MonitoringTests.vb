Imports Xunit
Imports ESRI.ArcGIS.CatalogUI
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Geodatabase
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.MonitoringManager
Imports TELRATRA.WildFire.Desktop.MonitoringResult

''' <summary>Monitoring (011) from SystemWildFire: import into the working geodatabase, extraction by date; a layer's fires read (012, 003).</summary>
Public Class MonitoringTests
    Inherits ShellFixture

    ' A monitoring layer (as loading makes them) with fires: number, latitude, longitude, hours after Day
    Private Shared Function Fires(name As String, ParamArray fs As Object()) As ESRI.ArcGIS.Carto.IFeatureLayer
        Dim g = SR(4326)
        ' Each call makes its own geodatabase in a new temporary folder, named after the layer,
        ' holding a point class with the monitoring fields.
        Dim fc = NewClass(NewGdb(TempDir(), name & ".gdb"), name, esriGeometryType.esriGeometryPoint, g, "FireNumber:s", "Source:s", "Latitude:d", "Longitude:d", "FireDate:t")
        ' fs is flat, in groups of four: number, latitude, longitude, hours after Day. For
        ' example, "1", 60.0, 30.0, 0 is fire 1 at latitude 60, longitude 30, at Day.
        For i = 0 To fs.Length - 1 Step 4
            ' The point takes longitude as x and latitude as y. Every fire gets the same Source.
            AddFeature(fc, Pt(CDbl(fs(i + 2)), CDbl(fs(i + 1)), g), "FireNumber", fs(i), "Source", "Сервис FIRMS", "Latitude", fs(i + 1), "Longitude", fs(i + 2), "FireDate", Day.AddHours(CDbl(fs(i + 3))))
        Next
        Return Layer(fc, name)
    End Function

    ' Runs the import wizard as a user: the layer, add or update, by number or by place; returns the closing message
    Private Shared Function Import(layerName As String, update As Boolean, byPlace As Boolean) As String
        ' Stays Nothing if the job shows no message.
        Dim msg As String = Nothing
        ' The dialog opens inside MonitoringImport, so the handler is registered before the job is
        ' called.
        WhenShown(Of DialogImport)(Sub(d)
                                       ' The layer is picked by its displayed name; IndexOf
                                       ' returns -1 for a name that is not listed.
                                       d.lbLayers.SelectedIndex = d.lbLayers.Items.IndexOf(layerName)
                                       ' Each radio pair is set to opposite values from one flag,
                                       ' so exactly one of each pair is on.
                                       d.rbInfoAdd.IsChecked = Not update
                                       d.rbInfoUpdate.IsChecked = update
                                       d.rbCompareNumber.IsChecked = Not byPlace
                                       d.rbComparePlace.IsChecked = byPlace
                                       d.rbPointUpdate.IsChecked = True
                                       d.seCompareDistance.Value = 2
                                       ' The distance and hour limits for matching by place.
                                       ' Day3's fire at 60.004, 30.0, five hours after day1's fire
                                       ' 1 at 60.0, 30.0, is matched within them.
                                       d.seCompareHour.Value = 48
                                       d.OK_Button.PerformClick()
                                   End Sub)
        WhenMessage(Sub(t) msg = t)
        Assert.True(Sys.MonitoringImport())
        Return msg
    End Function

    Private Shared Function ReadPoints(gdb As String) As IMonitoringResult
        ' ReadData fills Fires from the working geodatabase's FirePoint class.
        Dim mr As IMonitoringResult = New MonitoringResultClass With {.ClassFire = OpenGdb(gdb).OpenFeatureClass("FirePoint")}
        mr.ReadData()
        Return mr
    End Function

    <Fact>
    Public Sub ImportAddsThenMatchesByNumberAndByPlaceInTheWorkingGdb()
        Start()
        Dim work = IO.Path.Combine(TempDir(), "work.gdb"), msg As String = Nothing
        ' Creates the working geodatabase's structure, which the import writes into.
        Assert.True(Sys.Monitoring.VerifyOrCreateGDB(work))
        ' a map without monitoring layers: the job says so
        WhenMessage(Sub(t) msg = t)
        Assert.False(Sys.MonitoringImport())
        Assert.Equal("Отсутствуют слои для импорта", msg)

        ' Day1 has fires 1 and 2 at hour 0, day2 has fire 2 moved plus fire 3 at hour 3, and day3
        ' has fire 9 near fire 1 at hour 5.
        Map.AddLayer(Fires("day1", "1", 60.0, 30.0, 0, "2", 61.0, 31.0, 0))
        Map.AddLayer(Fires("day2", "2", 61.5, 31.5, 3, "3", 62.0, 32.0, 3))
        Map.AddLayer(Fires("day3", "9", 60.004, 30.0, 5))
        Assert.Equal("Импортировано записей: 2 из 2", Import("day1", False, False))
        ' Updating by number: fire 2 matches its earlier record and fire 3 is new, so both of the
        ' 2 records count.
        Assert.Equal("Импортировано записей: 2 из 2", Import("day2", True, False))
        ' By place, fire 9 is matched to fire 1's record, which takes number 9 and the new
        ' latitude.
        Assert.Equal("Импортировано записей: 1 из 1", Import("day3", True, True))

        Dim fs = ReadPoints(work).Fires
        Assert.Equal({"9", "2", "3"}, fs.Select(Function(f) f.FireNumber))
        Assert.Equal({60.004, 61.5, 62.0}, fs.Select(Function(f) f.Latitude))
        Assert.Equal(Day, fs(0).DateFirst)
        ' DateFirst keeps the first import's Day, and DateLast moves to the matched fire's hour 5.
        Assert.Equal(Day.AddHours(5), fs(0).DateLast)
    End Sub

    <Fact>
    Public Sub ExtractionCopiesTheFiresOfTheRangeIntoANewGdbAndShowsThem()
        Dim w = Start()
        Dim dir = TempDir(), work = IO.Path.Combine(dir, "work.gdb"), outGdb = IO.Path.Combine(dir, "archive.gdb")
        Assert.True(Sys.Monitoring.VerifyOrCreateGDB(work))
        Dim fp = OpenGdb(work).OpenFeatureClass("FirePoint")
        For d = 0 To 3
            ' Four fires, one per day from Day to Day + 3, written straight into FirePoint as
            ' active.
            AddFeature(fp, Pt(30 + d, 60, SR(4326)), "FireNumber", CStr(d), "InfoSource", "Сервис FIRMS", "Latitude", 60.0, "Longitude", 30.0 + d, "DateFirst", Day.AddDays(d), "DateLast", Day.AddDays(d), "Active", 1)
        Next
        ' Opens the working geodatabase so MonitoringVision extracts from it.
        Assert.True(Sys.Monitoring.OpenGDB(work))
        ' the user cancels: nothing extracted
        WhenShown(Of DialogVision)(Sub(v) v.Cancel_Button.PerformClick())
        Assert.False(Sys.MonitoringVision())

        Dim period As String = Nothing
        WhenShown(Of DialogVision)(Sub(v)
                                       ' Read before anything is changed, so it shows the dialog's
                                       ' initial range.
                                       period = v.laPeriod.Text
                                       v.ckPoint.Checked = True
                                       v.dtpBegin.Value = Day.AddDays(1)
                                       ' A range of Day + 1 to Day + 2 keeps fires 1 and 2 only.
                                       v.dtpEnd.Value = Day.AddDays(2)
                                       v.OK_Button.PerformClick()
                                   End Sub)
        WhenShown(Of GxDialogForm)(Sub(g)
                                       g.PathBox.Text = outGdb
                                       g.OkButton.PerformClick()
                                   End Sub)
        Assert.True(Sys.MonitoringVision())
        ' the range of the dated fires: the empty polygon class adds none
        Assert.Equal(Format(Day, "yyyy.MM.dd") & " - " & Format(Day.AddDays(3), "yyyy.MM.dd"), period)

        ' The extracted result becomes the window's selected monitoring item.
        Dim mr = CType(w.cbMonitoringLayer.SelectedItem.Tag, IMonitoringResult)
        Assert.Same(mr.LayerFire, Assert.Single(Drawn()))
        Assert.True(mr.IsPoint)
        Assert.Equal({"1", "2"}, mr.Fires.Select(Function(f) f.FireNumber))
        Assert.Equal({Day.AddDays(1), Day.AddDays(2)}, mr.Fires.Select(Function(f) f.FireDate))
        ' The new geodatabase's FirePoint holds just the two fires of the range.
        Assert.Equal(2, OpenGdb(outGdb).OpenFeatureClass("FirePoint").FeatureCount(Nothing))
    End Sub

    ' A polygon layer on the map, as the window finds it: its fires in order, each read by FireClass.
    <Fact>
    Public Sub AMonitoringLayersFiresAreReadInOrderWithTheirPlaceAndDescription()
        Start()
        Dim m = SR(3395), c = Pt(30, 60, SR(4326))
        c.Project(m)
        Dim fc = NewClass(NewGdb(TempDir(), "p.gdb"), "zones", esriGeometryType.esriGeometryPolygon, m, "FireNumber:s", "Source:s", "Latitude:d", "Longitude:d", "FireDate:t", "Temperat:d")
        ' Fire 7 stores 0 for latitude and longitude; fire 3 stores 5 and 6. Both squares share
        ' the centre c.
        AddFeature(fc, Square(c.X, c.Y, 1000, m), "FireNumber", "7", "Source", "Сервис FIRMS", "Latitude", 0.0, "Longitude", 0.0, "FireDate", Day, "Temperat", 35.5)
        AddFeature(fc, Square(c.X, c.Y, 500, m), "FireNumber", "3", "Source", "x", "Latitude", 5.0, "Longitude", 6.0, "FireDate", Day, "Temperat", 20.0)
        Map.AddLayer(Layer(fc, "zones"))
        ' DefineMonitoringResult builds one result from the polygon layer on the map.
        Dim mr = Assert.Single(Sys.DefineMonitoringResult())
        Assert.False(mr.IsPoint)
        mr.ReadData()

        Assert.True(mr.IsRead)
        Assert.Equal({"7", "3"}, mr.Fires.Select(Function(f) f.FireNumber))
        Dim f7 = mr.Fires(0)
        ' Fire 7's zero coordinates are replaced by its shape's position projected back, which
        ' rounds to 60, 30. Fire 3 keeps its stored 5.0.
        Assert.Equal({60.0, 30.0}, {Math.Round(f7.Latitude, 4), Math.Round(f7.Longitude, 4)})
        Assert.Equal(5.0, mr.Fires(1).Latitude)
        ' The class extent is 2000 wide, twice the larger square's 1000.
        Assert.Equal(2000.0, mr.GetExtentClass().Width, 6)
        Assert.Equal(35.5, f7.Temperature)
        Assert.Equal("7 01.07.2024 10:00", f7.NumberDate)
        Assert.Contains("Источник информации: Сервис FIRMS", f7.FireDescription)
        ' The 35.5 temperature appears rounded, as 36.
        Assert.Contains("Температура: 36 'С", f7.FireDescription)
        ' The class has no satellite field, so no satellite line is written.
        Assert.DoesNotContain("Спутник", f7.FireDescription)
    End Sub
End Class
