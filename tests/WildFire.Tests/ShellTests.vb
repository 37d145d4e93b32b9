Imports Xunit
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Framework
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.ArcMap

''' <summary>The ArcMap shell (008): SystemWildFire joined to the stand-in application, the map's events, the licence gate.</summary>
Public Class ShellTests
    Inherits ShellFixture

    <Fact>
    Public Sub LayersAddedToAndRemovedFromTheMapReachTheWindowLists()
        Dim w = Start()
        Dim ws = NewGdb(TempDir(), "m.gdb")
        ' A monitoring layer with 2 hotspots and a forecast layer, both in the same geodatabase.
        Dim hot = Hotspots(ws, "Термоточки", 2), zones = Forecast(ws)
        Map.AddLayer(hot)
        Map.AddLayer(zones)
        Assert.Equal({"Термоточки"}, Texts(w.cbMonitoringLayer))
        Assert.Equal({"Прогноз"}, Texts(w.cbFireLayer))
        ' The monitoring bar is visible once a monitoring layer is listed.
        Assert.True(w.barMonitoring.Visible)

        Map.DeleteLayer(hot)
        Map.DeleteLayer(zones)
        Assert.Empty(Texts(w.cbMonitoringLayer))
        ' Removing the layers empties both lists.
        Assert.Empty(Texts(w.cbFireLayer))

        ' a new document: the lists follow its map
        Map.AddLayer(hot)
        ' Replacing the document clears the lists even though hot was on the old map. Map then
        ' refers to the new document's map.
        CType(App.Document, MxDocument).NewDocument()
        Assert.Empty(Texts(w.cbMonitoringLayer))
        Map.AddLayer(zones)
        Assert.Equal({"Прогноз"}, Texts(w.cbFireLayer))

        ' zones without the run's fire class and data table are no forecast result to show
        Map.AddLayer(Layer(NewClass(NewGdb(TempDir(), "z.gdb"), "ClassZone", esriGeometryType.esriGeometryPolygon, SR(3395), "FireID:i", "ZoneIndex:i", "State:i", "DateZone:t", "TotalHours:d", "ZoneArea:d"), "Зоны"))
        ' The bare zone class is not listed, and DefineFireResult agrees with the window.
        Assert.Equal({"Прогноз"}, Texts(w.cbFireLayer))
        Assert.Equal({"Прогноз"}, Sys.DefineFireResult().Select(Function(r) r.Name))
    End Sub

    <Fact>
    Public Sub WithoutALicenceEveryCommandIsRefusedAndTheExtensionStaysDisabled()
        Dim w = Start()
        For Each c As ECommand In [Enum].GetValues(GetType(ECommand))
            ' The test session has no licence, so every ECommand value is refused.
            Assert.False(Sys.IsReady(c))
        Next
        Sys.Application = Nothing
        ModuleWildFire.systemWF = Nothing
        ' Resets the module's shared state, so the extension below starts as on a fresh load.
        ModuleWildFire.stateExtension = esriExtensionState.esriESDisabled

        Dim ext As IExtension = CreateObject("WildFire.ArcMap.Extension")
        ext.Startup(App)
        CType(ext, IExtensionConfig).State = esriExtensionState.esriESEnabled
        ' Enabling is refused: the state stays disabled, no system is created and the view stays
        ' hidden.
        Assert.Equal(esriExtensionState.esriESDisabled, CType(ext, IExtensionConfig).State)
        Assert.Null(ModuleWildFire.systemWF)
        Assert.False(w.viewWildfire.Visible)

        ' the toolbar and its menus by ProgId, as ArcMap builds them: every command disabled
        Dim cmds = Commands(CreateObject("WildFire.ArcMap.Toolbar"))
        ' The count includes the commands inside the toolbar's menus.
        Assert.Equal(8, cmds.Count)
        Assert.All(cmds, Sub(c) Assert.False(c.Enabled))

        ' the refused system no longer follows the map
        Map.AddLayer(Hotspots(NewGdb(TempDir(), "m.gdb"), "Термоточки", 1))
        Assert.Empty(Texts(w.cbMonitoringLayer))
    End Sub

    ''' <summary>
    ''' Walks the toolbar by the ProgId in each item's ItemDef. Menus are opened recursively; every
    ''' other item is created against App. The list keeps toolbar order, depth first.
    ''' </summary>
    Private Function Commands(bar As IToolBarDef) As List(Of ICommand)
        Dim l As New List(Of ICommand)
        For i = 0 To bar.ItemCount - 1
            Dim d As New ItemDef
            bar.GetItemInfo(i, d)
            Dim o As Object = CreateObject(d.ID)
            If TypeOf o Is IMenuDef Then
                l.AddRange(Commands(o))
            Else
                CType(o, ICommand).OnCreate(App)
                l.Add(o)
            End If
        Next
        Return l
    End Function
End Class
