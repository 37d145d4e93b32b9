' Hosts the wildfire task panel as an ArcMap dockable window, which is registered in ArcMap's
' dockable-window component category during COM registration. The constructor copies the designer
' controls into shared fields so that shared methods, called without an instance, can update the
' same window. Those copies must be assigned before CheckExtension or the shared Monitoring_
' routines run. Task buttons delegate to systemWF and switch to the matching page when the call
' returns True, while Module_Verify enables buttons and pages from systemWF's readiness and
' rights. The monitoring combo holds IMonitoringResult items in each item's Tag, and its selection
' drives the fires grid, tooltips, zoom, pan, style and flash actions.
Imports System.Runtime.InteropServices
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.Setup
Imports TELRATRA.WildFire.Desktop.GlobalOp
Imports TELRATRA.WildFire.Desktop.ArcMap.GISOp
Imports TELRATRA.WildFire.Desktop.Application

Imports ESRI.ArcGIS.ADF
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Display
Imports Microsoft.Office.Interop.Excel
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Data

<ComClass("a219603d-b52c-4c2d-ad33-eb118ec773c7", "63a5fa86-47bc-4ad4-9a40-8b44c35bab8c", "4f53fa90-5639-47b3-ba47-746b22a07c01"), _
 ProgId("TELRATRA.WildFire.Desktop.ArcMap.WindowWildFire")> _
Partial Public Class WindowWildFire
    Implements IDockableWindowDef

#Region "Registering Category"

    <ComRegisterFunction(), ComVisible(False)> Public Shared Sub RegisterFunction(ByVal registerType As System.Type)
        ArcGISCategoryRegistration(registerType)
    End Sub

    <ComUnregisterFunction(), ComVisible(False)> Public Shared Sub UnregisterFunction(ByVal registerType As System.Type)
        ArcGISCategoryUnregistration(registerType)
    End Sub

    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As System.Type)
        ' The doubled braces produce literal braces, so the key reads
        ' HKEY_CLASSES_ROOT\CLSID\{guid} for this class, and MxDockableWindows files it under
        ' ArcMap's dockable window category.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxDockableWindows.Register(regKey)
    End Sub

    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As System.Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxDockableWindows.Unregister(regKey)
    End Sub

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Init Module
        Module_SaveSharedControl()
        ' Runs only after Module_SaveSharedControl, because CheckExtension reads viewWildFire2 and
        ' barTask2 and does nothing while they are still Nothing.
        CheckExtension(stateExtension)

        ' Init Monitoring
        Monitoring_SaveSharedControl()
        ' Passing Nothing starts the monitoring grid and its bar hidden until a result is
        ' selected.
        Monitoring_DefineVisibleControl(Nothing)

        ' Init Fire
        Fire_SaveSharedControl()
        Fire_DefineVisibleControl(Nothing)
        Fire_CreateChart()

        ' Init Danger
        Danger_SaveSharedControl()
        Danger_VerifyControl(False)
    End Sub


    ''' <summary>
    ''' Shared so that a change in extension state can reach the window without an instance. It
    ''' shows the view and task bar only for esriESEnabled and hides them for every other state.
    ''' </summary>
    Friend Shared Sub CheckExtension(ByVal State As esriExtensionState)
        If viewWildFire2 Is Nothing Then
        Else
            If State = esriExtensionState.esriESEnabled Then
                viewWildFire2.Visible = True
                barTask2.Visible = True
            Else
                viewWildFire2.Visible = False
                barTask2.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared counterpart of the page part of Module_Verify, working on the shared page copies. It
    ''' reads systemWF without a Nothing check, so callers must set systemWF first.
    ''' </summary>
    Friend Shared Sub CheckControl()
        pageMonitoring2.Enabled = systemWF.IsRightSystem(ESystem.eMonitoring)
        pageFire2.Enabled = systemWF.IsRightSystem(ESystem.eFire)
        pageDanger2.Enabled = systemWF.IsRightSystem(ESystem.eDanger)
    End Sub

    Public ReadOnly Property Caption() As String Implements IDockableWindowDef.Caption
        Get
            Return My.Resources.GlobalStrings.WindowCaption
        End Get
    End Property

    Public ReadOnly Property ChildHWND() As Integer Implements IDockableWindowDef.ChildHWND
        Get
            ' ArcMap hosts the form through this window handle, narrowed to a 32-bit integer as
            ' the interface property requires.
            Return Me.Handle.ToInt32()
        End Get
    End Property

    ''' <summary>
    ''' Named Name1 because the form already has a Name member; it maps the interface's Name onto
    ''' the form's own name.
    ''' </summary>
    Public ReadOnly Property Name1() As String Implements IDockableWindowDef.Name
        Get
            Return Me.Name
        End Get
    End Property

    Public Sub OnCreate(ByVal hook As Object) Implements IDockableWindowDef.OnCreate
        ' The hook that ArcMap hands over is kept as the application object in m_application.
        m_application = CType(hook, IApplication)
    End Sub

    Public Sub OnDestroy() Implements IDockableWindowDef.OnDestroy


    End Sub

    Public ReadOnly Property UserData() As Object Implements IDockableWindowDef.UserData
        Get
            Return Nothing
        End Get
    End Property


