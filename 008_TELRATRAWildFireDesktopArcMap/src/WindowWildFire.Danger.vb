' Drives the danger-results part of the wildfire window: a grid bound to DangerResult, a layer
' combo that filters it, and menus that zoom, pan, select, flash, copy or export danger objects.
' The combo is the shared state: index 0 means all objects, and any index n means layer n-1 of
' DangerResult. Row handlers turn the first selected grid row into an IFireObject through
' SelectedDangerObject. Exports show the s_Export dialog, build the final path with
' ExportFileName, and pick a writer by the file extension. Flashing projects the object and zone
' shapes to the map's spatial reference, then XOR-draws them with a blocking delay.
Option Strict Off
Option Explicit On
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.GIS
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Display


Partial Public Class WindowWildFire
    Inherits UserControl
    Implements ESRI.ArcGIS.Framework.IDockableWindowDef

    ''' <summary>
    ''' Maps a grid row index to its danger object. In the all-objects view it reads
    ''' DangerResult.Objects directly. In a layer view it reads the grid's current DataSource, the
    ''' per-layer list bound by cbDangerLayer_SelectedIndexChanged, where ElementAtOrDefault gives
    ''' Nothing past the end. Returns Nothing when there is no result or no combo selection.
    ''' </summary>
    Private Function SelectedDangerObject(ByVal rowIndex As Integer) As IFireObject
        Dim SO As IFireObject

        If DangerResult Is Nothing Then
            Return Nothing
        End If

        If cbDangerLayer.SelectedIndex = -1 Then
            Return Nothing
        End If

        If cbDangerLayer.SelectedIndex = 0 Then
            SO = DangerResult.Objects(rowIndex)
        Else
            Dim obj As IEnumerable(Of IFireObject)
            ' Assigning the untyped DataSource to an IEnumerable works because Option Strict is
            ' Off.
            obj = taDanger.DataSource
            SO = obj.ElementAtOrDefault(rowIndex)
        End If

        Return SO
    End Function

    Private Sub cbDangerLayer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cbDangerLayer.SelectedIndexChanged
        If cbDangerLayer.SelectedIndex = -1 Then Exit Sub

        ' The first column is shown only in the all-objects view.
        Me.taDanger.Columns(0).IsVisible = cbDangerLayer.SelectedIndex = 0

        Try
            ' Clearing first means an empty layer, or an exception while binding (for example when
            ' DangerResult is Nothing), leaves the grid empty instead of showing the previous
            ' list.
            taDanger.DataSource = Nothing
            If cbDangerLayer.SelectedIndex = 0 Then
                If DangerResult.CountObject > 0 Then
                    taDanger.DataSource = DangerResult.Objects
                End If
            Else
                ' The combo index is shifted by one to get the layer index, so combo entry 2 shows
                ' layer 1.
                If DangerResult.CountByLayer(cbDangerLayer.SelectedIndex - 1) > 0 Then
                    taDanger.DataSource = DangerResult.ObjectsByLayer(cbDangerLayer.SelectedIndex - 1)
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub buDangerLayerZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buDangerLayerZoom.Click

        ' Uses the same combo-to-layer shift as the grid. A Nothing extent leaves the map
        ' unchanged.
        Dim ext As IEnvelope = DangerResult.ExtentByLayer(cbDangerLayer.SelectedIndex - 1)
        If ext IsNot Nothing Then
            systemWF.GIS.ZoomExtent(ext)
        End If
    End Sub

    Private Sub buDangerLayerPan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buDangerLayerPan.Click

        Dim ext As IEnvelope = DangerResult.ExtentByLayer(cbDangerLayer.SelectedIndex - 1)

        If ext IsNot Nothing Then
            systemWF.GIS.PanExtent(ext)
        End If
    End Sub

    Private Sub buDangerLayerSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buDangerLayerSelect.Click

        ' Selects every object currently bound to the grid, not just the highlighted rows. Each
        ' feature is added to the selection of its own layer, found by LayerIndex, and fetched by
        ' ObjectOID.
        Dim S As IEnumerable(Of IFireObject) = taDanger.DataSource
        If S Is Nothing Then Exit Sub
        Dim fl As IFeatureLayer

        For Each obj As IFireObject In S
            fl = DangerResult.Layers(obj.LayerIndex)
            CType(fl, IFeatureSelection).Add(fl.FeatureClass.GetFeature(obj.ObjectOID))
        Next

        ' In the all-objects view the objects can belong to several layers, so Nothing is passed
        ' instead of one layer; otherwise only the shown layer is refreshed.
        If cbDangerLayer.SelectedIndex = 0 Then
            systemWF.GIS.Refresh(Nothing)
        Else
            systemWF.GIS.Refresh(DangerResult.Layers(cbDangerLayer.SelectedIndex - 1))
        End If

    End Sub

    Private Sub miDangerLayerExportWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDangerLayerExportWord.Click
        DangerLayerExport(EExport.eWord)
    End Sub

    Private Sub miDangerLayerExportExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDangerLayerExportExcel.Click
        DangerLayerExport(EExport.eExcel)
    End Sub

    Private Sub miDangerLayerExportText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDangerLayerExportText.Click
        DangerLayerExport(EExport.eText)
    End Sub

    Private Sub taDanger_CellFormatting(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.CellFormattingEventArgs) Handles taDanger.CellFormatting
        If DangerResult Is Nothing Then Exit Sub

        ' Runs for every formatted cell, so each cell's tooltip is its row object's description
        ' and each cell repeats the row lookup.
        Dim [DO] As IFireObject = SelectedDangerObject(e.RowIndex)
        If [DO] Is Nothing Then Return
        CType(e.CellElement, Telerik.WinControls.RadItem).ToolTipText = [DO].ObjectDescription

    End Sub

    Private Sub taDanger_ContextMenuOpening(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.ContextMenuOpeningEventArgs) Handles taDanger.ContextMenuOpening
        ' Replaces the grid's built-in context menu with the meDanger drop-down, which holds the
        ' row menu items below.
        e.ContextMenu = meDanger.DropDown
    End Sub

    Private Sub miDangerFlash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDangerFlash.Click

        ' Only the first selected row is used by this and the other row actions.
        If taDanger.SelectedRows.Count = 0 Then Exit Sub

        Dim [DO] As IFireObject = SelectedDangerObject(taDanger.SelectedRows(0).Index)

        If [DO] Is Nothing Then Return

        DangerFlash([DO])
    End Sub

    Private Sub miDangerZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDangerZoom.Click

        If taDanger.SelectedRows.Count = 0 Then Exit Sub

        Dim [DO] As IFireObject = SelectedDangerObject(taDanger.SelectedRows(0).Index)

        If [DO] Is Nothing Then Return

        ' Cloning keeps Expand from changing the object's own extent. With asRatio True, 1.1 grows
        ' width and height by 10% around the centre, so a 100 by 50 box becomes 110 by 55.
        Dim ext As IEnvelope = CType([DO].Extent, ESRI.ArcGIS.esriSystem.IClone).Clone
        ext.Expand(1.1, 1.1, True)

        systemWF.GIS.ZoomExtent(ext)
    End Sub

    Private Sub miDangerPan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDangerPan.Click

        If taDanger.SelectedRows.Count = 0 Then Exit Sub

        Dim [DO] As IFireObject = SelectedDangerObject(taDanger.SelectedRows(0).Index)

        If [DO] Is Nothing Then Return

        ' Unlike zoom, the extent is used as stored, with no margin and no clone.
        systemWF.GIS.PanExtent([DO].Extent)

    End Sub

    Private Sub miDangerSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDangerSelect.Click

        If taDanger.SelectedRows.Count = 0 Then Exit Sub

        Dim [DO] As IFireObject = SelectedDangerObject(taDanger.SelectedRows(0).Index)

        If [DO] Is Nothing Then Return

        Dim fl As IFeatureLayer

        ' Same selection step as the layer-wide select, for one object, refreshing only that
        ' object's layer.
        fl = DangerResult.Layers([DO].LayerIndex)

        CType(fl, IFeatureSelection).Add(fl.FeatureClass.GetFeature([DO].ObjectOID))

        systemWF.GIS.Refresh(fl)

    End Sub

    Private Sub miDangerExportWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDangerExportWord.Click
        DangerObjectExport(EExport.eWord)
    End Sub

    Private Sub miDangerExportExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDangerExportExcel.Click
        DangerObjectExport(EExport.eExcel)
    End Sub

    Private Sub miDangerExportText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDangerExportText.Click
        DangerObjectExport(EExport.eText)
    End Sub

    Private Sub miDangerCopyBuffer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDangerCopyBuffer.Click
        If taDanger.SelectedRows.Count = 0 Then Exit Sub

        Dim [DO] As IFireObject = SelectedDangerObject(taDanger.SelectedRows(0).Index)

        If [DO] Is Nothing Then Return

        Clipboard.SetText([DO].ObjectDescription)

    End Sub

    ''' <summary>
    ''' The requested format only presets the dialog filter. The writer is chosen later from the
    ''' final file extension, so a typed extension such as .txt wins over the preset. Any extension
    ''' other than .doc, .xls or .txt writes nothing.
    ''' </summary>
    Private Sub DangerLayerExport(ByVal ind As Integer)
        If DangerResult Is Nothing Then Exit Sub

        s_Export.FilterIndex = ind

        If s_Export.ShowDialog <> Windows.Forms.DialogResult.OK Then Return

        ' ExportFileName is read after the dialog closes because it depends on the FileName and
        ' FilterIndex the user chose. UCase makes the match case-insensitive, so ".Doc" matches
        ' ".DOC".
        Dim Ext As String = System.IO.Path.GetExtension(ExportFileName)

        Select Case UCase(Ext)
            Case ".DOC"
                WildfireExport.DangerLayerExportDOC(DangerResult, ExportFileName)

            Case ".XLS"
                WildfireExport.DangerLayerExportXLS(DangerResult, ExportFileName)

            Case ".TXT"
                WildfireExport.DangerLayerExportText(DangerResult, ExportFileName)

        End Select
    End Sub

    ''' <summary>
    ''' Object-level twin of DangerLayerExport. The row is checked before the dialog opens, so with
    ''' no selection no dialog appears.
    ''' </summary>
    Private Sub DangerObjectExport(ByVal ind As Integer)
        If taDanger.SelectedRows.Count = 0 Then Exit Sub

        Dim [DO] As IFireObject = SelectedDangerObject(taDanger.SelectedRows(0).Index)

        If [DO] Is Nothing Then Return

        s_Export.FilterIndex = ind

        If s_Export.ShowDialog <> Windows.Forms.DialogResult.OK Then Return

        Dim Ext As String = System.IO.Path.GetExtension(ExportFileName)

        Select Case UCase(Ext)
            Case ".DOC"
                WildfireExport.DangerObjectExportDOC([DO], ExportFileName)
            Case ".XLS"
                WildfireExport.DangerObjectExportXLS([DO], ExportFileName)
            Case ".TXT"
                WildfireExport.DangerObjectExportText([DO], ExportFileName)
        End Select
    End Sub

    ''' <summary>
    ''' Both shapes are brought into the map's spatial reference before drawing. They are compared
    ''' by name only, and a shape with no spatial reference is drawn as is. Project changes the
    ''' geometry it is called on.
    ''' </summary>
    Private Sub DangerFlash(ByVal obj As IFireObject)

        Dim geomObj As IGeometry = obj.ShapeObj
        Dim geomZone As IGeometry = obj.ShapeZone


        If geomObj.SpatialReference IsNot Nothing Then
            If geomObj.SpatialReference.Name <> CType(systemWF.ActiveView, IMap).SpatialReference.Name Then
                geomObj.Project(CType(systemWF.ActiveView, IMap).SpatialReference)
            End If
        End If

        If geomZone.SpatialReference IsNot Nothing Then
            If geomZone.SpatialReference.Name <> CType(systemWF.ActiveView, IMap).SpatialReference.Name Then
                geomZone.Project(CType(systemWF.ActiveView, IMap).SpatialReference)
            End If
        End If

        ' The zone is passed where an IPolygon is expected, an implicit cast allowed by Option
        ' Strict Off. 200 is the pause in milliseconds between draws.
        FlashGeometry2(geomObj, geomZone, FlashColor, systemWF.ActiveView.ScreenDisplay, 200)

    End Sub

    ''' <summary>
    ''' Created on first use and cached in colorRGB, so every flash shares one red colour with
    ''' Transparency 200.
    ''' </summary>
    Private ReadOnly Property FlashColor() As IRgbColor
        Get
            If colorRGB Is Nothing Then
                colorRGB = New RgbColor
                colorRGB.Red = 255
                colorRGB.Green = 0
                colorRGB.Blue = 0
                colorRGB.Transparency = 200
            End If
            Return colorRGB
        End Get
    End Property

    ''' <summary>
    ''' With the NotXOrPen raster op, drawing the same shape twice restores the original pixels, so
    ''' each pass draws it, waits, and erases it. Three passes block the calling thread for six
    ''' delays, for example 1.2 seconds at 200 ms. Geometry types other than the four handled draw
    ''' nothing, but StartDrawing and FinishDrawing still run as a pair. esriNoScreenCache draws
    ''' straight to the window rather than a cache.
    ''' </summary>
    Public Sub FlashGeometry(ByVal geometry As ESRI.ArcGIS.Geometry.IGeometry, ByVal color As ESRI.ArcGIS.Display.IRgbColor, ByVal display As IDisplay, ByVal delay As Integer)
        If geometry Is Nothing OrElse color Is Nothing OrElse display Is Nothing Then Exit Sub

        display.StartDrawing(display.hDC, ESRI.ArcGIS.Display.esriScreenCache.esriNoScreenCache)

        Dim tot As Integer = 3
        Dim i As Integer

        Select Case geometry.GeometryType
            Case ESRI.ArcGIS.Geometry.esriGeometryType.esriGeometryPolygon
                Dim sfs As ISimpleFillSymbol = New SimpleFillSymbol
                sfs.Color = color

                Dim sym As ESRI.ArcGIS.Display.ISymbol = sfs
                sym.ROP2 = esriRasterOpCode.esriROPNotXOrPen

                display.SetSymbol(sym)

                For i = 1 To tot
                    display.DrawPolygon(geometry)
                    Threading.Thread.Sleep(delay)
                    display.DrawPolygon(geometry)
                    Threading.Thread.Sleep(delay)
                Next

            Case ESRI.ArcGIS.Geometry.esriGeometryType.esriGeometryPolyline
                Dim sls As ISimpleLineSymbol = New SimpleLineSymbol
                sls.Width = 4
                sls.Color = color

                Dim sym As ESRI.ArcGIS.Display.ISymbol = sls
                sym.ROP2 = esriRasterOpCode.esriROPNotXOrPen

                display.SetSymbol(sym)

                For i = 1 To tot
                    display.DrawPolyline(geometry)
                    Threading.Thread.Sleep(delay)
                    display.DrawPolyline(geometry)
                    Threading.Thread.Sleep(delay)
                Next

            Case ESRI.ArcGIS.Geometry.esriGeometryType.esriGeometryPoint
                Dim sms As ISimpleMarkerSymbol = New SimpleMarkerSymbol
                sms.Style = esriSimpleMarkerStyle.esriSMSCircle
                sms.Size = 12
                sms.Color = color

                Dim sym As ESRI.ArcGIS.Display.ISymbol = sms
                sym.ROP2 = esriRasterOpCode.esriROPNotXOrPen

                display.SetSymbol(sym)

                For i = 1 To tot
                    display.DrawPoint(geometry)
                    Threading.Thread.Sleep(delay)
                    display.DrawPoint(geometry)
                    Threading.Thread.Sleep(delay)
                Next


            Case ESRI.ArcGIS.Geometry.esriGeometryType.esriGeometryMultipoint
                Dim sms As ISimpleMarkerSymbol = New SimpleMarkerSymbol
                sms.Style = esriSimpleMarkerStyle.esriSMSCircle
                sms.Size = 12
                sms.Color = color

                Dim sym As ESRI.ArcGIS.Display.ISymbol = sms
                sym.ROP2 = esriRasterOpCode.esriROPNotXOrPen

                display.SetSymbol(sym)

                For i = 1 To tot
                    display.DrawMultipoint(geometry)
                    Threading.Thread.Sleep(delay)
                    display.DrawMultipoint(geometry)
                    Threading.Thread.Sleep(delay)
                Next

        End Select

        display.FinishDrawing()
    End Sub

    ''' <summary>
    ''' Flashes an object together with its zone polygon. The display holds one current symbol, so
    ''' SetSymbol is called before each draw to switch between the object symbol and the zone fill.
    ''' Each pass draws the object and then the zone, and repeats both to erase them through the XOR
    ''' raster op. That makes twelve sleeps in total, 2.4 seconds at 200 ms. Only geomObj, color and
    ''' display are checked for Nothing, and the zone is always drawn as a polygon whatever the
    ''' object's type.
    ''' </summary>
    Public Sub FlashGeometry2(ByVal geomObj As IGeometry, ByVal geomZone As IPolygon, ByVal color As ESRI.ArcGIS.Display.IRgbColor, ByVal display As ESRI.ArcGIS.Display.IDisplay, ByVal delay As Integer)
        If geomObj Is Nothing OrElse color Is Nothing OrElse display Is Nothing Then Exit Sub

        display.StartDrawing(display.hDC, ESRI.ArcGIS.Display.esriScreenCache.esriNoScreenCache)

        Dim sfsZone As ISimpleFillSymbol = New SimpleFillSymbol
        sfsZone.Color = color

        Dim symZone As ESRI.ArcGIS.Display.ISymbol = sfsZone
        symZone.ROP2 = esriRasterOpCode.esriROPNotXOrPen

        ' Three flash passes; each one shows and hides both shapes once.
        Dim tot As Integer = 3
        Dim i As Integer

        Select Case geomObj.GeometryType
            Case ESRI.ArcGIS.Geometry.esriGeometryType.esriGeometryPolygon
                Dim sfs As ISimpleFillSymbol = New SimpleFillSymbol
                sfs.Color = color

                Dim sym As ESRI.ArcGIS.Display.ISymbol = sfs
                sym.ROP2 = esriRasterOpCode.esriROPNotXOrPen

                For i = 1 To tot
                    display.SetSymbol(sym)
                    display.DrawPolygon(geomObj)
                    Threading.Thread.Sleep(delay)
                    display.SetSymbol(symZone)
                    display.DrawPolygon(geomZone)
                    Threading.Thread.Sleep(delay)

                    display.SetSymbol(sym)
                    display.DrawPolygon(geomObj)
                    Threading.Thread.Sleep(delay)
                    display.SetSymbol(symZone)
                    display.DrawPolygon(geomZone)
                    Threading.Thread.Sleep(delay)
                Next

            Case ESRI.ArcGIS.Geometry.esriGeometryType.esriGeometryPolyline
                Dim sls As ISimpleLineSymbol = New SimpleLineSymbol
                sls.Width = 4
                sls.Color = color

                Dim sym As ESRI.ArcGIS.Display.ISymbol = sls
                sym.ROP2 = esriRasterOpCode.esriROPNotXOrPen


                For i = 1 To tot
                    display.SetSymbol(sym)
                    display.DrawPolyline(geomObj)
                    Threading.Thread.Sleep(delay)
                    display.SetSymbol(symZone)
                    display.DrawPolygon(geomZone)
                    Threading.Thread.Sleep(delay)

                    display.SetSymbol(sym)
                    display.DrawPolyline(geomObj)
                    Threading.Thread.Sleep(delay)
                    display.SetSymbol(symZone)
                    display.DrawPolygon(geomZone)
                    Threading.Thread.Sleep(delay)
                Next

            Case ESRI.ArcGIS.Geometry.esriGeometryType.esriGeometryPoint
                Dim sms As ISimpleMarkerSymbol = New SimpleMarkerSymbol
                sms.Style = esriSimpleMarkerStyle.esriSMSCircle
                sms.Size = 12
                sms.Color = color

                Dim sym As ESRI.ArcGIS.Display.ISymbol = sms
                sym.ROP2 = esriRasterOpCode.esriROPNotXOrPen


                For i = 1 To tot
                    display.SetSymbol(sym)
                    display.DrawPoint(geomObj)
                    Threading.Thread.Sleep(delay)
                    display.SetSymbol(symZone)
                    display.DrawPolygon(geomZone)
                    Threading.Thread.Sleep(delay)

                    display.SetSymbol(sym)
                    display.DrawPoint(geomObj)
                    Threading.Thread.Sleep(delay)
                    display.SetSymbol(symZone)
                    display.DrawPolygon(geomZone)
                    Threading.Thread.Sleep(delay)
                Next


            Case ESRI.ArcGIS.Geometry.esriGeometryType.esriGeometryMultipoint
                Dim sms As ISimpleMarkerSymbol = New SimpleMarkerSymbol
                sms.Style = esriSimpleMarkerStyle.esriSMSCircle
                sms.Size = 12
                sms.Color = color

                Dim sym As ESRI.ArcGIS.Display.ISymbol = sms
                sym.ROP2 = esriRasterOpCode.esriROPNotXOrPen


                For i = 1 To tot
                    display.SetSymbol(sym)
                    display.DrawMultipoint(geomObj)
                    Threading.Thread.Sleep(delay)
                    display.SetSymbol(symZone)
                    display.DrawPolygon(geomZone)
                    Threading.Thread.Sleep(delay)

                    display.SetSymbol(sym)
                    display.DrawMultipoint(geomObj)
                    Threading.Thread.Sleep(delay)
                    display.SetSymbol(symZone)
                    display.DrawPolygon(geomZone)
                    Threading.Thread.Sleep(delay)
                Next

        End Select

        display.FinishDrawing()
    End Sub

    ''' <summary>
    ''' Adds an extension only when the typed name has none: filter 1 gives .doc, filter 2 gives
    ''' .xls, and any other filter gives .txt. For example, "report" with filter 2 becomes
    ''' "report.xls", while "report.txt" is returned unchanged whatever filter is chosen.
    ''' </summary>
    Private ReadOnly Property ExportFileName() As String
        Get
            Dim ext As String = System.IO.Path.GetExtension(s_Export.FileName)

            If ext = "" Then
                Select Case s_Export.FilterIndex
                    Case 1
                        Return s_Export.FileName & ".doc"
                    Case 2
                        Return s_Export.FileName & ".xls"
                    Case Else
                        Return s_Export.FileName & ".txt"
                End Select
            Else
                Return s_Export.FileName
            End If
        End Get
    End Property

End Class
