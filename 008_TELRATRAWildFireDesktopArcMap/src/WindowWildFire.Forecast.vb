' Drives the forecast side of the wildfire dockable window: combo boxes, a zone grid and a line
' chart let the user pick a forecast layer, a fire within it and a parameter, then zoom, pan,
' flash, copy or export the chosen item. Selection flows downward: changing the layer refills the
' fire list and the parameter list, and changing the fire rebinds the zone grid and redraws the
' chart for the current parameter. Shared methods reach the form's controls through static copies
' that Fire_SaveSharedControl and Danger_SaveSharedControl must fill first. The values
' lastNumberDate and lastParameter carry the previous choice across refills, so the same fire and
' parameter are selected again when they still exist.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Linq


Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop

Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports Telerik.Charting
Imports ESRI.ArcGIS.Display
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geodatabase
Imports System.IO


Partial Public Class WindowWildFire
    Inherits System.Windows.Forms.UserControl
    Implements ESRI.ArcGIS.Framework.IDockableWindowDef

#Region ""

#Region "MONITORING"
    Private Sub miMonitoringZoom_Click(sender As System.Object, e As System.EventArgs) Handles miMonitoringZoom.Click

        ' Does nothing unless a monitored fire is selected. Any failure while building or applying
        ' the extent is swallowed, so a bad shape leaves the map unchanged.
        Dim mon As IFire = MonitoringSelectedFire
        If mon Is Nothing Then Exit Sub

        Try
            Dim ext As IEnvelope
            ' A point fire has no area of its own, so the whole result extent is shrunk to 5% of
            ' its width and height (ratio mode) and centred on the point; a 20 km wide extent
            ' becomes a 1 km window around the fire.
            If MonitoringSelectedResult.IsPoint Then
                ext = MonitoringSelectedResult.GetExtentClass()
                ext.Expand(0.05, 0.05, True)
                ext.CenterAt(CType(mon.Shape, IPoint))
            Else
                ' Polygon fires use their own envelope grown to 110%, leaving a small margin
                ' around the shape.
                ext = mon.Shape.Envelope
                ext.Expand(1.1, 1.1, True)
            End If
            systemWF.GIS.ZoomExtent(ext)
        Catch ex As Exception

        End Try

    End Sub
    Private Sub miMonitoringPan_Click(sender As System.Object, e As System.EventArgs) Handles miMonitoringPan.Click

        ' Pans to the fire's envelope without changing scale, unlike the zoom handler, which adds
        ' no margin here.
        If MonitoringSelectedFire Is Nothing Then Exit Sub
        systemWF.GIS.PanExtent(MonitoringSelectedFire.Shape.Envelope)

    End Sub
    Private Sub miMonitoringExportWord_Click(sender As System.Object, e As System.EventArgs) Handles miMonitoringExportWord.Click
        MonitoringFireExport(EExport.eWord)
    End Sub
    Private Sub miMonitoringExportExcel_Click(sender As System.Object, e As System.EventArgs) Handles miMonitoringExportExcel.Click
        MonitoringFireExport(EExport.eExcel)
    End Sub
    Private Sub miMonitoringExportText_Click(sender As System.Object, e As System.EventArgs) Handles miMonitoringExportText.Click
        MonitoringFireExport(EExport.eText)
    End Sub


    Private Sub miMonitoringCopyBuffer_Click(sender As System.Object, e As System.EventArgs) Handles miMonitoringCopyBuffer.Click

        If MonitoringSelectedFire Is Nothing Then Exit Sub
        ' Copies the fire's text description to the clipboard as plain text.
        Clipboard.SetText(MonitoringSelectedFire.FireDescription)

    End Sub

    ''' <summary>
    ''' Shared pattern for every export routine below: the EExport value becomes the dialog's
    ''' FilterIndex so the matching file type is preselected, and after OK the upper-cased extension
    ''' of ExportFileName picks the writer. An extension other than .doc, .xls or .txt writes
    ''' nothing, and Cancel exits silently.
    ''' </summary>
    Private Sub MonitoringLayerExport(ByVal ind As Integer)

        Dim mon As IMonitoringResult = MonitoringSelectedResult
        If mon Is Nothing Then Exit Sub
        s_Export.FilterIndex = ind
        If s_Export.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim FileExt As String = Path.GetExtension(ExportFileName)
        Select Case UCase(FileExt)
            Case ".DOC"
                WildfireExport.MonitoringLayerExportDOC(mon, ExportFileName)
            Case ".XLS"
                WildfireExport.MonitoringLayerExportXLS(mon, ExportFileName)
            Case ".TXT"
                WildfireExport.MonitoringLayerExportText(mon, ExportFileName)
        End Select

    End Sub

    ''' <summary>
    ''' Same flow as MonitoringLayerExport, but exports the single selected monitored fire instead
    ''' of the whole monitoring result.
    ''' </summary>
    Private Sub MonitoringFireExport(ByVal ind As Integer)
        Dim mon As IFire = MonitoringSelectedFire
        If mon Is Nothing Then Exit Sub
        s_Export.FilterIndex = ind
        If s_Export.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim FileExt As String = Path.GetExtension(ExportFileName)
        Select Case UCase(FileExt)
            Case ".DOC"
                WildfireExport.MonitoringFireExportDOC(mon, ExportFileName)
            Case ".XLS"
                WildfireExport.MonitoringFireExportXLS(mon, ExportFileName)
            Case ".TXT"
                WildfireExport.MonitoringFireExportText(mon, ExportFileName)
        End Select

    End Sub

