Imports Xunit
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Geodatabase
Imports TELRATRA.WildFire.Desktop.Interface

''' <summary>A forecast result (004) read back from its zone layer on the map, as SystemWildFire finds it.</summary>
Public Class ForecastResultTests
    Inherits ShellFixture

    ' One run's geodatabase: fire 1 with two zones (whole, burning and burned parts), fires 2 and 3 with one each,
    ' both numbered from 1 as each fire's zones are.
    Private Shared Function StoredRun() As String
        Dim folder = TempDir()
        Dim ws = NewGdb(folder, "run.gdb")
        Dim m = SR(3395)
        Dim fires = NewClass(ws, "ClassFire", esriGeometryType.esriGeometryPoint, m, "FireID:i", "FireNumber:s", "FireDate:t", "FireArea:d", "Longitude:d", "Latitude:d", "Source:s")
        AddFeature(fires, Pt(0, 0, m), "FireID", 1, "FireNumber", "A1", "FireDate", Day, "FireArea", 100.0, "Longitude", 0.0, "Latitude", 0.0)
        AddFeature(fires, Pt(5000, 0, m), "FireID", 2, "FireNumber", "A2", "FireDate", Day, "FireArea", 50.0, "Longitude", 0.045, "Latitude", 0.0)
        AddFeature(fires, Pt(9000, 0, m), "FireID", 3, "FireNumber", "A3", "FireDate", Day, "FireArea", 50.0, "Longitude", 0.081, "Latitude", 0.0)
        Dim zones = NewClass(ws, "ClassZone", esriGeometryType.esriGeometryPolygon, m, "FireID:i", "ZoneIndex:i", "State:i", "DateZone:t", "TotalHours:d", "ZoneArea:d", "DistFront:d")
        ' Square takes a half side: zone 1 is 100 m across (10,000 m²) and zone 2 is 200 m across
        ' (40,000 m²). Zone 2's state-2 row holds 30,000 m² and its state-3 row the 10,000 m² of
        ' zone 1.
        AddFeature(zones, Square(0, 0, 50, m), "FireID", 1, "ZoneIndex", 1, "State", 0, "DateZone", Day.AddHours(1), "TotalHours", 1.0, "ZoneArea", 10000.0, "DistFront", 50.0)
        AddFeature(zones, Square(0, 0, 50, m), "FireID", 1, "ZoneIndex", 1, "State", 2, "DateZone", Day.AddHours(1), "TotalHours", 1.0, "ZoneArea", 10000.0, "DistFront", 50.0)
        AddFeature(zones, Square(0, 0, 100, m), "FireID", 1, "ZoneIndex", 2, "State", 0, "DateZone", Day.AddHours(2), "TotalHours", 2.0, "ZoneArea", 40000.0, "DistFront", 100.0)
        AddFeature(zones, Square(0, 0, 100, m), "FireID", 1, "ZoneIndex", 2, "State", 2, "DateZone", Day.AddHours(2), "TotalHours", 2.0, "ZoneArea", 30000.0, "DistFront", 100.0)
        AddFeature(zones, Square(0, 0, 50, m), "FireID", 1, "ZoneIndex", 2, "State", 3, "DateZone", Day.AddHours(2), "TotalHours", 2.0, "ZoneArea", 10000.0, "DistFront", 100.0)
        AddFeature(zones, Square(5000, 0, 30, m), "FireID", 2, "ZoneIndex", 1, "State", 0, "DateZone", Day.AddHours(1), "TotalHours", 1.0, "ZoneArea", 3600.0, "DistFront", 30.0)
        AddFeature(zones, Square(9000, 0, 30, m), "FireID", 3, "ZoneIndex", 1, "State", 0, "DateZone", Day.AddHours(1), "TotalHours", 1.0, "ZoneArea", 3600.0, "DistFront", 30.0)
        Dim data = NewTable(ws, "TableData", "DName:s", "DValue:s")
        ' The Параметр row gives a field, its label and its unit, separated by semicolons. The
        ' description asserted later reads "Фронт: 100 м" from it.
        AddRow(data, "DName", "Параметр", "DValue", "DistFront;Фронт;м")
        AddRow(data, "DName", "Состояние", "DValue", "да")
        Return IO.Path.Combine(folder, "run.gdb")
    End Function

    <Fact>
    Public Sub ReadsFiresZonesStatesAndParametersFromTheZoneLayer()
        Start()
        ' Only the zone class goes on the map. Fire numbers such as A1 exist only in ClassFire, so
        ' reading them shows the result finds that class in the same geodatabase.
        Map.AddLayer(Layer(OpenGdb(StoredRun()).OpenFeatureClass("ClassZone"), "zones"))
        ' Exactly one result is expected for the one zone layer.
        Dim fr = Assert.Single(Sys.DefineFireResult())
        Assert.True(fr.IsCorrect)
        fr.ReadData()

        Assert.True(fr.IsRead)
        Assert.True(fr.IsStates)
        Assert.Equal({"ZoneArea", "DistFront"}, fr.Parameters.Select(Function(p) p.Key))
        Assert.Equal(3, fr.Fires.Count)
        Dim f1 = fr.Fires.First(Function(f) f.FireID = 1)
        Assert.Equal("A1", f1.FireNumber)
        Assert.Equal({1.0, 2.0}, f1.Zones.Select(Function(z) z.ZoneHour))
        ' The 40,000 m² of zone 2 give 4.0 ha.
        Assert.Equal(4.0, f1.Zones(1).ZoneAreaGA, 6)
        ' The state-0 row is not among the state shapes; only the rows of states 2 and 3 are.
        Assert.Equal({2, 3}, f1.Zones(1).StateShapes.Select(Function(s) CInt(s.State)))
        Assert.Contains("Фронт: 100 м", f1.Zones(1).ZoneDescription)
        Assert.Equal(Day.AddHours(2), f1.DateLast)
        ' The extent is the 200 m square of zone 2, the larger zone.
        Assert.Equal(200.0, f1.ZoneExtent.Width, 6)
        Assert.Single(fr.Fires.First(Function(f) f.FireID = 2).Zones)
        Assert.Single(fr.Fires.First(Function(f) f.FireID = 3).Zones)

        Dim series = fr.ParametersByFire(1, "ZoneArea").ToList()
        ' The series takes the state-0 areas, 10,000 and 40,000, not the 30,000 of the state-2
        ' row.
        Assert.Equal({10000.0, 40000.0}, series.Select(Function(v) v.DVValue))
        Assert.Equal(Day.AddHours(2), series(1).DVDateTime)
    End Sub
End Class
