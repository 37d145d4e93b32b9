Imports Xunit
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Framework
Imports Telerik.WinControls.Enumerations
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.ArcMap
Imports NPOI.HSSF.UserModel

''' <summary>The dockable window (008) on the stand-in map: its three tabs and their exports to Word, Excel and text.</summary>
Public Class WindowTests
    Inherits ShellFixture
    ''' <summary>
    ''' The one temp folder for this test's saved files and its monitoring and danger geodatabases,
    ''' because xUnit builds a new instance of the class for each test.
    ''' </summary>
    Private ReadOnly Dir As String = TempDir()

    <Fact>
    Public Sub CommandManageShowsAndHidesTheWindow()
        ' Start has already shown the window, so the first click below hides it and the second
        ' shows it again.
        Start()
        ' The command is created through COM by its ProgID and is given the application before it
        ' is used, as ArcMap would do.
        Dim cmd As ICommand = CreateObject("WildFire.ArcMap.CommandManage")
        cmd.OnCreate(App)
        ' This UID is the same one Start uses, so dw is the window that Start showed.
        Dim dw = CType(App.GetDockableWindow(New ESRI.ArcGIS.esriSystem.UIDClass With {.Value = "{a219603d-b52c-4c2d-ad33-eb118ec773c7}"}), DockableWindow)
        Assert.True(cmd.Enabled)
        cmd.OnClick()
        Assert.False(dw.IsVisible())
        cmd.OnClick()
        Assert.True(dw.IsVisible())
        Assert.Equal("WildFire", dw.Host.Text)
    End Sub

    ' Hotspots F1..F3 put on the map: the window lists the layer; it is chosen.
    Private Function ShowMonitoring(w As WindowWildFire) As IMonitoringResult
        Map.AddLayer(Hotspots(NewGdb(Dir, "m.gdb"), "Термоточки", 3))
        ' Index 0 picks the first listed layer, and the item's Tag carries the result the window
        ' built for it.
        w.cbMonitoringLayer.SelectedIndex = 0
        Return CType(w.cbMonitoringLayer.SelectedItem.Tag, IMonitoringResult)
    End Function

    <Fact>
    Public Sub TheMonitoringTabZoomsToAFireAndExportsTheLayerToExcelAndTheFireToWord()
        Dim w = Start()
        Dim mr = ShowMonitoring(w)
        Assert.Equal({"F1", "F2", "F3"}, w.taMonitoring.Rows.Select(Function(r) r.Cells(0).Value))
        Assert.True(w.taMonitoring.Visible)
        ' the row's zoom button centres the map on that fire
        w.taMonitoring.ClickCell(1, 4)
        Dim ext = Map.Extent, p = CType(mr.Fires(1).Shape, IPoint)
        Assert.Equal(p.X, (ext.XMin + ext.XMax) / 2, 6)

        ' SaveAs must be armed before the click, because the export opens a modal save dialog that
        ' only a timer running in that dialog's loop can answer.
        SaveAs("layer")
        w.miMonitoringLayerExportExcel.PerformClick()
        Dim sheet = New HSSFWorkbook(IO.File.OpenRead(IO.Path.Combine(Dir, "layer.xls"))).GetSheetAt(0)
        ' Rows 4, 5 and 6 hold the three fires, so the export writes four rows above them.
        Assert.Equal({"F1", "F2", "F3"}, Enumerable.Range(4, 3).Select(Function(r) sheet.GetRow(r).GetCell(0).StringCellValue))

        SaveAs("fire")
        ' Only F2's row is exported, so F3 must be missing from the file, which is read back as
        ' plain text.
        Pick(w.taMonitoring, 1, "Экспорт в файл Word")
        Dim doc = IO.File.ReadAllText(IO.Path.Combine(Dir, "fire.doc"))
        Assert.Contains("F2", doc)
        Assert.DoesNotContain("F3", doc)
    End Sub

    ' A forecast run put on the map: the window lists it and chooses it.
    Private Function ShowForecast(w As WindowWildFire) As IFireResult
        ' Each call gets its own folder, so the second call in one test does not create f.gdb
        ' again in the same place.
        Map.AddLayer(Forecast(NewGdb(TempDir(), "f.gdb")))
        ' No index is set here, so the test relies on the window choosing the new forecast by
        ' itself.
        Return CType(w.cbFireLayer.SelectedItem.Tag, IFireResult)
    End Function

    Private Shared Function Points(w As WindowWildFire) As Double()
        Return CType(w.chFire.Series(0).DataSource, IEnumerable(Of IDateValue)).Select(Function(v) v.DVValue).ToArray()
    End Function

    <Fact>
    Public Sub AForecastResultFillsTheZonesGridAndTheChartOfTheChosenFire()
        Dim w = Start()
        ShowForecast(w)
        ' Fire A1 is shown first. Its zones at 1 and 2 h have ZoneArea 40000·h², which gives 40000
        ' and 160000 on the chart.
        Assert.Equal({"A1", "A2"}, Texts(w.cbFireZone))
        Assert.Equal({1.0, 2.0}, w.taFire.Rows.Select(Function(r) CDbl(r.Cells(1).Value)))
        Assert.Equal({40000.0, 160000.0}, Points(w))

        w.cbFireZone.SelectedIndex = 1
        ' A2 has zones at 1, 2 and 3 h, and the third one adds 40000·9 = 360000.
        Assert.Equal(3, w.taFire.Rows.Count)
        Assert.Equal({40000.0, 160000.0, 360000.0}, Points(w))
        ' The button toggles the labels, so they must have been on before the click.
        w.buFireChartLabel.PerformClick()
        Assert.False(w.chFire.Series(0).ShowLabels)
        ' Two zooms in a row give the same width, so zooming to the zone sets the extent rather
        ' than changing it step by step.
        Assert.Equal(Zoomed(Sub() w.buFireZoneZoom.PerformClick()), Zoomed(Sub() w.buFireZoneZoom.PerformClick()))

        ' the parameter chosen for the chart (the front) stays chosen for another fire and another forecast
        w.cbFireParameter.SelectedIndex = 1
        ' Index 1 is DistFront from the "DistFront;Фронт;м" row of TableData, which stores 100·h
        ' per zone.
        Assert.Equal({100.0, 200.0, 300.0}, Points(w))
        w.cbFireZone.SelectedIndex = 0
        Assert.Equal({100.0, 200.0}, Points(w))
        ' A second, identical forecast is added. The chosen parameter and its values carry over to
        ' it.
        ShowForecast(w)
        Assert.Equal("Фронт", w.cbFireParameter.Text)
        Assert.Equal({100.0, 200.0}, Points(w))
    End Sub

    <Fact>
    Public Sub ForecastExportsWriteTheLayerToTextTheFireToExcelAndTheZoneToWord()
        Dim w = Start()
        ShowForecast(w)
        SaveAs("layer")
        w.miFireLayerExportText.PerformClick()
        Dim txt = IO.File.ReadAllLines(IO.Path.Combine(Dir, "layer.txt"))
        Assert.Equal(7, txt.Count(Function(l) l.StartsWith("A")))   ' two fires, then their five zones

        w.cbFireZone.SelectedIndex = 1
        SaveAs("fire")
        w.miFireZoneExportExcel.PerformClick()
        Dim book = New HSSFWorkbook(IO.File.OpenRead(IO.Path.Combine(Dir, "fire.xls")))
        Dim sheet = book.GetSheetAt(0)
        ' Row 0 is a header, so the first data row names the chosen fire, A2.
        Assert.Equal("A2", sheet.GetRow(1).GetCell(1).StringCellValue)
        Assert.Equal("3", sheet.GetRow(sheet.LastRowNum).GetCell(1).ToString())   ' its third and last zone

        SaveAs("zone")
        ' Row 2 of A2's grid is the zone with TotalHours 3, which the Word export writes as time,
        ' value and unit separated by tabs.
        Pick(w.taFire, 2, "Экспорт в файл Word")
        Assert.Contains("Время" & vbTab & "3" & vbTab & "ч", IO.File.ReadAllText(IO.Path.Combine(Dir, "zone.doc")))
    End Sub

    <Fact>
    Public Sub TheStyleDialogsApplyTheirStyleToTheLayerThroughTheGIS()
        Dim w = Start()
        Dim mr = ShowMonitoring(w)
        w.buMonitoringLayerStyle.PerformClick()
        ' The style dialog is not modal, so PerformClick returns while it is open and it can be
        ' found directly without a timer.
        Dim dm = Shown(Of DialogMonitoringStyle)()
        dm.rbSymbolSemaphor.IsChecked = True
        dm.rbLabelDate.IsChecked = True
        dm.OK_Button.PerformClick()
        Dim ml = CType(mr.LayerFire, IGeoFeatureLayer)
        Assert.True(TypeOf ml.Renderer Is IUniqueValueRenderer AndAlso ml.DisplayAnnotation)

        Dim fl = CType(ShowForecast(w).LayerZone, IGeoFeatureLayer)
        w.buFireLayerStyle.PerformClick()
        Dim df = Shown(Of DialogFireStyle)()
        df.rbSymbolGR.IsChecked = True
        df.rbLabelDate.IsChecked = True
        df.OK_Button.PerformClick()
        Assert.True(TypeOf fl.Renderer Is IUniqueValueRenderer AndAlso fl.DisplayAnnotation)
        ' Pressing OK must also take the dialog off the screen.
        Assert.False(df.Visible)
    End Sub

    ' The style dialogs open without waiting: the one the click showed.
    Private Shared Function Shown(Of T As Windows.Forms.Form)() As T
        ' This throws if no visible form of type T is open, so a dialog that failed to show makes
        ' the test fail here.
        Return Windows.Forms.Application.OpenForms.OfType(Of T)().First(Function(f) f.Visible)
    End Function

    ' The forecast and two object layers on the map (moved far away by far m); FireDanger with every object layer checked.
    Private Sub ShowDanger(w As WindowWildFire, Optional far As Double = 0)
        ' EPSG 3395 is in metres. P1 and P2 sit where forecast fires A1 and A2 sit, at x 5000 and
        ' 10000, and S1 is a 100 m square around A2. An offset of 90000 moves all three away, and
        ' the window then reports "все объекты (0)".
        Dim ws = NewGdb(Dir, "d.gdb"), m = SR(3395)
        Dim pts = NewClass(ws, "Points", esriGeometryType.esriGeometryPoint, m, "Name:s")
        AddFeature(pts, Pt(5000 + far, 0, m), "Name", "P1")
        AddFeature(pts, Pt(10000 + far, 0, m), "Name", "P2")
        Dim pls = NewClass(ws, "Areas", esriGeometryType.esriGeometryPolygon, m, "Name:s")
        AddFeature(pls, Square(10000 + far, 0, 50, m), "Name", "S1")
        Map.AddLayer(Forecast(ws))
        Map.AddLayer(Layer(pls, "Участки"))
        Map.AddLayer(Layer(pts, "Пункты"))
        ' This must be registered before FireDanger, because the object dialog is modal. The timer
        ' ticks inside its loop, checks every object and presses OK.
        WhenShown(Of TELRATRA.WildFire.Desktop.DangerManager.DialogDanger)(Sub(d)
                                                                             For Each it In d.lvObjects.Items : it.CheckState = ToggleState.On : Next
                                                                             d.OK_Button.PerformClick()
                                                                         End Sub)
        ModuleWildFire.systemWF.FireDanger(Nothing)
    End Sub

    <Fact>
    Public Sub DangerExportsWriteTheLayerToWordAndTheChosenObjectToText()
        Dim w = Start()
        ShowDanger(w)
        SaveAs("layer")
        w.miDangerLayerExportWord.PerformClick()
        Dim doc = IO.File.ReadAllText(IO.Path.Combine(Dir, "layer.doc"))
        Assert.True({"P1", "P2", "S1"}.All(Function(n) doc.Contains(n)))

        ' Entry 0 is the all-objects entry, as the no-objects test shows. Entry 2 is the one whose
        ' first row is S1.
        w.cbDangerLayer.SelectedIndex = 2
        SaveAs("object")
        Pick(w.taDanger, 0, "Экспорт в текстовый файл")
        Assert.Contains("S1", IO.File.ReadAllText(IO.Path.Combine(Dir, "object.txt")))
    End Sub

    <Fact>
    Public Sub ADangerResultWithoutObjectsStillExportsToWord()
        Dim w = Start()
        ShowDanger(w, 90000)
        Assert.Equal("все объекты (0)", Texts(w.cbDangerLayer)(0))
        SaveAs("layer")
        w.miDangerLayerExportWord.PerformClick()
        Assert.True(IO.File.Exists(IO.Path.Combine(Dir, "layer.doc")))
    End Sub

    ' A right click on the row, then the menu item, as a user picks it.
    Private Shared Sub Pick(grid As Telerik.WinControls.UI.RadGridView, row As Integer, item As String)
        ' RightClickRow returns the row's context menu. First throws if no item carries that exact
        ' text.
        grid.RightClickRow(row).Items.Cast(Of Windows.Forms.ToolStripItem)().First(Function(i) i.Text = item).PerformClick()
    End Sub

    ' Answers the next save dialog as a user would: types the file name (no extension), presses Save.
    Private Sub SaveAs(name As String)
        ' The timer polls every 50 ms until a visible form with a "Save" accept button appears,
        ' then stops itself so it answers only one dialog.
        Dim tm As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim f = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().FirstOrDefault(Function(x) x.Visible AndAlso TypeOf x.AcceptButton Is Windows.Forms.Button AndAlso CType(x.AcceptButton, Windows.Forms.Button).Text = "Save")
                                If f Is Nothing Then Return
                                tm.Stop()
                                ' The file-name box may be nested, so every control at any depth
                                ' is searched. The first editable drop-down is taken as the name
                                ' box.
                                Dim box = Controls(f).OfType(Of Windows.Forms.ComboBox)().First(Function(c) c.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDown)
                                ' The full path without an extension is typed, and the saved file
                                ' appears in Dir with the export's extension, such as layer.xls.
                                box.Text = IO.Path.Combine(Dir, name)
                                CType(f.AcceptButton, Windows.Forms.Button).PerformClick()
                            End Sub
        tm.Start()
    End Sub

    Private Shared Function Controls(c As Windows.Forms.Control) As IEnumerable(Of Windows.Forms.Control)
        ' Each control is listed before its own children, depth first, by recursing into the
        ' controls of each child.
        Return c.Controls.Cast(Of Windows.Forms.Control)().SelectMany(Function(x) {x}.Concat(Controls(x)))
    End Function
End Class