#End Region

#Region "FIRE"
    ''' <summary>
    ''' Shared members cannot see instance controls, so the form's fire bar, panel and layer combo
    ''' are copied into shared fields here; Fire_RefreshWindow, Fire_New, Fire_Add, Fire_MaybeDelete
    ''' and Fire_Verify all fail on a null field if this has not run.
    ''' </summary>
    Private Sub Fire_SaveSharedControl()
        barFire2 = barFire
        paFire2 = paFire
        cbFireLayer2 = cbFireLayer
    End Sub
    ''' <summary>
    ''' Rebuilds the layer combo from systemWF.DefineFireResult, storing each IFireResult in the
    ''' item Tag, which FireSelectedResult later casts back. With an empty list the fire controls
    ''' are hidden and nothing is selected; otherwise the first layer is selected, which raises the
    ''' selection handler.
    ''' </summary>
    Friend Shared Sub Fire_RefreshWindow()

        If systemWF Is Nothing Then Exit Sub
        Dim cll As List(Of IFireResult) = systemWF.DefineFireResult()
        cbFireLayer2.Items.Clear()

        Dim itm As RadListDataItem
        For Each fr As IFireResult In cll
            itm = New RadListDataItem
            itm.Tag = fr
            itm.Text = fr.Name
            cbFireLayer2.Items.Add(itm)
        Next
        Fire_Verify(cll.Count > 0)
        If cll.Count > 0 Then
            cbFireLayer2.SelectedIndex = 0
        End If

    End Sub
    ''' <summary>
    ''' Appends one result and selects it, so the selection handler loads its fires at once; the
    ''' controls are shown because the list is now non-empty.
    ''' </summary>
    Friend Shared Sub Fire_New(ByVal fr As IFireResult)

        Dim itm As New RadListDataItem
        itm.Tag = fr
        itm.Text = fr.Name
        cbFireLayer2.Items.Add(itm)
        cbFireLayer2.SelectedIndex = cbFireLayer2.Items.Count - 1
        Fire_Verify(True)

    End Sub
    Friend Shared Sub Fire_Verify(ByVal visible As Boolean)
        barFire2.Visible = visible
        paFire2.Visible = visible
    End Sub

    ''' <summary>
    ''' Does the same as Fire_New: appends the result, selects it and shows the fire controls.
    ''' </summary>
    Friend Shared Sub Fire_Add(ByVal fr As IFireResult)

        Dim itm As New RadListDataItem
        itm.Tag = fr
        itm.Text = fr.Name
        cbFireLayer2.Items.Add(itm)
        cbFireLayer2.SelectedIndex = cbFireLayer2.Items.Count - 1
        Fire_Verify(True)

    End Sub

    ''' <summary>
    ''' Only polygon feature layers can back a forecast result, so any other layer is ignored before
    ''' the list is scanned.
    ''' </summary>
    Friend Shared Sub Fire_MaybeDelete(ByVal fLayer As IFeatureLayer)

        If fLayer Is Nothing Then Exit Sub
        If fLayer.FeatureClass Is Nothing Then Exit Sub
        If fLayer.FeatureClass.ShapeType <> esriGeometryType.esriGeometryPolygon Then Exit Sub

        Dim fr As IFireResult
        For Each itm As RadListDataItem In cbFireLayer2.Items
            fr = CType(itm.Tag, IFireResult)
            ' Matches by object reference, not by name, so only the entry whose LayerZone is this
            ' exact layer object is removed.
            If fr.LayerZone Is fLayer Then
                ' ind is the index that was selected before removal, not the index of the removed
                ' item.
                Dim ind As Integer = cbFireLayer2.SelectedIndex
                cbFireLayer2.Items.Remove(itm)

                Fire_Verify(cbFireLayer2.Items.Count > 0)
                ' Clearing the selection first means setting it again below raises a change event
                ' even when the index number stays the same.
                cbFireLayer2.SelectedIndex = -1
                If cbFireLayer2.Items.Count > 0 Then
                    ' Keeps the old position but clamps it to the new end; with three items and
                    ' the last one (index 2) selected, removing an item leaves two and the
                    ' selection moves to index 1.
                    If ind = cbFireLayer2.Items.Count Then ind = ind - 1
                    cbFireLayer2.SelectedIndex = ind
                End If

                ' Stops right after removing, so the loop never continues over the changed
                ' collection and at most one entry is removed.
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Instance version of Fire_RefreshWindow; it selects the first layer before toggling
    ''' visibility, using Fire_VerifyControl rather than the shared Fire_Verify.
    ''' </summary>
    Public Sub Fire_RefreshData()

        If systemWF Is Nothing Then Exit Sub
        Dim cll As List(Of IFireResult) = systemWF.DefineFireResult()
        cbFireLayer2.Items.Clear()

        Dim itm As RadListDataItem
        For Each fr As IFireResult In cll
            itm = New RadListDataItem
            itm.Tag = fr
            itm.Text = fr.Name
            cbFireLayer2.Items.Add(itm)
        Next
        If cll.Count > 0 Then
            cbFireLayer2.SelectedIndex = 0
        End If
        Fire_VerifyControl(cll.Count > 0)
    End Sub

    ''' <summary>
    ''' Hides the fire controls when no layer is selected. A layer whose data has not been read yet
    ''' is read here, and the controls stay visible only if it contains at least one fire.
    ''' </summary>
    Private Sub Fire_DefineVisibleControl(ByVal fr As IFireResult)

        Fire_VerifyControl(Not fr Is Nothing)
        If fr Is Nothing Then Exit Sub

        If Not fr.IsRead Then
            fr.ReadData()
            Fire_VerifyControl(fr.Fires.Count > 0)
        End If

    End Sub
    Private Sub Fire_VerifyControl(ByVal visible As Boolean)
        paFire2.Visible = visible
        barFire2.Visible = visible
    End Sub
    ''' <summary>
    ''' Returns the IFireResult stored in the selected layer item's Tag, or Nothing when no item is
    ''' selected.
    ''' </summary>
    Private ReadOnly Property FireSelectedResult() As IFireResult
        Get
            If cbFireLayer2.SelectedIndex = -1 Then Return Nothing
            Return CType(cbFireLayer2.SelectedItem.Tag, IFireResult)
        End Get
    End Property
    Private ReadOnly Property FireSelectedSource() As IFire
        Get
            If cbFireZone.SelectedIndex = -1 Then Return Nothing
            Return CType(cbFireZone.SelectedItem.Tag, IFire)
        End Get
    End Property
    ''' <summary>
    ''' Maps the first selected grid row to a zone by position; this relies on taFire being bound
    ''' directly to FireSelectedSource.Zones, so row index and list index match.
    ''' </summary>
    Private ReadOnly Property ForecastSelectedZone() As IFireZone
        Get
            If FireSelectedSource Is Nothing Then Return Nothing
            If taFire.SelectedRows.Count > 0 Then
                Return FireSelectedSource.Zones(taFire.SelectedRows(0).Index)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Order matters: visibility and lazy loading come first, then the fire list, whose own
    ''' selection event draws the chart, then the parameter list, whose selection redraws the chart
    ''' with the restored parameter.
    ''' </summary>
    Private Sub cbForecastLayer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cbFireLayer.SelectedIndexChanged

        Fire_DefineVisibleControl(FireSelectedResult)
        If FireSelectedResult Is Nothing Then Exit Sub

        Fire_DefineListFire(FireSelectedResult)

        Fire_ChangeParameters(FireSelectedResult)

    End Sub
    ''' <summary>
    ''' NumberDate of the last fire the user picked, kept across layer switches so the same fire is
    ''' reselected in the new layer.
    ''' </summary>
    Dim lastNumberDate As String
    Private Sub Fire_DefineListFire(ByVal fr As IFireResult)

        ' Reads the layer's data on first use, so switching to an unread layer loads it here.
        If Not fr.IsRead Then fr.ReadData()
        cbFireZone.Items.Clear()

        Dim itm As DescriptionTextListDataItem
        Dim lastind As Integer = -1
        For Each fire As IFire In fr.Fires
            itm = New DescriptionTextListDataItem
            itm.Tag = fire

            itm.Text = fire.FireNumber
            ' Secondary text shows the fire's first and last dates as day-month hour:minute and
            ' its zone count, e.g. "03-07 14:00 - 04-07 02:00  (5)".
            itm.DescriptionText = Format(fire.DateFirst, "dd-MM HH:mm") & " - " & Format(fire.DateLast, "dd-MM HH:mm") & "  (" & fire.ZoneCount.ToString & ")"

            cbFireZone.Items.Add(itm)
            ' If several fires share the remembered NumberDate, the last matching one wins.
            If fire.NumberDate = lastNumberDate Then lastind = cbFireZone.Items.Count - 1
        Next
        If fr.Fires.Count > 0 Then
            ' Falls back to the first fire when the remembered one is not in this layer.
            If lastind = -1 Then
                cbFireZone.SelectedIndex = 0
            Else
                cbFireZone.SelectedIndex = lastind
            End If
        End If

    End Sub
    ''' <summary>
    ''' The selected layer's parameter list, kept so the chart handler can turn the combo index into
    ''' a parameter Key and unit; the combo is filled in the same order, so both indexes line up.
    ''' </summary>
    Dim forecastParameters As List(Of ITrioDictionary)
    Private Sub Fire_ChangeParameters(ByVal fr As IFireResult)

        If fr Is Nothing Then Exit Sub

        Dim lastInd As Integer = -1

        cbFireParameter.Items.Clear()
        forecastParameters = fr.Parameters

        For Each td As ITrioDictionary In forecastParameters
            cbFireParameter.Items.Add(td.Value)
            ' Compares by display value, so a parameter with the same label in another layer is
            ' treated as the same one and reselected.
            If td.Value = lastParameter Then
                lastInd = cbFireParameter.Items.Count - 1
            End If
        Next


        If cbFireParameter.Items.Count > 0 Then cbFireParameter.SelectedIndex = 0

        If cbFireParameter.Items.Count > 0 Then
            If lastInd = -1 Then
                cbFireParameter.SelectedIndex = 0
            Else
                cbFireParameter.SelectedIndex = lastInd
            End If

        End If

    End Sub
    Private Sub cbForecastFire_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cbFireZone.SelectedIndexChanged

        If FireSelectedSource Is Nothing Then Exit Sub

        ' Remembered before anything is rebuilt, so the next layer refill can restore this fire.
        lastNumberDate = FireSelectedSource.NumberDate

        ForecastFire_DefineTable(FireSelectedSource)
        ForecastFire_DefineChart(FireSelectedSource)

    End Sub
    Private Sub ForecastFire_DefineTable(ByVal fire As IFire)
        ' Clearing the source first forces the grid to rebind even when the same Zones list is
        ' assigned again.
        taFire.DataSource = Nothing
        taFire.DataSource = fire.Zones
    End Sub
    Private Sub ForecastFire_DefineChart(ByVal fire As IFire)

        If fire Is Nothing Then Exit Sub
        ' Calls the parameter handler directly so the chart follows the newly selected fire with
        ' the parameter already chosen; with no parameter selected the chart is left as it was.
        If cbFireParameter.SelectedIndex >= 0 Then cbForecastParameter_SelectedIndexChanged(cbFireParameter, EventArgs.Empty)

    End Sub
    ''' <summary>
    ''' Creates the single line series that the parameter and label handlers address as Series(0),
    ''' so it must exist before either runs. Points are read from the DVDateTime and DVValue members
    ''' of each bound item, and labels show whole numbers, so 1234.6 appears as 1,235 in an English
    ''' culture.
    ''' </summary>
    Private Sub Fire_CreateChart()

        Dim ls As New LineSeries()
        ls.CategoryMember = "DVDateTime"
        ls.ValueMember = "DVValue"
        ls.ShowLabels = True
        ls.LabelFormat = "{0:N0}"
        ls.ForeColor = Color.Blue
        ls.BorderColor = Color.Blue
        ls.PointSize = New SizeF(5, 5)

        ls.LegendTitle = "Параметр"
        Dim hAxis = New DateTimeContinuousAxis()
        hAxis.PlotMode = AxisPlotMode.BetweenTicks
        hAxis.LabelFormat = "{0:dd-MMM HH:mm}"
        hAxis.LabelFitMode = AxisLabelFitMode.Rotate
        ' 315 degrees tilts the date labels so long time stamps do not overlap.
        hAxis.LabelRotationAngle = 315

        ls.HorizontalAxis = hAxis

        chFire.Series.Add(ls)
        chFire.ChartElement.LegendPosition = LegendPosition.Bottom

        chFire.ShowToolTip = False
    End Sub
    Private Sub cbForecastParameter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFireParameter.SelectedIndexChanged

        If FireSelectedSource Is Nothing Then Exit Sub
        ' Stored so Fire_ChangeParameters can restore this parameter after the next layer switch.
        lastParameter = cbFireParameter.Text

        chFire.Series(0).DataSource = Nothing
        ' Fetches the series for the selected fire and parameter: the combo index picks the Key
        ' from forecastParameters, which holds the entries in combo order.
        Dim lst2 = FireSelectedResult.ParametersByFire(FireSelectedSource.FireID, forecastParameters(cbFireParameter.SelectedIndex).Key)

        chFire.Series(0).DataSource = lst2
        Dim ax1 = chFire.Axes(1)
        ' The axis at index 1 receives the parameter's unit as its title.
        ax1.Title = forecastParameters(cbFireParameter.SelectedIndex).ValueUnit


    End Sub

    Private Sub buForecastChartLabel_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buFireChartLabel.CheckStateChanged
        ' Guards against a click before the series has been created.
        If chFire.Series.Count = 0 Then Exit Sub
        chFire.Series(0).ShowLabels = buFireChartLabel.Checked
    End Sub

    Private Sub buFireLayerZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buFireLayerZoom.Click
        If FireSelectedResult Is Nothing Then Exit Sub
        ' Result with no extent (GetExtentClass returns Nothing) leaves the map untouched.
        Dim ext As IEnvelope = FireSelectedResult.GetExtentClass
        If ext Is Nothing Then Exit Sub

        systemWF.GIS.ZoomExtent(ext)
    End Sub

    Private Sub buFireLayerPan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buFireLayerPan.Click
        If FireSelectedResult Is Nothing Then Exit Sub
        Dim ext As IEnvelope = FireSelectedResult.GetExtentClass
        If ext Is Nothing Then Exit Sub

        systemWF.GIS.PanExtent(ext)
    End Sub

    Private Sub buFireLayerStyle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buFireLayerStyle.Click

        If FireSelectedResult Is Nothing Then Exit Sub

        ' One style dialog is created lazily and reused, then prepared again for the current
        ' result on every click.
        If diaFireStyle Is Nothing Then diaFireStyle = New DialogFireStyle()
        diaFireStyle.Prepare(FireSelectedResult)
        diaFireStyle.Show()


    End Sub

    Private Sub miFireLayerExportWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFireLayerExportWord.Click
        ForecastLayerExport(EExport.eWord)
    End Sub

    Private Sub miFireLayerExportExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFireLayerExportExcel.Click
        ForecastLayerExport(EExport.eExcel)
    End Sub

    Private Sub miFireLayerExportText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFireLayerExportText.Click
        ForecastLayerExport(EExport.eText)
    End Sub

    Private Sub buFireZoneZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buFireZoneZoom.Click
        If FireSelectedSource Is Nothing Then Exit Sub
        Dim env As IEnvelope = FireSelectedSource.ZoneExtent
        If env Is Nothing Then Exit Sub

        ' Hands the map a clone, so any change ZoomExtent makes to the envelope cannot reach the
        ' fire's stored ZoneExtent; the pan handler below passes the original.
        systemWF.GIS.ZoomExtent(CType(env, ESRI.ArcGIS.esriSystem.IClone).Clone)
    End Sub
    Private Sub buFireZonePan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buFireZonePan.Click
        If FireSelectedSource Is Nothing Then Exit Sub
        Dim env As IEnvelope = FireSelectedSource.ZoneExtent
        If env Is Nothing Then Exit Sub

        systemWF.GIS.PanExtent(env)
    End Sub

    Private Sub miFireZoneExportWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFireZoneExportWord.Click

        ForecastFireExport(EExport.eWord)

    End Sub
    Private Sub miFireZoneExportExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFireZoneExportExcel.Click
        ForecastFireExport(EExport.eExcel)
    End Sub
    Private Sub miFireZoneExportText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFireZoneExportText.Click
        ForecastFireExport(EExport.eText)
    End Sub

    Private Sub taFire_CellFormatting(ByVal sender As System.Object, ByVal e As CellFormattingEventArgs) Handles taFire.CellFormatting

        If FireSelectedSource Is Nothing Then Exit Sub

        ' Each cell's tooltip comes from the zone at the same row index, which again assumes the
        ' grid rows follow the Zones order.
        Dim fire As IFireZone = FireSelectedSource.Zones(e.RowIndex)
        e.CellElement.ToolTipText = fire.ZoneDescription

    End Sub
    Private Sub taFire_ContextMenuOpening(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.ContextMenuOpeningEventArgs) Handles taFire.ContextMenuOpening
        ' Replaces the grid's built-in context menu with the drop-down of meFire.
        e.ContextMenu = meFire.DropDown
    End Sub
    Private Sub miForecastFlash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFireFlash.Click

        If ForecastSelectedZone Is Nothing Then Exit Sub

        Dim shp As IGeometry = ForecastSelectedZone.Shape
        ' Geometry without a spatial reference is flashed as it is; otherwise it is projected into
        ' the map's reference when the two differ. Only the reference names are compared, so two
        ' different references with the same name are not projected.
        If Not shp.SpatialReference Is Nothing Then
            If shp.SpatialReference.Name <> CType(systemWF.ActiveView, IMap).SpatialReference.Name Then shp.Project(CType(systemWF.ActiveView, IMap).SpatialReference)
        End If
        FlashGeometry(shp, FlashColor, systemWF.ActiveView.ScreenDisplay, 200)

    End Sub
    Private Sub miForecastZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFireZoom.Click

        Dim fire As IFireZone = ForecastSelectedZone
        If fire Is Nothing Then Exit Sub
        Try
            ' Grows the zone envelope to 110% before zooming; errors from a missing shape or the
            ' map are swallowed.
            Dim ext As IEnvelope = fire.Shape.Envelope
            ext.Expand(1.1, 1.1, True)
            systemWF.GIS.ZoomExtent(ext)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub miForecastPan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFirePan.Click

        If ForecastSelectedZone Is Nothing Then Exit Sub
        systemWF.GIS.PanExtent(ForecastSelectedZone.Shape.Envelope)

    End Sub

    Private Sub miForecastExportWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFireExportWord.Click
        ForecastZoneExport(EExport.eWord)
    End Sub
    Private Sub miForecastExportExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFireExportExcel.Click
        ForecastZoneExport(EExport.eExcel)
    End Sub
    Private Sub miForecastExportText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFireExportText.Click
        ForecastZoneExport(EExport.eText)
    End Sub

    Private Sub miForecastCopyBuffer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFireCopyBuffer.Click

        If ForecastSelectedZone Is Nothing Then Exit Sub
        ' Copies the selected zone's text description to the clipboard.
        Clipboard.SetText(ForecastSelectedZone.ZoneDescription)

    End Sub
    ''' <summary>
    ''' Exports the whole selected forecast layer through the same dialog and extension dispatch as
    ''' MonitoringLayerExport.
    ''' </summary>
    Private Sub ForecastLayerExport(ByVal ind As Integer)

        Dim frs As IFireResult = FireSelectedResult
        If frs Is Nothing Then Exit Sub
        s_Export.FilterIndex = ind
        If s_Export.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim FileExt As String = Path.GetExtension(ExportFileName)
        Select Case UCase(FileExt)
            Case ".DOC"
                WildfireExport.ForecastLayerExportDOC(frs, ExportFileName)
            Case ".XLS"
                WildfireExport.ForecastLayerExportXLS(frs, ExportFileName)
            Case ".TXT"
                WildfireExport.ForecastLayerExportText(frs, ExportFileName)
        End Select

    End Sub
    ''' <summary>
    ''' Exports the one selected fire of the current layer.
    ''' </summary>
    Private Sub ForecastFireExport(ByVal ind As Integer)

        Dim frs As IFire = FireSelectedSource
        If frs Is Nothing Then Exit Sub
        s_Export.FilterIndex = ind
        If s_Export.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim FileExt As String = Path.GetExtension(ExportFileName)
        Select Case UCase(FileExt)
            Case ".DOC"
                WildfireExport.ForecastFireExportDOC(frs, ExportFileName)
            Case ".XLS"
                WildfireExport.ForecastFireExportXLS(frs, ExportFileName)
            Case ".TXT"
                WildfireExport.ForecastFireExportText(frs, ExportFileName)
        End Select

    End Sub
    ''' <summary>
    ''' Exports only the zone under the first selected grid row.
    ''' </summary>
    Private Sub ForecastZoneExport(ByVal ind As Integer)

        Dim frs As IFireZone = ForecastSelectedZone
        If frs Is Nothing Then Exit Sub
        s_Export.FilterIndex = ind
        If s_Export.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim FileExt As String = Path.GetExtension(ExportFileName)
        Select Case UCase(FileExt)
            Case ".DOC"
                WildfireExport.ForecastZoneExportDOC(frs, ExportFileName)
            Case ".XLS"
                WildfireExport.ForecastZoneExportXLS(frs, ExportFileName)
            Case ".TXT"
                WildfireExport.ForecastZoneExportText(frs, ExportFileName)
        End Select

    End Sub
#End Region

#Region "DANGER"
    ''' <summary>
    ''' Copies the danger bar, grid and layer combo into shared fields for Danger_New, in the same
    ''' way as Fire_SaveSharedControl.
    ''' </summary>
    Private Sub Danger_SaveSharedControl()

        barDanger2 = barDanger
        taDanger2 = taDanger
        cbDangerLayer2 = cbDangerLayer


    End Sub
    ''' <summary>
    ''' Most recent danger result, declared WithEvents so handlers elsewhere in the class can react
    ''' to its events.
    ''' </summary>
    Friend Shared WithEvents DangerResult As IDangerResult
    ''' <summary>
    ''' Rebuilds the danger layer list for a new result: index 0 is a summary entry with the total
    ''' object count, then one entry per layer with its own count.
    ''' </summary>
    Friend Shared Sub Danger_New(ByVal dr As IDangerResult)

        DangerResult = dr
        taDanger2.Visible = True
        barDanger2.Visible = True

        cbDangerLayer2.Items.Clear()
        Dim mon As New RadListDataItem

        mon.Text = "все объекты (" & dr.Objects.Count.ToString & ")"
        cbDangerLayer2.Items.Add(mon)

        For Each fLayer As IFeatureLayer In dr.Layers
            mon = New RadListDataItem

            ' Before each layer is added, Items.Count - 1 equals the layer's zero-based position,
            ' because the summary entry fills index 0; the first layer asks for CountByLayer(0),
            ' the second for CountByLayer(1).
            Dim CountObject As Integer = dr.CountByLayer(cbDangerLayer2.Items.Count - 1)
            mon.Text = fLayer.Name & " (" & CountObject.ToString & ")"
            ' Layers with no objects stay in the list but are disabled, so they cannot be picked.
            mon.Enabled = CountObject > 0
            cbDangerLayer2.Items.Add(mon)
        Next

        ' Always starts on the summary entry covering all objects.
        cbDangerLayer2.SelectedIndex = 0

    End Sub
#End Region

    ''' <summary>
    ''' Shows or hides the danger bar and grid together.
    ''' </summary>
    Private Sub Danger_VerifyControl(ByVal visible As Boolean)
        barDanger2.Visible = visible
        taDanger2.Visible = visible

    End Sub
#End Region

End Class