#Region "Module"
    ''' <summary>
    ''' Publishes this instance's controls to shared fields; if several windows were constructed,
    ''' the last one built would own them.
    ''' </summary>
    Private Sub Module_SaveSharedControl()
        viewWildFire2 = viewWildfire
        barTask2 = barTask
        pageMonitoring2 = pageMonitoring
        pageFire2 = pageFire
        pageDanger2 = pageDanger
    End Sub

    Private Sub WindowWildFire_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Combos take the window width less 200 pixels, never below 30. A 500-pixel window gives
        ' 300, and a 180-pixel window gives -20, which is clamped to 30. The same Size is reused
        ' for all five combos so they line up.
        Dim size As Size
        size = cbMonitoringLayer.Size
        size.Width = Me.Width - 200
        If size.Width < 30 Then size.Width = 30
        cbMonitoringLayer.Size = size

        ' Danger Fire Layer
        cbFireLayer.Size = size

        ' Danger Zone Layer
        cbFireZone.Size = size

        ' Danger Parameters
        cbFireParameter.Size = size

        ' Danger Result Layer
        cbDangerLayer.Size = size

    End Sub

    ''' <summary>
    ''' Showing or hiding the window reruns the full refresh, so readiness and lists catch up with
    ''' changes made while it was closed.
    ''' </summary>
    Private Sub WindowWildFire_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        Module_Verify()
        Monitoring_RefreshData()
        Fire_RefreshData()

    End Sub

    ''' <summary>
    ''' Handles both the form Load event and the refresh button, so the first display and a manual
    ''' refresh take the same path.
    ''' </summary>
    Private Sub buTaskRefresh_Click(sender As Object, e As EventArgs) Handles MyBase.Load, buTaskRefresh.Click
        Module_Verify()
        Monitoring_RefreshData()
        Fire_RefreshData()

    End Sub

    ''' <summary>
    ''' Without systemWF the task view and bar are hidden and the button and page states are left as
    ''' they were. With it, each button follows IsReady for its command and each page follows
    ''' IsRightSystem for its subsystem.
    ''' </summary>
    Private Sub Module_Verify()
        If systemWF Is Nothing Then
            viewWildfire.Visible = False
            barTask.Visible = False
        Else
            viewWildfire.Visible = True
            barTask.Visible = True
        End If

        If systemWF Is Nothing Then
        Else
            buTaskMonitoringFire.Enabled = systemWF.IsReady(ECommand.eMonitoringFire)
            buTaskMonitoringImport.Enabled = systemWF.IsReady(ECommand.eMonitoringImport)
            buTaskMonitoringExtract.Enabled = systemWF.IsReady(ECommand.eMonitoringExtract)
            buTaskFireForecast.Enabled = systemWF.IsReady(ECommand.eFireForecast)
            buTaskFireDanger.Enabled = systemWF.IsReady(ECommand.eFireDanger)
            buTaskSetup.Enabled = systemWF.IsReady(ECommand.eSetup)

            pageMonitoring.Enabled = systemWF.IsRightSystem(ESystem.eMonitoring)
            pageFire.Enabled = systemWF.IsRightSystem(ESystem.eFire)
            pageDanger.Enabled = systemWF.IsRightSystem(ESystem.eDanger)
        End If
    End Sub

    Private Sub buTaskMonitoringFire_Click(sender As Object, e As EventArgs) Handles buTaskMonitoringFire.Click
        If systemWF Is Nothing Then Exit Sub
        ' Moves to the monitoring page only when MonitoringFire returns True; on False the current
        ' page stays.
        If systemWF.MonitoringFire Then
            viewWildfire.SelectedPage = pageMonitoring
        End If
    End Sub

    Private Sub buTaskMonitoringImport_Click(sender As Object, e As EventArgs) Handles buTaskMonitoringImport.Click
        If systemWF Is Nothing Then Exit Sub
        systemWF.MonitoringImport()
    End Sub

    Private Sub buTaskMonitoringExtract_Click(sender As Object, e As EventArgs) Handles buTaskMonitoringExtract.Click
        If systemWF Is Nothing Then Exit Sub
        If systemWF.MonitoringVision() Then
            viewWildfire.SelectedPage = pageMonitoring
        End If


    End Sub

    Private Sub buTaskFireForecast_Click(sender As Object, e As EventArgs) Handles buTaskFireForecast.Click

        ' Passes the current monitoring selection, which is Nothing when the combo has no selected
        ' item.
        If systemWF.FireForecast(MonitoringSelectedResult) Then
            viewWildfire.SelectedPage = pageFire
        End If

    End Sub

    Private Sub buTaskFireDanger_Click(sender As Object, e As EventArgs) Handles buTaskFireDanger.Click
        Dim fr As IFireResult = Nothing

        ' The fire result is passed only while the fire page is active; from any other page
        ' FireDanger receives Nothing.
        If viewWildfire.SelectedPage Is pageFire Then
            fr = FireSelectedResult
        End If

        If systemWF.FireDanger(fr) Then
            viewWildfire.SelectedPage = pageDanger
        End If
    End Sub

    Private Sub buTaskSetup_Click(sender As Object, e As EventArgs) Handles buTaskSetup.Click
        If systemWF Is Nothing Then Exit Sub
        systemWF.ModuleSetup()
    End Sub

    Private Sub buTaskInfo_Click(sender As Object, e As EventArgs) Handles buTaskInfo.Click
        If systemWF Is Nothing Then Exit Sub
        systemWF.ModuleInfo()
    End Sub
#End Region

#Region "Monitoring"
    ''' <summary>
    ''' These copies serve the shared routines Monitoring_RefreshWindow, Monitoring_New,
    ''' Monitoring_Add and Monitoring_MaybeDelete, as well as the selected-fire lookup.
    ''' </summary>
    Private Sub Monitoring_SaveSharedControl()
        cbMonitoringLayer2 = cbMonitoringLayer
        barMonitoring2 = barMonitoring
        taMonitoring2 = taMonitoring

        ilLayer2 = ilLayer


    End Sub

    ''' <summary>
    ''' Shared rebuild of the combo from systemWF.DefineMonitoringResult. Visibility is set before
    ''' the first item is selected, so the SelectedIndexChanged handler can still hide the grid when
    ''' that result turns out to have no fires on its first read.
    ''' </summary>
    Friend Shared Sub Monitoring_RefreshWindow()
        Dim listMr As List(Of IMonitoringResult)
        Dim mr As IMonitoringResult

        ' Verifica il sistema
        If systemWF Is Nothing Then Exit Sub

        ' Recupera la lista dei risultati di monitoraggio
        listMr = systemWF.DefineMonitoringResult

        ' Aggiunge i risultati
        cbMonitoringLayer2.Items.Clear()

        ' Monitoring_Add leaves the selection alone; it is set once after the loop.
        For Each mr In listMr
            Monitoring_Add(mr)
        Next

        ' Verifica la visibilità del controllo
        Monitoring_Verify(listMr.Count > 0)

        ' Seleziona il primo monitoraggio
        If listMr.Count > 0 Then
            cbMonitoringLayer2.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Works like Monitoring_Add but also selects the new last item, which raises
    ''' SelectedIndexChanged and loads that result's fires into the grid.
    ''' </summary>
    Friend Shared Sub Monitoring_New(ByVal mr As IMonitoringResult)
        Dim item As New RadListDataItem

        ' Definisce l'item
        item.Tag = mr
        item.Text = mr.Name

        ' Definisce l'immagine
        If mr.IsPoint Then
            ' Image 0 marks point results and image 2 marks every other result.
            item.Image = ilLayer2.Images(0)
        Else
            item.Image = ilLayer2.Images(2)
        End If

        ' Aggiunge l'item ed attiva il controllo
        cbMonitoringLayer2.Items.Add(item)
        Monitoring_Verify(True)
        cbMonitoringLayer2.SelectedIndex = cbMonitoringLayer2.Items.Count - 1

    End Sub


    Friend Shared Sub Monitoring_Verify(ByVal visible As Boolean)
        Try
            taMonitoring2.Visible = visible
            barMonitoring2.Visible = visible
        Catch ex As Exception

        End Try
    End Sub

    Friend Shared Sub Monitoring_Add(ByVal mr As IMonitoringResult)
        Dim item As New RadListDataItem

        ' Definisce l'item
        item.Tag = mr
        item.Text = mr.Name

        ' Definisce l'immagine
        If mr.IsPoint Then
            item.Image = ilLayer2.Images(0)
        Else
            item.Image = ilLayer2.Images(2)
        End If

        ' Aggiunge l'item ed attiva il controllo
        cbMonitoringLayer2.Items.Add(item)
        Monitoring_Verify(True)

    End Sub

    Friend Shared Sub Monitoring_MaybeDelete(ByVal fLayer As IFeatureLayer)
        Dim item As RadListDataItem
        Dim mr As IMonitoringResult
        Dim index As Integer
        Dim remove As Boolean

        ' Verify
        If fLayer Is Nothing Then Exit Sub
        ' Layers without a feature class are ignored.
        If fLayer.FeatureClass Is Nothing Then Exit Sub

        ' Verifica le monitoring
        For Each item In cbMonitoringLayer2.Items
            mr = CType(item.Tag, IMonitoringResult)

            ' Matches LayerFire by reference. Only the first matching item is removed, since the
            ' loop exits right after, so the collection is never enumerated again once it has
            ' changed.
            If mr.LayerFire Is fLayer Then
                ' Keeps the selection at the same position, using the old selected index rather
                ' than the removed item's index. With three items and index 2 selected, two
                ' remain, the index equals the count and drops to 1; with index 0 selected it
                ' stays 0.
                index = cbMonitoringLayer2.SelectedIndex
                cbMonitoringLayer2.Items.Remove(item)

                Monitoring_Verify(cbMonitoringLayer2.Items.Count > 0)
                ' Resetting to -1 first makes the following assignment a real change, so the grid
                ' reloads for whatever item now sits at that position. When the list becomes
                ' empty, the selection stays at -1 and the grid is hidden.
                cbMonitoringLayer2.SelectedIndex = -1
                If cbMonitoringLayer2.Items.Count > 0 Then
                    remove = index = cbMonitoringLayer2.Items.Count
                    If remove Then index = index - 1
                    cbMonitoringLayer2.SelectedIndex = index
                End If

                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Instance rebuild of the same combo, taking images from this form's ilLayer. Here visibility
    ''' is set after the first item is selected, so it depends only on whether any result exists and
    ''' overrides what the selection handler decided from the fire count.
    ''' </summary>
    Public Sub Monitoring_RefreshData()
        Dim item As RadListDataItem
        Dim plist As List(Of IMonitoringResult)
        Dim mr As IMonitoringResult

        ' Verifica il sistema
        If systemWF Is Nothing Then Exit Sub

        ' Recupera la lista dei risultati di monitoraggio
        plist = systemWF.DefineMonitoringResult

        ' Aggiunge i risultati
        cbMonitoringLayer2.Items.Clear()

        For Each mr In plist
            item = New RadListDataItem
            item.Tag = mr
            item.Text = mr.Name
            If mr.IsPoint Then
                item.Image = ilLayer.Images(0)
            Else
                item.Image = ilLayer.Images(2)
            End If
            cbMonitoringLayer2.Items.Add(item)
        Next

        ' Verifica la visibilità del controllo
        If plist.Count > 0 Then
            cbMonitoringLayer2.SelectedIndex = 0
        End If

        Monitoring_VerifyControl(plist.Count > 0)

    End Sub

    ''' <summary>
    ''' Shows the grid whenever a result is selected. Data is read lazily on that result's first
    ''' selection, and only then does the grid stay visible just when the read yields fires. A
    ''' result read earlier keeps the grid visible even with no fires.
    ''' </summary>
    Private Sub Monitoring_DefineVisibleControl(ByVal mr As IMonitoringResult)
        ' Verifica il controllo
        Monitoring_VerifyControl(Not mr Is Nothing)

        ' Verifica la selezione
        If mr Is Nothing Then Exit Sub

        ' Legge i dati
        If Not mr.IsRead Then
            ' Legge i dati
            mr.ReadData()

            ' Imposta la visibilità
            Monitoring_VerifyControl(mr.Fires.Count > 0)
        End If
    End Sub

    Private Sub Monitoring_VerifyControl(ByVal visible As Boolean)
        Try
            taMonitoring.Visible = visible
            barMonitoring.Visible = visible
        Catch ex As Exception

        End Try
    End Sub

    Public ReadOnly Property MonitoringSelectedResult() As IMonitoringResult
        Get
            ' -1 means nothing is selected; otherwise the result is the Tag stored when the item
            ' was built.
            If cbMonitoringLayer2.SelectedIndex = -1 Then Return Nothing
            Return CType(cbMonitoringLayer2.SelectedItem.Tag, IMonitoringResult)
        End Get
    End Property

    Private ReadOnly Property MonitoringSelectedFire() As IFire
        Get
            If MonitoringSelectedResult Is Nothing Then Return Nothing
            If taMonitoring2.SelectedRows.Count > 0 Then
                ' Only the first selected row counts. Its index is used as a position in Fires,
                ' the list the grid is bound to when the combo selection changes.
                Return MonitoringSelectedResult.Fires(taMonitoring2.SelectedRows(0).Index)

            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "Monitoring Event"

    Private Sub cbMonitoringLayer_SelectedIndexChanged(sender As Object, e As PositionChangedEventArgs) Handles cbMonitoringLayer.SelectedIndexChanged
        Monitoring_DefineVisibleControl(MonitoringSelectedResult)

        ' Carica i dati
        If MonitoringSelectedResult Is Nothing Then Exit Sub

        ' Clearing the data source first makes the grid rebind even when the same Fires list
        ' object is assigned again.
        taMonitoring2.DataSource = Nothing
        taMonitoring2.DataSource = MonitoringSelectedResult.Fires


    End Sub

    Private Sub buMonitoringLayerZoom_Click(sender As Object, e As EventArgs) Handles buMonitoringLayerZoom.Click
        Dim ext As IEnvelope

        If MonitoringSelectedResult Is Nothing Then Exit Sub

        ' A result without an extent leaves the map view unchanged; the pan handler below follows
        ' the same rule.
        ext = MonitoringSelectedResult.GetExtentClass
        If Not ext Is Nothing Then
            systemWF.GIS.ZoomExtent(ext)
        End If
    End Sub

    Private Sub buMonitoringLayerPan_Click(sender As Object, e As EventArgs) Handles buMonitoringLayerPan.Click
        Dim ext As IEnvelope

        If MonitoringSelectedResult Is Nothing Then Exit Sub

        ext = MonitoringSelectedResult.GetExtentClass

        If Not ext Is Nothing Then
            systemWF.GIS.PanExtent(ext)
        End If
    End Sub

    Private Sub buMonitoringLayerStyle_Click(sender As Object, e As EventArgs) Handles buMonitoringLayerStyle.Click
        If MonitoringSelectedResult Is Nothing Then Exit Sub

        ' The style dialog is created on first use and then reused, and every Show is preceded by
        ' Prepare with the current result.
        If diaMonitoringStyle Is Nothing Then diaMonitoringStyle = New DialogMonitoringStyle

        diaMonitoringStyle.Prepare(MonitoringSelectedResult)
        diaMonitoringStyle.Show()
    End Sub

    Private Sub miMonitoringLayerExportWord_Click(sender As Object, e As EventArgs) Handles miMonitoringLayerExportWord.Click
        ' Esporta nella versione di Word
        MonitoringLayerExport(EExport.eWord)
    End Sub

    Private Sub miMonitoringLayerExportExcel_Click(sender As Object, e As EventArgs) Handles miMonitoringLayerExportExcel.Click
        ' Esporta nella versione di Excel
        MonitoringLayerExport(EExport.eExcel)
    End Sub

    Private Sub miMonitoringLayerExportText_Click(sender As Object, e As EventArgs) Handles miMonitoringLayerExportText.Click
        ' Esporta nella versione di testo
        MonitoringLayerExport(EExport.eText)
    End Sub

    Private Sub taMonitoring_CellFormatting(sender As Object, e As Telerik.WinControls.UI.CellFormattingEventArgs) Handles taMonitoring.CellFormatting
        Dim fire As IFire

        ' The row index is used directly as a position in the selected result's Fires list, so
        ' every cell in a row shows that row's fire description as its tooltip.
        fire = MonitoringSelectedResult.Fires(e.RowIndex)

        e.CellElement.ToolTipText = fire.FireDescription
    End Sub

    Private Sub taMonitoring_ContextMenuOpening(sender As Object, e As ContextMenuOpeningEventArgs) Handles taMonitoring.ContextMenuOpening
        ' Replaces the grid's default context menu with the drop-down of meMonitoring.
        e.ContextMenu = meMonitoring.DropDown
    End Sub

    Private Sub miMonitoringFlash_Click(sender As Object, e As EventArgs) Handles miMonitoringFlash.Click
        Dim shape As IGeometry

        If MonitoringSelectedFire Is Nothing Then Exit Sub

        shape = MonitoringSelectedFire.Shape
        ' Projects the fire geometry into the map's spatial reference when the reference names
        ' differ, and IGeometry.Project changes the geometry in place. Geometries without a
        ' spatial reference are flashed as they are.
        If Not shape.SpatialReference Is Nothing Then
            If shape.SpatialReference.Name <> CType(systemWF.ActiveView, IMap).SpatialReference.Name Then
                shape.Project(CType(systemWF.ActiveView, IMap).SpatialReference)
            End If
        End If

        FlashGeometry(shape, FlashColor, systemWF.ActiveView.ScreenDisplay, 200)
    End Sub
#End Region

End Class
