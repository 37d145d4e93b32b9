Imports Xunit
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Display
Imports ESRI.ArcGIS.ArcMapUI
Imports TELRATRA.WildFire.Desktop.GIS
Imports TELRATRA.WildFire.Desktop.Indicator
Imports TELRATRA.WildFire.Desktop.FireResult

''' <summary>GISClass (001) on the ArcMap stand-in, and the progress indicator (007).</summary>
Public Class GisTests
    Private Shared ReadOnly Day As New Date(2024, 7, 1)
    Private ws As IFeatureWorkspace = NewGdb(TempDir(), "g.gdb")
    Private app As New MxApplication
    Private map As Map = CType(CType(app.Document, IMxDocument).FocusMap, Map)
    Private gis As New GISClass With {.Application = app}
    Private zones, forest As IFeatureClass

    ' A monitoring point layer, a forecast zone layer, an ordinary polygon layer and an empty one.
    Private Sub FillMap()
        Dim g = SR(4326), m = SR(3395)
        zones = NewClass(ws, "Zones", esriGeometryType.esriGeometryPolygon, m, "FireID:i", "State:i", "DateZone:t", "TotalHours:d")
        AddFeature(zones, Square(0, 0, 100, m), "FireID", 1, "State", 2, "DateZone", Day, "TotalHours", 1.0)
        forest = NewClass(ws, "Forest", esriGeometryType.esriGeometryPolygon, m, "Kind:s")
        AddFeature(forest, Square(900, 900, 300, m), "Kind", "лес")
        Dim fires = NewClass(ws, "Fires", esriGeometryType.esriGeometryPoint, g, "FireNumber:s", "Latitude:d", "Longitude:d", "FireDate:t", "Source:s")
        AddFeature(fires, Pt(30, 60, g), "FireNumber", "1", "FireDate", Day)
        map.AddLayer(Layer(zones, "Зоны"))
        map.AddLayer(Layer(NewClass(ws, "Empty", esriGeometryType.esriGeometryPolygon, m, "Kind:s"), "Пусто"))
        map.AddLayer(Layer(forest, "Лес"))
        map.AddLayer(Layer(fires, "Точки"))
    End Sub

    Private Shared Function Names(ls As List(Of IFeatureLayer)) As String()
        Return ls.Select(Function(l) l.Name).ToArray()
    End Function

    <Fact>
    Public Sub DefineCallsFindLayersAndTheSelectedGraphic()
        Assert.Null(gis.DefineMonitoringLayers())
        FillMap()
        Assert.Equal({"Лес", "Зоны"}, Names(gis.DefineLayers(True, False, False, False)))
        Assert.Equal({"Точки"}, Names(gis.DefineLayers(False, False, True, False)))
        Assert.Null(gis.DefineLayers(False, True, False, False))
        Assert.Null(gis.DefineLayers(True, True, True, True))
        CType(map.Items.First(Function(l) l.Name = "Лес"), IFeatureSelection).Add(forest.GetFeature(1))
        Assert.Equal({"Лес"}, Names(gis.DefineLayers(True, True, True, True)))
        Assert.Equal({"Точки"}, Names(gis.DefineMonitoringLayers()))
        Assert.Equal({"Зоны"}, Names(gis.DefineForecastLayers()))
        Assert.Null(gis.DefineRasters())

        Assert.Null(gis.DefineGraphic(True, True, True))
        Dim el As IElement = New PolygonElementClass With {.Geometry = Square(0, 0, 10, SR(3395))}
        CType(map.ActiveGraphicsLayer, IGraphicsContainer).AddElement(el, 0)
        CType(map.ActiveGraphicsLayer, IGraphicsContainerSelect).SelectElement(el)
        Assert.Same(el.Geometry, gis.DefineGraphic(True, False, False))
        Assert.Null(gis.DefineGraphic(False, True, True))
    End Sub

    <Fact>
    Public Sub ShowFirePutsTheZoneLayerIntoTheFireGroupWithStates()
        FillMap()
        Dim fr As New FireResultClass With {.ClassZone = zones, .Name = "Прогноз"}
        gis.ShowFire(fr, True)
        Dim grp = Assert.Single(map.Items.OfType(Of GroupLayer)())
        Assert.Equal("Пожары", grp.Name)
        Assert.Same(fr.LayerZone, Assert.Single(grp.Items))
        Assert.Same(zones, fr.LayerZone.FeatureClass)
        Dim ren = Assert.IsAssignableFrom(Of IUniqueValueRenderer)(CType(fr.LayerZone, IGeoFeatureLayer).Renderer)
        Assert.Equal("State", ren.Field(0))
        Assert.Equal(3, ren.ValueCount)
        Assert.Equal("горит", ren.Label("2"))

        Dim fr2 As New FireResultClass With {.ClassZone = zones, .Name = "Без состояний"}
        gis.ShowFire(fr2, False)
        Assert.Equal(2, Assert.Single(map.Items.OfType(Of GroupLayer)()).Items.Count)
        Assert.IsAssignableFrom(Of ISimpleRenderer)(CType(fr2.LayerZone, IGeoFeatureLayer).Renderer)
    End Sub

    ' The date style keys midnight by the short date, and gives a polygon layer fill symbols.
    <Fact>
    Public Sub DateStyleOfAPolygonMonitoringLayer()
        Dim g = SR(4326)
        Dim fc = NewClass(ws, "FirePolygons", esriGeometryType.esriGeometryPolygon, g, "FireNumber:s", "Latitude:d", "Longitude:d", "FireDate:t", "Source:s")
        AddFeature(fc, Square(30, 60, 0.01, g), "FireDate", Day)
        AddFeature(fc, Square(31, 60, 0.01, g), "FireDate", Day.AddHours(10))
        Dim lay = Layer(fc, "Полигоны")
        map.AddLayer(lay)
        gis.StyleMonitoring(lay, 3, 2)
        Dim ren = Assert.IsAssignableFrom(Of IUniqueValueRenderer)(CType(lay, IGeoFeatureLayer).Renderer)
        Dim key = Day.ToShortDateString()
        Assert.Equal(key, ren.Label(key))
        Assert.IsAssignableFrom(Of ISimpleFillSymbol)(ren.Symbol(key))
        Assert.IsAssignableFrom(Of ISimpleFillSymbol)(ren.Symbol(Day.AddHours(10).ToString()))
        Assert.True(CType(lay, IGeoFeatureLayer).DisplayAnnotation)
    End Sub

    <Fact>
    Public Sub ZoomAndPanMoveTheMapExtentInItsSpatialReference()
        FillMap()
        Dim g = SR(4326), m = SR(3395)
        Dim env As IEnvelope = New EnvelopeClass With {.XMin = 30, .YMin = 60, .XMax = 30.1, .YMax = 60.1, .SpatialReference = g}
        Dim sw = Pt(30, 60, g), ne = Pt(30.1, 60.1, g)
        sw.Project(m) : ne.Project(m)
        gis.ZoomExtent(env)
        Dim ext = map.Extent
        Assert.Equal(m.Name, ext.SpatialReference.Name)
        Assert.Equal((sw.X + ne.X) / 2, (ext.XMin + ext.XMax) / 2, 0)
        Assert.Equal((ne.X - sw.X) * 1.1, ext.Width, 0)

        Dim c = Pt(31.1, 61.1, g)
        c.Project(m)
        gis.PanExtent(New EnvelopeClass With {.XMin = 31, .YMin = 61, .XMax = 31.2, .YMax = 61.2, .SpatialReference = g})
        Assert.Equal(c.X, (map.Extent.XMin + map.Extent.XMax) / 2, 0)
        Assert.Equal(c.Y, (map.Extent.YMin + map.Extent.YMax) / 2, 0)
        Assert.Equal(ext.Width, map.Extent.Width, 6)
    End Sub

    <Fact>
    Public Sub IndicatorStepsTheStatusBarAndHidesIt()
        Dim bar = CType(app.StatusBar.ProgressBar, ESRI.ArcGIS.Framework.StepProgressor)
        Dim ind As New IndicatorClass With {.Application = app}
        ind.ShowMessage("Загрузка")
        ind.Prepare(400)
        ind.StartProcess()
        For i = 1 To 200 : ind.StepIndicator() : Next
        Assert.Equal("Загрузка", bar.Message)
        Assert.Equal(50, bar.Position)
        Assert.True(bar.Visible)
        ind.StopProcess()
        Assert.Equal(0, bar.Position)
        Assert.False(bar.Visible)
    End Sub

    <Fact>
    Public Sub IndicatorOwnWindowStepsAndCancels()
        Dim ind As New IndicatorClass With {.SelfIndication = 1, .CanCancel = True}
        ind.Prepare(40)
        ind.ShowMessage("Расчет")
        ind.StartProcess()
        For i = 1 To 10 : ind.StepIndicator() : Next
        Dim w = Windows.Forms.Application.OpenForms.OfType(Of winProcess)().Single(Function(f) f.Visible)
        Assert.Equal("Расчет", w.laStatus.Text)
        Assert.Equal(10, w.pbStatus.Value1)
        w.buCancel.PerformClick()
        Assert.True(ind.IsCancel)
        ind.StopProcess()
        Assert.False(w.Visible)
        Assert.False(w.IsDisposed)
    End Sub
End Class
