Imports Xunit
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.CatalogUI
Imports ESRI.ArcGIS.DataSourcesFile
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Geodatabase
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.MonitoringManager
Imports TELRATRA.WildFire.Desktop.ArcMap
Imports NPOI.HSSF.UserModel

''' <summary>Loading hotspots (011) through SystemWildFire.MonitoringFire: FIRMS from the local server, MCHS from an .xls sheet.</summary>
Public Class SourceTests
    Inherits ShellFixture
    ''' <summary>
    ''' Shadows the fixture's Day; every hotspot's ACQ_DATE and every MCHS date is built from it.
    ''' </summary>
    Private Shared Shadows ReadOnly Day As New Date(2024, 7, 1)

    Private Shared Function Setting(source As String) As String
        ' The per-source setting file under ApplicationData. Deleting it makes each test start
        ' from that source's defaults unless it writes the file itself; File.Delete does nothing
        ' when the file is absent.
        Dim f = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "TELRATRA", "WILDFIRE", "resource - " & source & ".setting")
        IO.File.Delete(f)
        Return f
    End Function

    Private Shared Function FreePort() As Integer
        ' Port 0 lets the system choose a free port. The listener is stopped at once, so only the
        ' number is kept.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
    End Function

    ' A FIRMS zip (shapefile hot.shp; hotspots as lon, lat, brightness K, HHMM, satellite) served on this machine,
    ' and the FIRMS setting file pointing its day link at it (areas: join within 3000 m, buffer 500 m)
    Private Shared Function ServeHotspots(areas As Boolean, ParamArray h As Object()) As FirmsServer
        Dim shp = TempDir(), g = SR(4326)
        Dim fc = NewClass(New ShapefileWorkspaceFactoryClass().OpenFromFile(shp, 0), "hot", esriGeometryType.esriGeometryPoint, g, "LATITUDE:d", "LONGITUDE:d", "BRIGHTNESS:d", "ACQ_DATE:t", "ACQ_TIME:s", "SATELLITE:s", "CONFIDENCE:d")
        ' h is flat, in groups of five: longitude, latitude, brightness, HHMM time and satellite
        ' letter. Every hotspot gets Day and confidence 80.
        For i = 0 To h.Length - 1 Step 5
            AddFeature(fc, Pt(CDbl(h(i)), CDbl(h(i + 1)), g), "LONGITUDE", h(i), "LATITUDE", h(i + 1), "BRIGHTNESS", h(i + 2), "ACQ_DATE", Day, "ACQ_TIME", h(i + 3), "SATELLITE", h(i + 4), "CONFIDENCE", 80.0)
        Next
        Call New ShapefileWorkspaceFactoryClass().OpenFromFile(shp, 0)
        Dim www = TempDir()
        Using z As New Ionic.Zip.ZipFile
            ' The shapefile's whole folder is zipped as hot24.zip in the folder the server serves.
            z.AddDirectory(shp)
            z.Save(IO.Path.Combine(www, "hot24.zip"))
        End Using
        Dim port = FreePort()
        Dim ini As New ClassINI(Setting("Сервис FIRMS"))
        ' Points the FIRMS day link at this machine's port and names the shapefile to take from
        ' the zip.
        ini.WriteStringKeyValue("Data", "DayLink", "http://127.0.0.1:" & port & "/hot24.zip")
        ini.WriteStringKeyValue("Data", "DayFile", "hot.shp")
        ini.WriteBooleanKeyValue("Data", "IsArea", areas)
        ' the source unpacks into a temporary folder named after the second it starts in
        Threading.Thread.Sleep(1000 - Now.Millisecond)
        Return New FirmsServer(www, port)
    End Function

    Private Shared Sub SaveAs(path As String)
        ' Registers the answer for the save dialog that the load opens, giving it the path to save
        ' to.
        WhenShown(Of GxDialogForm)(Sub(g)
                                       g.PathBox.Text = path
                                       g.OkButton.PerformClick()
                                   End Sub)
    End Sub

    ' Two forest districts on the map, the first selected
    Private Sub AddZones()
        Dim g = SR(4326)
        Dim zones = NewClass(NewGdb(TempDir(), "z.gdb"), "zones", esriGeometryType.esriGeometryPolygon, g, "Name:s")
        Dim lay = Layer(zones, "Лесничества")
        ' District A is selected before the layer joins the map; B stays unselected.
        CType(lay, IFeatureSelection).Add(AddFeature(zones, Square(30, 60, 0.5, g), "Name", "A"))
        AddFeature(zones, Square(31, 60, 0.3, g), "Name", "B")
        Map.AddLayer(lay)
    End Sub

    ' The results the job put into the window
    Private Shared Function Shown(w As WindowWildFire) As IMonitoringResult()
        ' Each window item's Tag holds the result the job put there, in list order.
        Return w.cbMonitoringLayer.Items.Select(Function(i) CType(i.Tag, IMonitoringResult)).ToArray()
    End Function

    <Fact>
    Public Sub FirmsLoadKeepsTheHotspotsInTheSelectedZonesWithTheirFields()
        ' Of the four hotspots, only 30.1, 60.1 and 29.8, 59.9 lie in the selected district A. The
        ' one at 31.0 is in the unselected B, and the one at 61.5 is outside both.
        Using ServeHotspots(False, 30.1, 60.1, 330.0, "0310", "T", 29.8, 59.9, 310.0, "1205", "A", 31.0, 60.0, 320.0, "0900", "T", 30.0, 61.5, 300.0, "0900", "A")
            Dim w = Start(), out = TempDir()
            AddZones()
            WhenShown(Of DialogSource)(Sub(d)
                                           d.cbResource.SelectedIndex = 0
                                           d.wizData.NextButton.PerformClick()
                                           d.rbLayer.Checked = True
                                           ' The zone is the selected features of a map layer, so
                                           ' only district A counts.
                                           d.ckSelect.Checked = True
                                           d.wizData.FinishButton.PerformClick()
                                       End Sub)
            SaveAs(IO.Path.Combine(out, "hot"))
            Assert.True(Sys.MonitoringFire())

            ' read, put into the window and drawn in the group "Пожары"
            Dim mr = Assert.Single(Shown(w))
            Assert.Same(mr.LayerFire, Assert.Single(Drawn()))
            Assert.True(mr.IsPoint)
            ' Brightness in kelvin becomes degrees: 330 - 273.15 = 56.85 and 310 - 273.15 = 36.85.
            Assert.Equal({56.85, 36.85}, mr.Fires.Select(Function(f) Math.Round(f.Temperature, 2)))
            ' ACQ_TIME "0310" is 3 hours 10 minutes after Day, and "1205" is 12 hours 5 minutes
            ' after it.
            Assert.Equal({Day.AddHours(3).AddMinutes(10), Day.AddHours(12).AddMinutes(5)}, mr.Fires.Select(Function(f) f.FireDate))
            ' Satellite letters T and A become Terra and Aqua.
            Assert.Equal({"Terra", "Aqua"}, mr.Fires.Select(Function(f) f.Satellite))
            Assert.Equal({60.1, 59.9}, mr.Fires.Select(Function(f) f.Latitude))
            Call New ShapefileWorkspaceFactoryClass().OpenFromFile(out, 0)
            Assert.True(IO.File.Exists(IO.Path.Combine(out, "hot.shp")))

            ' a second load under the same name cannot create its class: it ends with no result and no message
            Threading.Thread.Sleep(1000 - Now.Millisecond)
            ' The wizard is taken as it opens, with the source and zone choices of the first load.
            WhenShown(Of DialogSource)(Sub(d)
                                           d.wizData.NextButton.PerformClick()
                                           d.wizData.FinishButton.PerformClick()
                                       End Sub)
            SaveAs(IO.Path.Combine(out, "hot"))
            ' WhenMessage returns a handle, disposed after the call so the handler does not reach
            ' later steps.
            Dim msg As String = Nothing, tm = WhenMessage(Sub(t) msg = t)
            Assert.False(Sys.MonitoringFire())
            tm.Dispose()
            Assert.Null(msg)
            Assert.Single(Shown(w))
        End Using
    End Sub

    <Fact>
    Public Sub FirmsJoinsNearHotspotsIntoPolygons()
        ' Three hotspots lie 0.01 degree apart around 30.0, 60.0; the fourth is at 30.5, 60.5.
        ' With areas on, the near ones join into one polygon.
        Using ServeHotspots(True, 30.0, 60.0, 330.0, "0310", "T", 30.01, 60.0, 330.0, "0310", "T", 30.0, 60.01, 330.0, "0310", "T", 30.5, 60.5, 330.0, "0310", "A")
            Dim w = Start(), dir = TempDir()
            NewGdb(dir, "out.gdb")
            WhenShown(Of DialogSource)(Sub(d)
                                           d.cbResource.SelectedIndex = 0
                                           d.wizData.NextButton.PerformClick()
                                           ' No zone, so all four hotspots are kept.
                                           d.rbNothing.Checked = True
                                           d.wizData.FinishButton.PerformClick()
                                       End Sub)
            SaveAs(IO.Path.Combine(dir, "out.gdb", "hot"))
            Assert.True(Sys.MonitoringFire())

            Dim res = Shown(w)
            ' The point result comes first, then the joined polygons.
            Assert.Equal({True, False}, res.Select(Function(r) r.IsPoint))
            Assert.Equal(2, Drawn().Count)
            Dim polys = res(1).ClassFire
            Assert.Equal("hot_polygon", CType(polys, IDataset).Name)
            Dim cur = polys.Search(Nothing, False), rows As New List(Of IFeature)
            Dim f = cur.NextFeature
            Do Until f Is Nothing
                rows.Add(f)
                f = cur.NextFeature
            Loop
            ' The joined polygon counts 3 points, the lone hotspot 1. Their latitudes round to
            ' 60.0 and 60.5.
            Assert.Equal({3, 1}, rows.Select(Function(r) CInt(r.Value(r.Fields.FindField("PointCount")))))
            Assert.Equal({60.0, 60.5}, rows.Select(Function(r) Math.Round(CDbl(r.Value(r.Fields.FindField("Latitude"))), 1)))
            Assert.True(CType(rows(0).Shape, IRelationalOperator).Contains(Pt(30.01, 60.0, SR(4326))))
        End Using
    End Sub

    ' An MCHS workbook: sheet "Лист1" empty, sheet "Данные" with the "Координаты" header in C3 and rows below it
    Private Shared Function MchsWorkbook(ParamArray rows As Object()()) As String
        Dim wb As New HSSFWorkbook, dates = wb.CreateCellStyle()
        ' The date style makes the Date cells read as dates, not plain numbers.
        dates.DataFormat = wb.CreateDataFormat().GetFormat("dd.mm.yyyy")
        wb.CreateSheet("Лист1")
        Dim sh = wb.CreateSheet("Данные")
        ' Row and cell indexes start at 0, so row 2, cell 2 is C3.
        sh.CreateRow(2).CreateCell(2).SetCellValue("Координаты")
        For r = 0 To rows.Length - 1
            ' Data rows start one row below the header, and their values fill from column B.
            Dim row = sh.CreateRow(3 + r)
            For c = 0 To rows(r).Length - 1
                Dim cell = row.CreateCell(1 + c), v = rows(r)(c)
                If TypeOf v Is String Then
                    cell.SetCellValue(CStr(v))
                ElseIf TypeOf v Is Date Then
                    cell.SetCellValue(CDate(v))
                    cell.CellStyle = dates
                Else
                    ' Anything neither String nor Date goes through CDbl.
                    cell.SetCellValue(CDbl(v))
                End If
            Next
        Next
        Dim f = IO.Path.Combine(TempDir(), "mchs.xls")
        Using s = IO.File.Create(f)
            wb.Write(s)
        End Using
        Return f
    End Function

    ' The MCHS sheet chosen with the wizard's setup button, the drawn zone; the next session's wizard opens as the user left it.
    <Fact>
    Public Sub MchsLoadsTheDecodedPointsInTheZoneAndTheNextWizardKeepsTheChoice()
        ' Rows 101 and 103 lie within the drawn square around 30, 60; row 102 at latitude 61.5
        ' does not.
        Dim xls = MchsWorkbook(
            New Object() {"101", 60.1, 30.1, "Вязьма", 45.0, 12.5, "Вяземское", Day, Day.AddDays(1), 2.5, "Действует", Day.AddDays(1), 3.0, 2.0, 1.0, 0.5, "нет"},
            New Object() {"102", 61.5, 30.0, "Сычёвка", 90.0, 3.0, "Сычёвское", Day, Day, 1.0, "Локализован", Day, 1.0, 1.0, 0.0, 0.0, ""},
            New Object() {"103", 59.8, 29.9, "Гжатск", 180.0, 7.0, "Гжатское", Day, Day.AddDays(2), 0.4, "Ликвидирован", Day.AddDays(2), 0.4, 0.4, 0.0, 0.0, ""})
        ' Only the file is set; the sheet is picked in DialogMCHS, opened by the wizard's setup
        ' button.
        Call New ClassINI(Setting("Данные МЧС")).WriteStringKeyValue("Data", "FileLink", xls)
        Dim w = Start()
        AddZones()
        Dim el As IElement = New PolygonElementClass With {.Geometry = Square(30, 60, 0.5, SR(4326))}
        CType(Map.ActiveGraphicsLayer, IGraphicsContainer).AddElement(el, 0)
        ' The selected graphic becomes the zone when the wizard's graphic option is chosen.
        CType(Map.ActiveGraphicsLayer, IGraphicsContainerSelect).SelectElement(el)
        WhenShown(Of DialogMCHS)(Sub(d)
                                     d.cbSheet.SelectedIndex = d.cbSheet.FindStringExact("Данные$")
                                     d.OK_Button.PerformClick()
                                 End Sub)
        WhenShown(Of DialogSource)(Sub(d)
                                       d.cbResource.SelectedIndex = 1
                                       d.buResourceSetup.PerformClick()
                                       d.wizData.NextButton.PerformClick()
                                       d.rbGraphic.Checked = True
                                       d.wizData.FinishButton.PerformClick()
                                   End Sub)
        SaveAs(IO.Path.Combine(TempDir(), "mchs"))
        Assert.True(Sys.MonitoringFire())
        Dim mr = Assert.Single(Shown(w))
        Assert.Equal({"101", "103"}, mr.Fires.Select(Function(f) f.FireNumber))
        Assert.Equal({"Вязьма", "Гжатск"}, mr.Fires.Select(Function(f) f.TownName))
        Assert.Equal({59.8, 29.9, 180.0, 7.0}, {mr.Fires(1).Latitude, mr.Fires(1).Longitude, mr.Fires(1).TownAzimut, mr.Fires(1).TownDistance})
        Assert.Equal({Day, Day.AddDays(1)}, {mr.Fires(0).DateFirst, mr.Fires(0).FireDate})
        ' The row's 2.5 becomes a FireArea of 25000, ten thousand times as much, while AreaAll and
        ' AreaGrowthForest keep 3.0 and 0.5.
        Assert.Equal({25000.0, 3.0, 0.5}, {mr.Fires(0).FireArea, mr.Fires(0).AreaAll, mr.Fires(0).AreaGrowthForest})
        ' The dictionary holds the value 3.0 as the text "3".
        Assert.Equal("3", mr.Fires(0).Dictionary.First(Function(d) d.Key = "Площадь регистрация").Value)
        Assert.Equal("Действует", mr.Fires(0).StateDescription)

        ' ArcMap again: the user takes the wizard as it opens (the source, its sheet, the drawn zone)
        NextSession()
        WhenShown(Of DialogSource)(Sub(d)
                                       d.wizData.NextButton.PerformClick()
                                       d.wizData.FinishButton.PerformClick()
                                   End Sub)
        SaveAs(IO.Path.Combine(TempDir(), "mchs"))
        Assert.True(Sys.MonitoringFire())
        ' The second result repeats 101 and 103, so the source, its sheet and the drawn zone were
        ' kept across the session.
        Assert.Equal({"101", "103"}, Shown(w)(1).Fires.Select(Function(f) f.FireNumber))
    End Sub

    ' Each source saved to a geodatabase, then to a folder: the folder's shapefile holds the second load's hotspots.
    <Fact>
    Public Sub ALoadSavedToAFolderAfterOneToAGeodatabaseKeepsItsHotspots()
        Dim xls = MchsWorkbook(New Object() {"101", 60.1, 30.1, "Вязьма", 45.0, 12.5, "Вяземское", Day, Day, 2.5, "Действует", Day, 3.0, 2.0, 1.0, 0.5, ""})
        Dim ini As New ClassINI(Setting("Данные МЧС"))
        ini.WriteStringKeyValue("Data", "FileLink", xls)
        ' With the sheet already set, no sheet dialog is needed before loading.
        ini.WriteStringKeyValue("Data", "SheetName", "Данные$")
        Using ServeHotspots(False, 30.1, 60.1, 330.0, "0310", "T", 29.8, 59.9, 310.0, "1205", "A")
            Dim w = Start(), dir = TempDir()
            NewGdb(dir, "out.gdb")
            ' Loads go first to the geodatabase, then to the folder.
            For Each place In {IO.Path.Combine(dir, "out.gdb"), dir}
                ' the FIRMS download unpacks into a folder named after the second
                Threading.Thread.Sleep(1000 - Now.Millisecond)
                ' Source 0 is FIRMS and source 1 is MCHS; each is saved as hot0 or hot1.
                For Each source In {0, 1}
                    WhenShown(Of DialogSource)(Sub(d)
                                                   d.cbResource.SelectedIndex = source
                                                   d.wizData.NextButton.PerformClick()
                                                   d.rbNothing.Checked = True
                                                   d.wizData.FinishButton.PerformClick()
                                               End Sub)
                    SaveAs(IO.Path.Combine(place, "hot" & source))
                    ' a load that finds nothing says so in a message box
                    Dim msg As String = Nothing, tm = WhenMessage(Sub(t) msg = t)
                    Assert.True(Sys.MonitoringFire())
                    tm.Dispose()
                    ' No message means each load found hotspots.
                    Assert.Null(msg)
                Next
            Next
            Assert.Equal(4, Shown(w).Length)
            Dim shp = CType(New ShapefileWorkspaceFactoryClass().OpenFromFile(dir, 0), IFeatureWorkspace)
            ' The folder's hot0 holds the 2 FIRMS hotspots and hot1 holds the single MCHS row.
            Assert.Equal({2, 1}, {0, 1}.Select(Function(s) shp.OpenFeatureClass("hot" & s).FeatureCount(Nothing)))
        End Using
    End Sub

    <Fact>
    Public Sub UnreadableSourcesEndTheLoadWithoutResults()
        ' Nothing listens on this port, so the FIRMS download fails.
        Call New ClassINI(Setting("Сервис FIRMS")).WriteStringKeyValue("Data", "DayLink", "http://127.0.0.1:" & FreePort() & "/hot24.zip")
        ' Points the MCHS source at a workbook that does not exist.
        Call New ClassINI(Setting("Данные МЧС")).WriteStringKeyValue("Data", "FileLink", IO.Path.Combine(TempDir(), "none.xls"))
        Start()
        Dim msg As String = Nothing
        WhenShown(Of DialogSource)(Sub(d)
                                       d.cbResource.SelectedIndex = 0
                                       ' Registered inside the wizard because clicking Next checks
                                       ' the chosen source and shows the message there.
                                       WhenMessage(Sub(t) msg = t)
                                       d.wizData.NextButton.PerformClick()
                                       d.wizData.CancelButton.PerformClick()
                                   End Sub)
        Assert.False(Sys.MonitoringFire())
        Assert.Equal("Ресурс не доступен. Проверьте ссылку на источник данных", msg)

        SaveAs(IO.Path.Combine(TempDir(), "mchs"))
        ' Called directly with an empty zone list, the MCHS source's MasterLoad gives Nothing when
        ' its workbook is missing.
        Assert.Null(Sys.Monitoring.ResourcesData(1).MasterLoad(New List(Of IPolygon), Sys.Indicator))
    End Sub
End Class
