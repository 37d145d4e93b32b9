Imports Xunit
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Display
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.Indicator
Imports TELRATRA.WildFire.Desktop.FireResult

''' <summary>The GIS (001) and the progress indicator (007) as SystemWildFire hands them to the jobs, on the stand-in map.</summary>
Public Class GisTests
    Inherits ShellFixture
    ''' <summary>
    ''' Shadows the fixture's Day, so every feature date and every expected renderer key in these
    ''' tests comes from this one value.
    ''' </summary>
    Private Shared Shadows ReadOnly Day As New Date(2024, 7, 1)
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test gets a fresh
    ''' geodatabase in its own temporary folder.
    ''' </summary>
    Private ws As IFeatureWorkspace = NewGdb(TempDir(), "g.gdb")
    ''' <summary>
    ''' These stay Nothing until FillMap runs. Later steps read them back: forest's feature 1 gets
    ''' selected, and zones becomes a FireResult's ClassZone.
    ''' </summary>
    Private zones, forest As IFeatureClass

    Public Sub New()
        ' Runs before any test body, so Sys, Map and App are ready in every test. The window that
        ' Start returns is not needed here.
        Start()
    End Sub

    Private Shared ReadOnly Property Gis As IGIS
        Get
            ' Reads Sys.GIS on every access, not once, so each test sees the system its own Start
            ' created.
            Return Sys.GIS
        End Get
    End Property

    ' A monitoring point layer, a forecast zone layer, an ordinary polygon layer and an empty one.
    Private Sub FillMap()
        ' The point layer uses g and every polygon layer uses m. The zoom test expects the map's
        ' extent in m's reference.
        Dim g = SR(4326), m = SR(3395)
        zones = NewClass(ws, "Zones", esriGeometryType.esriGeometryPolygon, m, "FireID:i", "State:i", "DateZone:t", "TotalHours:d")
        ' A single zone whose State is 2, the value that ShowFire's renderer labels "горит".
        AddFeature(zones, Square(0, 0, 100, m), "FireID", 1, "State", 2, "DateZone", Day, "TotalHours", 1.0)
        NewTable(ws, "TableData", "DName:s", "DValue:s")   ' a forecast layer's data table: the window reads it
        forest = NewClass(ws, "Forest", esriGeometryType.esriGeometryPolygon, m, "Kind:s")
        ' Placed well away from the zone square. Being the class's first feature, it is feature 1,
        ' which the define test later selects.
        AddFeature(forest, Square(900, 900, 300, m), "Kind", "лес")
        Dim fires = NewClass(ws, "Fires", esriGeometryType.esriGeometryPoint, g, "FireNumber:s", "Latitude:d", "Longitude:d", "FireDate:t", "Source:s")
        AddFeature(fires, Pt(30, 60, g), "FireNumber", "1", "FireDate", Day)
        ' The layers go in as zones, empty, forest, points. DefineLayers returns Лес before Зоны
        ' and leaves out the featureless Пусто.
        Map.AddLayer(Layer(zones, "Зоны"))
        Map.AddLayer(Layer(NewClass(ws, "Empty", esriGeometryType.esriGeometryPolygon, m, "Kind:s"), "Пусто"))
        Map.AddLayer(Layer(forest, "Лес"))
        Map.AddLayer(Layer(fires, "Точки"))
    End Sub

    Private Shared Function Names(ls As List(Of IFeatureLayer)) As String()
        ' Keeps list order, so the assertions check order as well as membership. Select on a
        ' Nothing list would throw, so it is only called where a list is expected.
        Return ls.Select(Function(l) l.Name).ToArray()
    End Function

    <Fact>
    Public Sub DefineCallsFindLayersAndTheSelectedGraphic()
        ' With no layers on the map yet, the answer is Nothing rather than an empty list.
        Assert.Null(Gis.DefineMonitoringLayers())
        FillMap()
        Assert.Equal({"Лес", "Зоны"}, Names(Gis.DefineLayers(True, False, False, False)))
        Assert.Equal({"Точки"}, Names(Gis.DefineLayers(False, False, True, False)))
        ' With the second flag set, only layers that hold a selection count. Nothing is selected
        ' yet, so even all four flags give Nothing.
        Assert.Null(Gis.DefineLayers(False, True, False, False))
        Assert.Null(Gis.DefineLayers(True, True, True, True))
        ' Selecting the forest feature through its layer's IFeatureSelection is what lets all four
        ' flags find exactly Лес.
        CType(Map.Items.First(Function(l) l.Name = "Лес"), IFeatureSelection).Add(forest.GetFeature(1))
        Assert.Equal({"Лес"}, Names(Gis.DefineLayers(True, True, True, True)))
        Assert.Equal({"Точки"}, Names(Gis.DefineMonitoringLayers()))
        Assert.Equal({"Зоны"}, Names(Gis.DefineForecastLayers()))
        ' The map has no raster layer, so DefineRasters gives Nothing.
        Assert.Null(Gis.DefineRasters())

        ' No element is selected in the active graphics layer yet.
        Assert.Null(Gis.DefineGraphic(True, True, True))
        Dim el As IElement = New PolygonElementClass With {.Geometry = Square(0, 0, 10, SR(3395))}
        CType(Map.ActiveGraphicsLayer, IGraphicsContainer).AddElement(el, 0)
        CType(Map.ActiveGraphicsLayer, IGraphicsContainerSelect).SelectElement(el)
        ' The selected element's own geometry object is returned, not a copy. With the first flag
        ' clear, the same selection gives Nothing.
        Assert.Same(el.Geometry, Gis.DefineGraphic(True, False, False))
        Assert.Null(Gis.DefineGraphic(False, True, True))
    End Sub

    <Fact>
    Public Sub ShowFirePutsTheZoneLayerIntoTheFireGroupWithStates()
        FillMap()
        ' Only the zone class and a name are given; ShowFire builds LayerZone from them.
        Dim fr As New FireResultClass With {.ClassZone = zones, .Name = "Прогноз"}
        Gis.ShowFire(fr, True)
        Dim grp = Assert.Single(Map.Items.OfType(Of GroupLayer)())
        Assert.Equal("Пожары", grp.Name)
        Assert.Same(fr.LayerZone, Assert.Single(grp.Items))
        Assert.Same(zones, fr.LayerZone.FeatureClass)
        Dim ren = Assert.IsAssignableFrom(Of IUniqueValueRenderer)(CType(fr.LayerZone, IGeoFeatureLayer).Renderer)
        Assert.Equal("State", ren.Field(0))
        ' Three values in the renderer keyed on State, with the zone's State 2 shown as "горит".
        Assert.Equal(3, ren.ValueCount)
        Assert.Equal("горит", ren.Label("2"))

        Dim fr2 As New FireResultClass With {.ClassZone = zones, .Name = "Без состояний"}
        Gis.ShowFire(fr2, False)
        ' The second ShowFire reuses the one "Пожары" group, which now holds two layers. Without
        ' states, the layer gets a simple renderer.
        Assert.Equal(2, Assert.Single(Map.Items.OfType(Of GroupLayer)()).Items.Count)
        Assert.IsAssignableFrom(Of ISimpleRenderer)(CType(fr2.LayerZone, IGeoFeatureLayer).Renderer)
    End Sub

    ' The date style keys midnight by the short date, and gives a polygon layer fill symbols.
    <Fact>
    Public Sub DateStyleOfAPolygonMonitoringLayer()
        Dim g = SR(4326)
        Dim fc = NewClass(ws, "FirePolygons", esriGeometryType.esriGeometryPolygon, g, "FireNumber:s", "Latitude:d", "Longitude:d", "FireDate:t", "Source:s")
        AddFeature(fc, Square(30, 60, 0.01, g), "FireDate", Day)
        ' Same day ten hours later, so the two features have different date keys.
        AddFeature(fc, Square(31, 60, 0.01, g), "FireDate", Day.AddHours(10))
        Dim lay = Layer(fc, "Полигоны")
        Map.AddLayer(lay)
        ' StyleMonitoring is called with the layer and the two numbers as given; its unique-value
        ' renderer is checked below.
        Gis.StyleMonitoring(lay, 3, 2)
        Dim ren = Assert.IsAssignableFrom(Of IUniqueValueRenderer)(CType(lay, IGeoFeatureLayer).Renderer)
        Dim key = Day.ToShortDateString()
        Assert.Equal(key, ren.Label(key))
        Assert.IsAssignableFrom(Of ISimpleFillSymbol)(ren.Symbol(key))
        ' A value that is not midnight is keyed by the full Date.ToString, so the two features get
        ' separate keys. Both get fill symbols because the layer is a polygon layer.
        Assert.IsAssignableFrom(Of ISimpleFillSymbol)(ren.Symbol(Day.AddHours(10).ToString()))
        Assert.True(CType(lay, IGeoFeatureLayer).DisplayAnnotation)
    End Sub

    <Fact>
    Public Sub ZoomAndPanMoveTheMapExtentInItsSpatialReference()
        FillMap()
        Dim g = SR(4326), m = SR(3395)
        Dim env As IEnvelope = New EnvelopeClass With {.XMin = 30, .YMin = 60, .XMax = 30.1, .YMax = 60.1, .SpatialReference = g}
        Dim sw = Pt(30, 60, g), ne = Pt(30.1, 60.1, g)
        ' The corners are projected into m so the expected centre and width can be worked out in
        ' the map's own units.
        sw.Project(m) : ne.Project(m)
        Gis.ZoomExtent(env)
        Dim ext = Map.Extent
        Assert.Equal(m.Name, ext.SpatialReference.Name)
        Assert.Equal((sw.X + ne.X) / 2, (ext.XMin + ext.XMax) / 2, 0)
        ' The width is padded to 1.1 times the projected envelope's width, about the same centre.
        ' For example, a projected width W gives a map width of 1.1W. Zero digits means the values
        ' are compared to whole units.
        Assert.Equal((ne.X - sw.X) * 1.1, ext.Width, 0)

        Dim c = Pt(31.1, 61.1, g)
        c.Project(m)
        ' The envelope is 0.2 wide about 31.1, 61.1, which is the point c projected above.
        Gis.PanExtent(New EnvelopeClass With {.XMin = 31, .YMin = 61, .XMax = 31.2, .YMax = 61.2, .SpatialReference = g})
        Assert.Equal(c.X, (Map.Extent.XMin + Map.Extent.XMax) / 2, 0)
        Assert.Equal(c.Y, (Map.Extent.YMin + Map.Extent.YMax) / 2, 0)
        ' Panning only moves the centre; the width left by ZoomExtent stays the same to six
        ' digits.
        Assert.Equal(ext.Width, Map.Extent.Width, 6)
    End Sub

    <Fact>
    Public Sub IndicatorStepsTheStatusBarAndHidesIt()
        Dim bar = CType(App.StatusBar.ProgressBar, ESRI.ArcGIS.Framework.StepProgressor)
        Dim ind = Sys.Indicator
        ind.ShowMessage("Загрузка")
        ' Prepare(400) with 200 steps puts the status bar at 50, since the position counts percent
        ' of the prepared total: 200 / 400 = 50.
        ind.Prepare(400)
        ind.StartProcess()
        For i = 1 To 200 : ind.StepIndicator() : Next
        Assert.Equal("Загрузка", bar.Message)
        Assert.Equal(50, bar.Position)
        Assert.True(bar.Visible)
        ' StopProcess resets the bar to 0 and hides it.
        ind.StopProcess()
        Assert.Equal(0, bar.Position)
        Assert.False(bar.Visible)
    End Sub

    <Fact>
    Public Sub IndicatorOwnWindowStepsAndCancels()
        Dim ind = Sys.Indicator
        ' SelfIndication = 1 sends progress to the winProcess window instead of the status bar.
        ind.SelfIndication = 1
        ind.CanCancel = True
        ind.Prepare(40)
        ind.ShowMessage("Расчет")
        ind.StartProcess()
        For i = 1 To 10 : ind.StepIndicator() : Next
        ' Single throws unless exactly one visible winProcess is open.
        Dim w = Windows.Forms.Application.OpenForms.OfType(Of winProcess)().Single(Function(f) f.Visible)
        Assert.Equal("Расчет", w.laStatus.Text)
        ' The window's bar holds the raw step count, 10 of 40, not a percentage.
        Assert.Equal(10, w.pbStatus.Value1)
        w.buCancel.PerformClick()
        Assert.True(ind.IsCancel)
        ind.StopProcess()
        Assert.False(w.Visible)
        ' StopProcess hides the window but does not dispose it.
        Assert.False(w.IsDisposed)
    End Sub
End Class
