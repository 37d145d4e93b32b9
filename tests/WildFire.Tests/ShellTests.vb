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
        Dim hot = Hotspots(ws, "Термоточки", 2), zones = Forecast(ws)
        Map.AddLayer(hot)
        Map.AddLayer(zones)
        Assert.Equal({"Термоточки"}, Texts(w.cbMonitoringLayer))
        Assert.Equal({"Прогноз"}, Texts(w.cbFireLayer))
        Assert.True(w.barMonitoring.Visible)

        Map.DeleteLayer(hot)
        Map.DeleteLayer(zones)
        Assert.Empty(Texts(w.cbMonitoringLayer))
        Assert.Empty(Texts(w.cbFireLayer))

        ' a new document: the lists follow its map
        Map.AddLayer(hot)
        CType(App.Document, MxDocument).NewDocument()
        Assert.Empty(Texts(w.cbMonitoringLayer))
        Map.AddLayer(zones)
        Assert.Equal({"Прогноз"}, Texts(w.cbFireLayer))
    End Sub

    <Fact>
    Public Sub WithoutALicenceEveryCommandIsRefusedAndTheExtensionStaysDisabled()
        Dim w = Start()
        Dim sys = ModuleWildFire.systemWF
        For Each c As ECommand In [Enum].GetValues(GetType(ECommand))
            Assert.False(sys.IsReady(c))
        Next
        sys.Application = Nothing
        ModuleWildFire.systemWF = Nothing
        ModuleWildFire.stateExtension = esriExtensionState.esriESDisabled

        Dim ext As IExtension = CreateObject("WildFire.ArcMap.Extension")
        ext.Startup(App)
        CType(ext, IExtensionConfig).State = esriExtensionState.esriESEnabled
        Assert.Equal(esriExtensionState.esriESDisabled, CType(ext, IExtensionConfig).State)
        Assert.Null(ModuleWildFire.systemWF)
        Assert.False(w.viewWildfire.Visible)

        ' the toolbar and its menus by ProgId, as ArcMap builds them: every command disabled
        Dim cmds = Commands(CreateObject("WildFire.ArcMap.Toolbar"))
        Assert.Equal(8, cmds.Count)
        Assert.All(cmds, Sub(c) Assert.False(c.Enabled))

        ' the refused system no longer follows the map
        Map.AddLayer(Hotspots(NewGdb(TempDir(), "m.gdb"), "Термоточки", 1))
        Assert.Empty(Texts(w.cbMonitoringLayer))
    End Sub

    <Fact>
    Public Sub AnExtractionTheUserCancelsReportsNothingExtracted()
        Start()
        Dim sys = ModuleWildFire.systemWF, work = IO.Path.Combine(TempDir(), "work.gdb")
        sys.Monitoring.VerifyOrCreateGDB(work)
        AddFeature(OpenGdb(work).OpenFeatureClass("FirePoint"), Pt(30, 60, SR(4326)), "FireNumber", "1", "DateFirst", Day, "DateLast", Day, "Active", 1)
        sys.Monitoring.OpenGDB(work)
        WhenShown(Of TELRATRA.WildFire.Desktop.MonitoringManager.DialogVision)(Sub(v) v.Cancel_Button.PerformClick())
        Assert.False(sys.MonitoringVision())
    End Sub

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

''' <summary>
''' What the shell and window tests share: the stand-in application with SystemWildFire joined as Extension joins it
''' (behind the licence: the extension taken as enabled), the dockable window, and layers the add-in knows.
''' </summary>
Public MustInherit Class ShellFixture
    Implements IDisposable
    Protected Shared ReadOnly Day As New Date(2024, 7, 1, 10, 0, 0)
    Protected App As MxApplication
    Private win As DockableWindow

    Protected ReadOnly Property Map As IMap
        Get
            Return CType(App.Document, IMxDocument).FocusMap
        End Get
    End Property

    Friend Function Start() As WindowWildFire
        App = New MxApplication
        ModuleWildFire.stateExtension = esriExtensionState.esriESEnabled
        ModuleWildFire.systemWF = New ModuleWildFire.SystemWildFire() With {.Application = App}
        win = App.GetDockableWindow(New UIDClass With {.Value = "{a219603d-b52c-4c2d-ad33-eb118ec773c7}"})
        win.Show(True)
        System.Windows.Forms.Application.DoEvents()
        Return win.Def
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If win IsNot Nothing Then win.Host.Dispose()
    End Sub

    Protected Shared Function Texts(cb As Telerik.WinControls.UI.CommandBarDropDownList) As String()
        Return cb.Items.Select(Function(i) i.Text).ToArray()
    End Function

    ' Hotspots as the monitoring stores them (the fields GIS.IsMonitoringLayer asks for).
    Protected Shared Function Hotspots(ws As IFeatureWorkspace, name As String, n As Integer) As IFeatureLayer
        Dim g = SR(4326)
        Dim fc = NewClass(ws, name, esriGeometryType.esriGeometryPoint, g, "FireNumber:s", "Latitude:d", "Longitude:d", "FireDate:t", "Source:s")
        For i = 1 To n
            AddFeature(fc, Pt(30 + i / 10, 60, g), "FireNumber", "F" & i, "Latitude", 60.0, "Longitude", 30 + i / 10, "FireDate", Day.AddHours(i), "Source", "FIRMS")
        Next
        Return Layer(fc, name)
    End Function

    ' A forecast run as the models store it: fire 1 with zones at 1 and 2 h, fire 2 with zones at 1, 2 and 3 h.
    Protected Shared Function Forecast(ws As IFeatureWorkspace) As IFeatureLayer
        Dim m = SR(3395)
        Dim fires = NewClass(ws, "ClassFire", esriGeometryType.esriGeometryPoint, m, "FireID:i", "FireNumber:s", "FireDate:t", "FireArea:d", "Longitude:d", "Latitude:d", "Source:s")
        Dim zones = NewClass(ws, "ClassZone", esriGeometryType.esriGeometryPolygon, m, "FireID:i", "ZoneIndex:i", "State:i", "DateZone:t", "TotalHours:d", "ZoneArea:d")
        For id = 1 To 2
            AddFeature(fires, Pt(id * 5000, 0, m), "FireID", id, "FireNumber", "A" & id, "FireDate", Day, "FireArea", 100.0, "Longitude", 0.0, "Latitude", 0.0)
            For h = 1 To id + 1
                AddFeature(zones, Square(id * 5000, 0, 100 * h, m), "FireID", id, "ZoneIndex", h, "State", 0, "DateZone", Day.AddHours(h), "TotalHours", CDbl(h), "ZoneArea", 40000.0 * h * h)
            Next
        Next
        NewTable(ws, "TableData", "DName:s", "DValue:s")
        Return Layer(zones, "Прогноз")
    End Function
End Class
