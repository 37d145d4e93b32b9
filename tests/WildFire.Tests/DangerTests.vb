Imports Xunit
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Carto
Imports Telerik.WinControls.Enumerations
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.FireResult
Imports TELRATRA.WildFire.Desktop.DangerManager
Imports TELRATRA.WildFire.Desktop.ArcMap

''' <summary>Objects at risk (009) from SystemWildFire.FireDanger: the forecast zones against the map's object layers, chosen in DialogDanger.</summary>
Public Class DangerTests
    Inherits ShellFixture
    ''' <summary>
    ''' The user settings file DialogDanger starts from, under the section WildFire_DangerWizard.
    ''' </summary>
    Private ReadOnly IniFile As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\TELRATRA\WILDFIRE\WildFire.user"
    ''' <summary>
    ''' Start runs as a field initializer, before the constructor builds the map, so the window
    ''' exists first.
    ''' </summary>
    Private ReadOnly w As WindowWildFire = Start()
    Private Fr As IFireResult

    ' A map (World Mercator, units = m): forecast zones at 1 h ([-1000,1000]²) and 2 h (grown east, [-1000,3000]x[-2000,2000]),
    ' and points, lines, polygons inside zone 1 (or around it), inside zone 2 only, near the zones, far.
    Public Sub New()
        Dim m = SR(3395), ws = NewGdb(TempDir(), "map.gdb")
        Dim zones = NewClass(ws, "ClassZone", esriGeometryType.esriGeometryPolygon, m, "FireID:i", "ZoneIndex:i", "State:i", "DateZone:t", "TotalHours:d", "ZoneArea:d")
        ' Square takes a half side. Zone 1 spans [-1000, 1000]² = 4,000,000 m², and zone 2 spans
        ' [-1000, 3000] × [-2000, 2000] = 16,000,000 m², the ZoneArea values stored.
        AddFeature(zones, Square(0, 0, 1000, m), "FireID", 1, "ZoneIndex", 1, "State", 0, "DateZone", Day.AddHours(1), "TotalHours", 1.0, "ZoneArea", 4000000.0)
        AddFeature(zones, Square(1000, 0, 2000, m), "FireID", 1, "ZoneIndex", 2, "State", 0, "DateZone", Day.AddHours(2), "TotalHours", 2.0, "ZoneArea", 16000000.0)
        NewTable(ws, "TableData", "DName:s", "DValue:s")   ' the data table the window reads
        Dim pts = NewClass(ws, "Points", esriGeometryType.esriGeometryPoint, m, "Name:s")
        ' P3 at (-1500, 1500) lies 500 m west of zone 2 but about 707 m from zone 1's corner. That
        ' is why it is later listed with zone 2 and 500 m.
        For Each p In {({"P1", 0, 0}), ({"P2", 1500, 0}), ({"P3", -1500, 1500}), ({"P4", 9000, 9000})}
            AddFeature(pts, Pt(p(1), p(2), m), "Name", p(0))
        Next
        Dim lns = NewClass(ws, "Lines", esriGeometryType.esriGeometryPolyline, m, "Name:s")
        ' L1 is 6000 m long and 2000 m of it lie in zone 1, the 33 % expected. L3, at x = 3300,
        ' lies 300 m east of zone 2.
        For Each l In {({"L1", -3000, 0, 3000, 0}), ({"L2", -500, 500, 500, 500}), ({"L3", 3300, -500, 3300, 500}), ({"L4", 9000, 0, 9000, 500})}
            Dim pc As IPointCollection = New PolylineClass
            pc.AddPoint(Pt(l(1), l(2), m)) : pc.AddPoint(Pt(l(3), l(4), m))
            AddFeature(lns, pc, "Name", l(0))
        Next
        Dim pls = NewClass(ws, "Areas", esriGeometryType.esriGeometryPolygon, m, "Name:s")
        ' A1 spans [500, 1500]², a quarter of it in zone 1 (25 %). A5 spans [-1100, 1100]², with
        ' 4,000,000 of its 4,840,000 m² in zone 1 (83 %). A3 starts 300 m north of zone 2.
        For Each a In {({"A1", 1000, 1000, 500}), ({"A2", 0, 0, 200}), ({"A3", 1000, 2600, 300}), ({"A4", 20000, 0, 100}), ({"A5", 0, 0, 1100})}
            AddFeature(pls, Square(a(1), a(2), a(3), m), "Name", a(0))
        Next
        Dim zl = Layer(zones, "Прогноз")
        ' The danger result later lists these object layers in the reverse of this loop's order.
        For Each fl In {zl, Layer(pls, "Участки"), Layer(lns, "Дороги"), Layer(pts, "Пункты")}
            Map.AddLayer(fl)
        Next
        Fr = New FireResultClass
        Fr.OpenFromLayer(zl)
    End Sub

    ' The user checks all object layers, sets "search outside" and the radius (km), presses OK.
    Private Shared Sub Choose(findOut As Boolean, km As Decimal)
        ' This only registers the dialog handler, so it must be called before the code that opens
        ' DialogDanger.
        WhenShown(Of DialogDanger)(Sub(d)
                                       For Each it In d.lvObjects.Items : it.CheckState = ToggleState.On : Next
                                       d.ckOut.Checked = findOut
                                       d.seDistance.Value = km
                                       d.OK_Button.PerformClick()
                                   End Sub)
    End Sub

    Private Shared Function Listing(dr As IDangerResult) As String()
        ' Trim drops the trailing space left when an object has no direction label.
        Return dr.Objects.Select(Function(o) $"{o.Name} {o.ZoneOID} {o.ZoneHour} {o.FireDescription} {o.AzimutLabel}".Trim()).ToArray()
    End Function

    <Fact>
    Public Sub ListsTheObjectsTheZonesReachWithTheirFirstZoneAndBurntPart()
        Choose(False, 1)
        Assert.True(Sys.FireDanger(Fr))
        Dim dr = WindowWildFire.DangerResult

        Assert.Equal({"Пункты", "Дороги", "Участки"}, dr.Layers.Select(Function(l) l.Name))
        ' Each object appears once, with the first zone that reaches it. P2 lies outside zone 1
        ' and so carries zone 2.
        Assert.Equal({"P1 1 1 да (100%)", "L1 1 1 да (33 %)", "L2 1 1 да (100 %)", "A1 1 1 да (25 %)", "A2 1 1 да (100 %)", "A5 1 1 да (83 %)", "P2 2 2 да (100%)"}, Listing(dr))
        Assert.Equal(Day.AddHours(2), dr.FindObject(0, 2).ZoneDate)
        Assert.Equal(2, dr.CountByLayer(1))
        Dim all = dr.ExtentByLayer(-1)
        ' These bounds join L1's x span with zone 2's y span; no listed object reaches y = ±2000.
        Assert.Equal({-3000.0, -2000.0, 3000.0, 2000.0}, {all.XMin, all.YMin, all.XMax, all.YMax})

        ' the window's danger tab: all objects or one layer's; a row's zoom button, pressed again, shows the same extent
        Assert.Equal({"все объекты (7)", "Пункты (2)", "Дороги (2)", "Участки (3)"}, Texts(w.cbDangerLayer))
        Assert.Equal(7, w.taDanger.Rows.Count)
        w.cbDangerLayer.SelectedIndex = 1
        Assert.Equal({"1 P1", "2 P2"}, w.taDanger.Rows.Select(Function(r) r.Cells(1).Value))
        Assert.False(w.taDanger.Columns(0).IsVisible)
        Assert.Equal(Zoomed(Sub() w.taDanger.ClickCell(0, 5)), Zoomed(Sub() w.taDanger.ClickCell(0, 5)))
    End Sub

    <Fact>
    Public Sub SearchOutsideAddsNearObjectsWithDistanceAndDirectionAndKeepsWhollyInsideOnesBurning()
        ' With a 1 km radius, P3 (500 m) and L3 and A3 (300 m each) are added. P4, L4 and A4 lie
        ' several kilometres away and stay out.
        Choose(True, 1)
        Dim dr = Sys.Danger.MasterCalculate(Sys.GIS, Sys.Indicator, Fr)

        Assert.Equal({"P1 1 1 да (100%)", "P2 2 2 да (100%)", "P3 2 2 нет (500 м.) Юго-Вос", "L1 1 1 да (33 %)", "L2 1 1 да (100 %)",
                      "A1 1 1 да (25 %)", "A2 1 1 да (100 %)", "A5 1 1 да (83 %)", "L3 2 2 нет (300 м.) Зап", "A3 2 2 нет (300 м.) Юг"}, Listing(dr))
        Assert.Equal(-30.96, dr.FindObject(0, 3).Azimut, 2)
    End Sub

    <Fact>
    Public Sub DialogStartsFromTheSavedOptionsAndTheLastChoiceAndSavesWhatTheUserSet()
        ' The saved distance is written as 1500, and the dialog is expected to show it as 1.5.
        Dim ini As New ClassINI(IniFile)
        ini.WriteBooleanKeyValue("WildFire_DangerWizard", "FindOut", True)
        ini.WriteNumberKeyValue("WildFire_DangerWizard", "FindDistance", 1500)
        Dim shown As String = Nothing
        WhenShown(Of DialogDanger)(Sub(d)
                                       ' This is read before the user acts: no layer is checked
                                       ' yet, and OK is expected to be disabled.
                                       shown = $"{d.cbResult.Text} {d.ckOut.Checked} {d.seDistance.Value} {d.seDistance.Enabled} {d.OK_Button.Enabled}"
                                       d.lvObjects.Items(0).CheckState = ToggleState.On
                                       d.ckOut.Checked = False
                                       d.OK_Button.PerformClick()
                                   End Sub)
        Assert.Equal(2, Sys.Danger.MasterCalculate(Sys.GIS, Sys.Indicator, Fr).CountObject)
        Assert.Equal("Прогноз True 1.5 True False", shown)
        ' The default passed is True, so reading False proves the dialog wrote the unchecked box
        ' back.
        Assert.False(ini.ReadBooleanKeyValue("WildFire_DangerWizard", "FindOut", True))

        ' the same dialog again: the points layer is still checked, the user only presses OK
        WhenShown(Of DialogDanger)(Sub(d) d.OK_Button.PerformClick())
        ' With Nothing for the result, the same two points still come back from the choice the
        ' dialog kept.
        Assert.Equal({"P1", "P2"}, Sys.Danger.MasterCalculate(Sys.GIS, Sys.Indicator, Nothing).Objects.Select(Function(o) o.Name))
    End Sub
End Class
