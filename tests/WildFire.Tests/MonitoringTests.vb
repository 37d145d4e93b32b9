Imports Xunit
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.CatalogUI
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Geodatabase
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.GIS
Imports TELRATRA.WildFire.Desktop.Indicator
Imports TELRATRA.WildFire.Desktop.MonitoringManager
Imports TELRATRA.WildFire.Desktop.MonitoringResult

''' <summary>Monitoring (011): the working geodatabase, import of monitoring layers, extraction by date; MonitoringResultClass.</summary>
Public Class MonitoringTests
    Private Shared ReadOnly Day As New Date(2024, 7, 1, 10, 0, 0)
    Private ReadOnly gis As New GISClass, ind As New IndicatorClass

    ' ArcMap with these layers; the GIS and the indicator work on it as the system sets them
    Private Sub OnMap(ParamArray lays As ILayer())
        Dim app As New MxApplication
        For Each l In lays
            CType(app.Document, IMxDocument).FocusMap.AddLayer(l)
        Next
        gis.Application = app
        ind.Application = app
    End Sub

    ' A monitoring layer (as loading makes them) with fires: number, latitude, longitude, hours after Day
    Private Shared Function Hotspots(name As String, ParamArray fires As Object()) As IFeatureLayer
        Dim g = SR(4326)
        Dim fc = NewClass(NewGdb(TempDir(), name & ".gdb"), name, esriGeometryType.esriGeometryPoint, g, "FireNumber:s", "Source:s", "Latitude:d", "Longitude:d", "FireDate:t")
        For i = 0 To fires.Length - 1 Step 4
            AddFeature(fc, Pt(CDbl(fires(i + 2)), CDbl(fires(i + 1)), g), "FireNumber", fires(i), "Source", "Сервис FIRMS", "Latitude", fires(i + 1), "Longitude", fires(i + 2), "FireDate", Day.AddHours(CDbl(fires(i + 3))))
        Next
        Return Layer(fc, name)
    End Function

    ' Runs the import wizard as a user: the layer, add or update, by number or by place; returns the closing message
    Private Function Import(m As IMonitoringManager, layerName As String, update As Boolean, byPlace As Boolean) As String
        Dim msg As String = Nothing
        WhenShown(Of DialogImport)(Sub(d)
                                       d.lbLayers.SelectedIndex = d.lbLayers.Items.IndexOf(layerName)
                                       d.rbInfoAdd.IsChecked = Not update
                                       d.rbInfoUpdate.IsChecked = update
                                       d.rbCompareNumber.IsChecked = Not byPlace
                                       d.rbComparePlace.IsChecked = byPlace
                                       d.rbPointUpdate.IsChecked = True
                                       d.seCompareDistance.Value = 2
                                       d.seCompareHour.Value = 48
                                       d.OK_Button.PerformClick()
                                   End Sub)
        WhenMessage(Sub(t) msg = t)
        Assert.True(m.MasterImport(gis, ind))
        Return msg
    End Function

    Private Shared Function ReadPoints(gdb As String) As IMonitoringResult
        Dim mr As IMonitoringResult = New MonitoringResultClass With {.ClassFire = OpenGdb(gdb).OpenFeatureClass("FirePoint")}
        mr.ReadData()
        Return mr
    End Function

    <Fact>
    Public Sub ImportAddsThenMatchesByNumberAndByPlaceInTheWorkingGdb()
        Dim work = IO.Path.Combine(TempDir(), "work.gdb")
        Dim m As New MonitoringManagerClass
        Assert.True(m.VerifyOrCreateGDB(work))
        OnMap(Hotspots("day1", "1", 60.0, 30.0, 0, "2", 61.0, 31.0, 0),
              Hotspots("day2", "2", 61.5, 31.5, 3, "3", 62.0, 32.0, 3),
              Hotspots("day3", "9", 60.004, 30.0, 5))

        Assert.Equal("Импортировано записей: 2 из 2", Import(m, "day1", False, False))
        Assert.Equal("Импортировано записей: 2 из 2", Import(m, "day2", True, False))
        Assert.Equal("Импортировано записей: 1 из 1", Import(m, "day3", True, True))

        Dim again As New MonitoringManagerClass
        Assert.True(again.OpenGDB(work))
        Assert.True(again.IsReady)
        Dim fires = ReadPoints(work).Fires
        Assert.Equal({"9", "2", "3"}, fires.Select(Function(f) f.FireNumber))
        Assert.Equal({60.004, 61.5, 62.0}, fires.Select(Function(f) f.Latitude))
        Assert.Equal(Day, fires(0).DateFirst)
        Assert.Equal(Day.AddHours(5), fires(0).DateLast)
    End Sub

    <Fact>
    Public Sub ImportWithoutMonitoringLayersSaysSo()
        OnMap()
        Dim msg As String = Nothing
        WhenMessage(Sub(t) msg = t)
        Assert.False(New MonitoringManagerClass().MasterImport(gis, ind))
        Assert.Equal("Отсутствуют слои для импорта", msg)
    End Sub

    <Fact>
    Public Sub ExtractionCopiesTheFiresOfTheRangeIntoANewGdb()
        Dim dir = TempDir(), work = IO.Path.Combine(dir, "work.gdb"), outGdb = IO.Path.Combine(dir, "archive.gdb")
        Assert.True(New MonitoringManagerClass().VerifyOrCreateGDB(work))
        Dim fp = OpenGdb(work).OpenFeatureClass("FirePoint")
        For d = 0 To 3
            AddFeature(fp, Pt(30 + d, 60, SR(4326)), "FireNumber", CStr(d), "InfoSource", "Сервис FIRMS", "Latitude", 60.0, "Longitude", 30.0 + d, "DateFirst", Day.AddDays(d), "DateLast", Day.AddDays(d), "Active", 1)
        Next
        OnMap()
        Dim m As New MonitoringManagerClass
        Assert.True(m.OpenGDB(work))

        WhenShown(Of DialogVision)(Sub(v)
                                       v.ckPoint.Checked = True
                                       v.dtpBegin.Value = Day.AddDays(1)
                                       v.dtpEnd.Value = Day.AddDays(2)
                                       v.OK_Button.PerformClick()
                                   End Sub)
        WhenShown(Of GxDialogForm)(Sub(g)
                                       g.PathBox.Text = outGdb
                                       g.OkButton.PerformClick()
                                   End Sub)
        Dim res = m.MasterVision(ind, New SSetting)

        Dim mr = Assert.Single(res)
        Assert.True(mr.IsPoint)
        Assert.Equal({"1", "2"}, mr.Fires.Select(Function(f) f.FireNumber))
        Assert.Equal({Day.AddDays(1), Day.AddDays(2)}, mr.Fires.Select(Function(f) f.FireDate))
        Assert.Equal(2, OpenGdb(outGdb).OpenFeatureClass("FirePoint").FeatureCount(Nothing))
    End Sub

    <Fact>
    Public Sub MonitoringResultReadsALayersFiresInOrder()
        Dim m = SR(3395)
        Dim fc = NewClass(NewGdb(TempDir(), "p.gdb"), "zones", esriGeometryType.esriGeometryPolygon, m, "FireNumber:s", "Source:s", "Latitude:d", "Longitude:d", "FireDate:t")
        AddFeature(fc, Square(111319.49, 0, 1000, m), "FireNumber", "7", "Source", "x", "Latitude", 0.0, "Longitude", 0.0, "FireDate", Day)
        AddFeature(fc, Square(111319.49, 0, 500, m), "FireNumber", "3", "Source", "x", "Latitude", 5.0, "Longitude", 6.0, "FireDate", Day)
        Dim mr As IMonitoringResult = New MonitoringResultClass
        Assert.True(mr.OpenFromLayer(Layer(fc, "zones")))
        Assert.False(mr.IsPoint)
        mr.ReadData()

        Assert.True(mr.IsRead)
        Assert.Equal({"7", "3"}, mr.Fires.Select(Function(f) f.FireNumber))
        Assert.Equal(1.0, mr.Fires(0).Longitude, 4)
        Assert.Equal(5.0, mr.Fires(1).Latitude)
        Assert.Equal(2000.0, mr.GetExtentClass().Width, 6)
    End Sub
End Class
