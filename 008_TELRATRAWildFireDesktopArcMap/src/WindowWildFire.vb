' Implements a COM-registered dockable window for ArcMap that acts on wildfire computation and
' monitoring results. It can zoom, pan and flash them, apply layer legends, copy grid rows to the
' clipboard and export to Word. Outside callers choose what is shown: ShowResultsForFire stores
' m_calculated_fire_id, which the fire and danger handlers read, and ShowResultsForMonitoring
' stores the id list, whose first element the monitoring handlers read. Most fire handlers resolve
' the fire through GetOrLoadFire before touching it, and RefreshInterface passes both selections
' to Common.GetFireLayersState. Word export runs on the m_export_word_thread BackgroundWorker,
' whose completion handler clears the per-fire export mark, logs any error and raises
' OnExportFinish.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Telerik.WinControls.ChartView

Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Display


Imports TELRATRA.WildFire.Desktop.GIS
Imports TELRATRA.WildFire.Desktop.Indicator

Imports TELRATRA.WildFire.Desktop.MonitoringResult
Imports TELRATRA.WildFire.Desktop.FireResult

Imports TELRATRA.WildFire.Desktop.Interface


''' <summary>
''' The three GUIDs given to ComClass are, in order, the class, interface and event ids used for COM
''' registration, and ProgId is the registered programmatic name of the window.
''' </summary>
<ComClass("a219603d-b52c-4c2d-ad33-eb118ec773c7", "63a5fa86-47bc-4ad4-9a40-8b44c35bab8c", "4f53fa90-5639-47b3-ba47-746b22a07c01"), ProgId("TELRATRA.WildFire.Desktop.ArcMap.WindowWildFire")> _
Public Class WindowWildFire
    Inherits System.Windows.Forms.UserControl
    Implements ESRI.ArcGIS.Framework.IDockableWindowDef


#Region "Приватные переменные"
    'Коллекция обрабатываемых пожаров
    Private Fires As fire_collection

    'Пожар, для которого показываем окна
    Dim m_current_fire_id As Integer
    'Пожар, для вывода результатов
    Dim m_calculated_fire_id As Integer
    'Пожар, для которого выполняется экспорт
    Dim m_export_fire_id As Integer

    Public computation_result As fire_result_collection

    'Коллекция пожаров, для которых подсчитываем
    Dim monitoring As TELRATRA.WildFire.Desktop.MonitoringResult.monitoring_collection
    ''' <summary>
    ''' Set by ShowResultsForMonitoring to the caller's own list, not a copy, so the Clear in
    ''' cbFireParameter_SelectedIndexChanged also empties the caller's list; the handlers only ever
    ''' read element 0.
    ''' </summary>
    Dim m_monitoring_ids As List(Of Integer)


    ''' <summary>
    ''' One worker is shared by both ExportToWord overloads, and WithEvents wires its
    ''' RunWorkerCompleted to m_export_word_thread_completed.
    ''' </summary>
    Private WithEvents m_export_word_thread As System.ComponentModel.BackgroundWorker

#End Region

#Region "События"
    Public Event OnSleep()
    Public Event OnLoop()
    ''' <summary>
    ''' Raised at the end of m_export_word_thread_completed after each export run, whether it
    ''' succeeded or failed.
    ''' </summary>
    Public Event OnExportFinish()

#End Region

    Public Sub RefreshWildFire()
        RefreshInterface()
    End Sub
    ''' <summary>
    ''' Returns Nothing when GetOrLoadFire yields nothing for the id; otherwise it reads fire_danger
    ''' from the entry that Item returns for the same id.
    ''' </summary>
    Public Function GetFireDanger(ByVal p_fire_id As Integer) As fire_danger_collection
        Dim fire_danger As fire_danger_collection = Nothing
        If Not fires.GetOrLoadFire(p_fire_id) Is Nothing Then
            fire_danger = fires.Item(p_fire_id).fire_danger
        End If
        Return fire_danger
    End Function

    ''' <summary>
    ''' Only tests whether the fire can be obtained and changes no state of the window, so it can
    ''' serve as a probe before ShowResultsForFire.
    ''' </summary>
    Public Function SelectFireForCalculate(ByVal p_fire_id As Integer) As Boolean
        Dim t_result = If(fires.GetOrLoadFire(p_fire_id) Is Nothing, False, True)
        Return t_result
    End Function

    Public Function ShowResultsForFire(ByVal p_fire_id As Integer) As Boolean
        Dim t_result = SelectFireForCalculate(p_fire_id)
        ' The id is kept only on success, so a failing id leaves the previously selected fire in
        ' place; nothing is redrawn until RefreshWildFire is called.
        If t_result Then m_calculated_fire_id = p_fire_id
        Return t_result
    End Function

    ''' <summary>
    ''' Открыть окно с результатами мониторинга
    ''' </summary>
    Public Function ShowResultsForMonitoring(ByVal p_monitoring_ids As List(Of Integer)) As Boolean
        ' Always returns True; the ids are only stored, and the display follows on the next
        ' RefreshInterface.
        Dim t_result = True
        Me.m_monitoring_ids = p_monitoring_ids
        Return t_result
    End Function

#Region "Экспорт данных"
    ''' <summary>
    ''' Serializes every row of the given grid in row order and puts the whole text on the clipboard
    ''' in a single call.
    ''' </summary>
    Private Sub ExportToTxt(ByVal p_grid As Telerik.WinControls.UI.RadGridView)
        Dim t_text As String = ""
        Dim t_row_line As String
        ' Output is tab-separated with CRLF after each row. Cells 0 to Count-2 are followed by a
        ' tab, and the last cell ends the line. Example: 5 columns give 4 tabs per row. Command
        ' cells come out as empty text.
        For i As Integer = 0 To p_grid.Rows.Count - 1
            t_row_line = ""
            For c As Integer = 0 To p_grid.Columns.Count - 2
                t_row_line = t_row_line & Convert.ToString(p_grid.Rows(i).Cells(c).Value) & ControlChars.Tab
            Next
            t_row_line = t_row_line & Convert.ToString(p_grid.Rows(i).Cells(p_grid.Columns.Count - 1).Value)
            t_text = t_text & t_row_line & ControlChars.CrLf
        Next
        Utility.ClipboardMonitor.SetText(t_text)
    End Sub

    Private Sub ExportToWord()
        ' Exports the current computed fire. After the user confirms, the worker starts only when
        ' the export result exists, its computation state is state_result and no export is already
        ' marked for this fire; otherwise nothing happens and no message is shown.
        If MsgBox("Экспортировать результаты распространения в Word?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim t_result As IBllResult = Computation.GetExportResult(m_calculated_fire_id)

            If Not t_result Is Nothing AndAlso CType(t_result, cls_computation_result).computation_state.state = SharedComputationValue.state_result AndAlso Not cls_computation_result.IsExportThread(m_calculated_fire_id) Then
                ' The mark is set before the worker starts, and the id is copied to
                ' m_export_fire_id because the completion handler clears the mark by that field
                ' rather than by m_calculated_fire_id, which may change while the export runs.
                cls_computation_result.SetExportThread(m_calculated_fire_id)
                m_export_fire_id = m_calculated_fire_id
                m_export_word_thread.RunWorkerAsync(t_result)
            End If
        End If
    End Sub

    Private Sub ExportToWord(ByVal p_bll_result As IBllResult)
        ' Overload for a monitoring result. AndAlso tests IsBusy first, so while any export is
        ' running the confirmation question is not asked at all.
        If Not m_export_word_thread.IsBusy AndAlso MsgBox("Экспортировать результаты расчетов на текущий момент в Word?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim t_state As ESRI.ArcGIS.esriSystem.IStepProgressor = My.ArcMap.Application.StatusBar.ProgressBar
            ' The parameter is converted to cls_computation_layer_result on assignment, so a
            ' result of another type fails here before any progress is shown.
            Dim t_bll_result As cls_computation_layer_result = p_bll_result

            ' Hiding and then setting the range to 0 to 4 resets whatever an earlier operation
            ' left on the shared status-bar progressor; positions 1 to 3 below mark the border,
            ' the snapshot and the file choice.
            t_state.Hide()
            t_state.Message = "Подготовка результатов расчетов на текущий момент для экспорта в Word..."
            t_state.MinRange = 0
            t_state.MaxRange = 4
            t_state.Position = 0
            t_state.Show()

            'Получаем все данные для экспорта
            t_state.Position = 1
            t_state.Message = "Получение границы пожара..."
            Dim t_fire_view_bounds = t_bll_result.fire.GetLastZone.Geometry

            t_state.Position = 2
            t_state.Message = "Создание снимка карты..."
            ' The map snapshot is framed on the last zone geometry and is taken before the save
            ' dialog, so it is built even when the user then cancels.
            Dim t_image_memory As System.IO.MemoryStream = Utility.Map.GetCurrentCamera(t_fire_view_bounds, My.ArcMap.Document.ActiveView.FocusMap.SpatialReference)
            t_state.Position = 3
            ' Default file name: a fixed technical-message name when the last zone reports
            ' SupportShortDeleted, otherwise the zone name plus .doc, so a zone named North gives
            ' North.doc.
            Me.s_Export.FileName = If(t_bll_result.fire.GetLastZone.SupportShortDeleted, "Техническое сообщение.doc", t_bll_result.fire.GetLastZone.Name & ".doc")
            If Me.s_Export.ShowDialog() = Windows.Forms.DialogResult.OK Then
                t_state.Message = "Сохранение файла результатов..."
                Dim t_result As cls_computation_layer_result = CType(p_bll_result, cls_computation_layer_result)

                ' The worker receives the result, the snapshot stream and the chosen path packed
                ' into one arg_export_word; this overload sets no export mark and leaves
                ' m_export_fire_id as it was.
                m_export_word_thread.RunWorkerAsync(New arg_export_word(t_result, t_image_memory, s_Export.FileName))
            End If
            ' Hide runs as soon as RunWorkerAsync returns, not when the export ends, and it also
            ' runs after a cancelled dialog.
            t_state.Hide()
        End If
    End Sub

#End Region

#Region "Переменные состояния"
    Private m_bLoading As Boolean

    ''' <summary>
    ''' Показывает, что дерево пересчитывается
    ''' </summary>
    ''' <value>true, если дерево пересчитывается</value>
    ''' <returns>true, если дерево пересчитывается</returns>
    Public Property bLoading() As Boolean
        Get
            Return m_bLoading
        End Get
        Set(ByVal value As Boolean)
            m_bLoading = value
        End Set
    End Property
#End Region

#Region "Жизненный цикл объекта"

    ''' <summary>
    ''' Инициализация окна модуля
    ''' </summary>
    ''' <remarks>Выполняется при старте ArcGIS, когда форма создается</remarks>
    Public Sub New()
        ' InitializeComponent must run first, because the font, image and context-menu steps below
        ' all work on the designer-created controls.
        MyBase.New()
        InitializeComponent()

        Me.m_monitoring_ids = New List(Of Integer)
        monitoring = New TELRATRA.WildFire.Desktop.MonitoringResult.monitoring_collection

        Fires = New fire_collection

        ' The five settings values are applied one after another to the same Controls collection.
        Utility.WindowsAPI.ChangeFont("Segoe UI", My.Settings.font_parameter, Me.Controls)
        Utility.WindowsAPI.ChangeFont("Segoe UI", My.Settings.font_layer, Me.Controls)
        Utility.WindowsAPI.ChangeFont("Segoe UI", My.Settings.font_indicator, Me.Controls)
        Utility.WindowsAPI.ChangeFont("Segoe UI", My.Settings.font_header, Me.Controls)

        Utility.WindowsAPI.ChangeFont("Segoe UI", My.Settings.font_size_indicator, Me.Controls)


        ' All three monitoring layer buttons share the first image of ilLayer.
        Me.buMonitoringLayerZoom.Image = ilLayer.Images(0)
        Me.buMonitoringLayerPan.Image = ilLayer.Images(0)
        Me.buMonitoringLayerStyle.Image = ilLayer.Images(0)

        InitializeIntegration()


        ' Binds each result grid to its own context menu, so right-clicking taMonitoring, taFire
        ' or taDanger opens the matching menu.
        Dim t_menu_manager As New Telerik.WinControls.UI.RadContextMenuManager
        t_menu_manager.SetRadContextMenu(Me.taMonitoring, meMonitoring)
        t_menu_manager.SetRadContextMenu(Me.taFire, meFire)
        t_menu_manager.SetRadContextMenu(Me.taDanger, meDanger)

        ' Both fire ids start at 0 until ShowResultsForFire sets the computed one.
        m_current_fire_id = 0
        m_calculated_fire_id = 0
        m_export_word_thread = New System.ComponentModel.BackgroundWorker

        ' Initial visibility comes from the window_visible setting.
        Me.Visible = My.Settings.window_visible
    End Sub

    Private Sub InitializeIntegration()
        m_export_word_thread = New System.ComponentModel.BackgroundWorker

    End Sub

#End Region

#Region "Обновление интерфейса"

    ''' <summary>
    ''' Passed to Common.GetFireLayersState on every refresh, together with the monitoring ids and
    ''' the computed fire id.
    ''' </summary>
    Private m_calculate_state As cls_calculate_state

    Private Sub RefreshInterface()
        ' bLoading is set to True here and is not cleared anywhere in this method.
        bLoading = True

        If Not m_calculate_state Is Nothing Then
            ' Resets the event of the previous state before the layer state is requested again.
            m_calculate_state.ResetEvent()
        End If

        Common.GetFireLayersState(m_calculate_state, Me.m_monitoring_ids, m_calculated_fire_id)

    End Sub

#End Region

#Region "Задача Мониторинг"

    Private Sub pageMonitoring_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles viewWildfire.SelectedPageChanged

        ' Despite its name, this handles SelectedPageChanged; the refresh happens only when the
        ' monitoring page becomes the selected page.
        If Me.viewWildfire.SelectedPage Is Me.pageMonitoring Then
            'Важно сменить последним
            RefreshInterface()

        End If
    End Sub

#End Region

#Region "Обработка event-ов элементов управления"

    Private Sub cbFireParameter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFireParameter.SelectedIndexChanged
        ' Acts only when the danger-layer list has items. Clearing the monitoring ids first makes
        ' the refresh work with the computed fire alone, and then the fire grid is redrawn.
        If Me.cbDangerLayer.Items.Count > 0 Then

            m_monitoring_ids.Clear()
            RefreshInterface()
            Me.taFire.Refresh()
        End If
    End Sub

    Private Sub cbFireZone_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFireZone.SelectedIndexChanged

    End Sub

#End Region

#Region "Интеграция с Word и Excel"
    ''' <summary>
    ''' Runs when an export from either overload completes. It always clears the export mark for
    ''' m_export_fire_id; on error it also flashes the window and logs the exception text, while
    ''' success needs no further action.
    ''' </summary>
    Private Sub m_export_word_thread_completed(ByVal sender As System.Object, ByVal e As ComponentModel.RunWorkerCompletedEventArgs) Handles m_export_word_thread.RunWorkerCompleted
        cls_computation_result.RemoveExportThread(m_export_fire_id)

        If e.Error Is Nothing Then

        Else
            Utility.WindowsAPI.FlashWindow(Me)
            Utility.ErrorLOG.WriteToLogError(e.Error.ToString, "Интеграция с Word и Excel")
        End If
        RaiseEvent OnExportFinish()
    End Sub

#End Region

#Region "Обработка событий по кнопкам меню"

    Private Sub buMonitoringLayerZoom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buMonitoringLayerZoom.Click
        ' Does nothing without a monitoring id. The same holds for the other monitoring handlers
        ' that read index 0.
        If Me.m_monitoring_ids.Count = 0 Then Return
        Dim t_result As IBllResult = monitoring.Item(Me.m_monitoring_ids(0))

        If Not t_result Is Nothing Then
            Dim m_state As ESRI.ArcGIS.esriSystem.IStepProgressor = My.ArcMap.Application.StatusBar.ProgressBar
            m_state.Message = "Приближение"
            m_state.Position = 0
            m_state.MinRange = 0
            ' The progress range is this result's own loaded-layer count, so 3 layers give 0 to 3;
            ' GoToResult receives the progressor.
            m_state.MaxRange = t_result.m_countloadedlayers
            m_state.Show()
            t_result.GoToResult(m_state)
            m_state.Hide()
        End If
    End Sub


    Private Sub buFireChartLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buFireChartLabel.Click

    End Sub

    Private Sub buFireLayerZoom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buFireLayerZoom.Click

        ' Fire handlers use the shared cls_fire_result.m_countloadedlayers plus one as the range,
        ' so 3 layers give 0 to 4, one step more than the monitoring handlers.
        Dim t_fire = fires.GetOrLoadFire(Me.m_calculated_fire_id)
        If Not t_fire Is Nothing Then
            Dim m_state As ESRI.ArcGIS.esriSystem.IStepProgressor = My.ArcMap.Application.StatusBar.ProgressBar
            m_state.Message = "Приближение"

            m_state.Position = 0
            m_state.MinRange = 0
            m_state.MaxRange = cls_fire_result.m_countloadedlayers + 1
            m_state.Show()
            t_fire.fire_result.GoToResult(m_state)
            m_state.Hide()
        End If
    End Sub

    Private Sub SetLegend(ByVal p_fire_result As IBllResult)
    End Sub

    Private Sub buFireLayerStyle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buFireLayerStyle.Click
        If Not Fires.GetOrLoadFire(Me.m_calculated_fire_id) Is Nothing Then
            ' Applies the legend using the same shared layer count plus one.
            Fires.Item(Me.m_calculated_fire_id).fire_result.Legend(cls_fire_result.m_countloadedlayers + 1)
            SetLegend(Fires.Item(Me.m_calculated_fire_id).fire_result)
        End If
    End Sub

    Private Sub buFireZoneZoom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buFireZoneZoom.Click
        Dim t_fire = fires.GetOrLoadFire(m_calculated_fire_id)

        ' Zooms to collection_zone.Maximum only when there is at least one zone; with an empty
        ' zone list nothing happens.
        If Not t_fire Is Nothing AndAlso t_fire.fire_result.collection_zone.count() > 0 Then
            Dim m_state As ESRI.ArcGIS.esriSystem.IStepProgressor = My.ArcMap.Application.StatusBar.ProgressBar
            m_state.Message = "Приближение"
            m_state.Position = 0
            m_state.MinRange = 0
            m_state.MaxRange = cls_fire_result.m_countloadedlayers + 1
            m_state.Show()

            t_fire.fire_result.GoToZone(t_fire.fire_result.collection_zone.Maximum, m_state)
            m_state.Hide()
        End If
    End Sub

    Private Sub buFireZonePan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buFireZonePan.Click
        If (Not Fires.GetOrLoadFire(m_calculated_fire_id) Is Nothing) Then
            Dim m_state As ESRI.ArcGIS.esriSystem.IStepProgressor = My.ArcMap.Application.StatusBar.ProgressBar
            m_state.Message = "Панорамирование"
            m_state.Position = 0
            m_state.MinRange = 0
            m_state.MaxRange = cls_fire_result.m_countloadedlayers + 1
            m_state.Show()

            ' Pans to the Maximum zone, the same zone that buFireZoneZoom_Click zooms to.
            Dim t_result = Fires.Item(m_calculated_fire_id).fire_result
            t_result.PanZone(t_result.collection_zone.Maximum, m_state)
            m_state.Hide()
        End If
    End Sub


    Private Sub buDangerLayerZoom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buDangerLayerZoom.Click
        Dim t_fire = fires.GetOrLoadFire(Me.m_calculated_fire_id)
        If Not t_fire Is Nothing Then
            Dim m_state As ESRI.ArcGIS.esriSystem.IStepProgressor = My.ArcMap.Application.StatusBar.ProgressBar
            m_state.Message = "Приближение"
            m_state.Position = 0
            m_state.MinRange = 0
            m_state.MaxRange = cls_fire_result.m_countloadedlayers + 1
            m_state.Show()
            ' The danger-layer zoom goes through the computed fire's fire_result, not through its
            ' fire_danger collection.
            t_fire.fire_result.GoToDangerLayer(m_state)
            m_state.Hide()
        End If
    End Sub

    Private Sub buDangerLayerPan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buDangerLayerPan.Click
        ' This button only refreshes the layer state.
        RefreshInterface()
    End Sub

    Private Sub buDangerLayerSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buDangerLayerSelect.Click
        ' Reads Fires.Item directly, without GetOrLoadFire, so the computed fire must already be
        ' in the collection; otherwise it behaves like buFireLayerStyle_Click.
        If Not Fires.Item(Me.m_calculated_fire_id).fire_result Is Nothing Then
            Fires.Item(Me.m_calculated_fire_id).fire_result.Legend(cls_fire_result.m_countloadedlayers + 1)
            SetLegend(Fires.Item(Me.m_calculated_fire_id).fire_result)
        End If

    End Sub
#End Region


#Region "Контекстные меню"

#Region "Мониторинг"

    ''' <summary>
    ''' Sends the first monitoring result to the dialog-driven ExportToWord overload.
    ''' </summary>
    Private Sub miMonitoringExportWord_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miMonitoringExportWord.Click
        If Me.m_monitoring_ids.Count = 0 Then Return
        Dim t_result As IBllResult = monitoring.Item(Me.m_monitoring_ids(0))
        ExportToWord(t_result)
    End Sub

    Private Sub miMonitoringExportExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miMonitoringExportExcel.Click

    End Sub

    Private Sub miMonitoringExportText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miMonitoringExportText.Click

    End Sub

    Private Sub miMonitoringCopyBuffer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miMonitoringCopyBuffer.Click
        ' Copies the monitoring grid to the clipboard as tab-separated text.
        ExportToTxt(Me.taMonitoring)
    End Sub

    Private Sub miMonitoringFlash_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miMonitoringFlash.Click
        If Me.m_monitoring_ids.Count = 0 Then Return
        Dim t_result As IBllResult = monitoring.Item(Me.m_monitoring_ids(0))

        If Not t_result Is Nothing Then
            t_result.FlashResult()
        End If
    End Sub

    Private Sub miMonitoringZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miMonitoringZoom.Click
        ' Reuses the button handler; passing Nothing is harmless because that handler reads
        ' neither argument.
        buMonitoringLayerZoom_Click(Nothing, Nothing)
    End Sub

    Private Sub miMonitoringPan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miMonitoringPan.Click
        If Me.m_monitoring_ids.Count = 0 Then Return
        Dim t_result As IBllResult = monitoring.Item(Me.m_monitoring_ids(0))
        If Not t_result Is Nothing Then
            Dim m_state As ESRI.ArcGIS.esriSystem.IStepProgressor = My.ArcMap.Application.StatusBar.ProgressBar
            m_state.Message = "Панорамирование"
            m_state.Position = 0
            m_state.MinRange = 0
            ' Uses the same range rule as the monitoring zoom: the result's own loaded-layer
            ' count.
            m_state.MaxRange = t_result.m_countloadedlayers
            m_state.Show()
            t_result.PanResult(m_state)
            m_state.Hide()
        End If
    End Sub

#End Region

#Region "Пожар"

    Private Sub tacmFireFlash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFireFlash.Click
        Dim t_fire = fires.GetOrLoadFire(Me.m_calculated_fire_id)
        If Not t_fire Is Nothing Then
            t_fire.fire_result.FlashFire()
        End If
    End Sub

    Private Sub miFireZoom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFireZoom.Click
        buFireLayerZoom_Click(Nothing, Nothing)
    End Sub

    Private Sub miFirePan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFirePan.Click
        If (Not Fires.GetOrLoadFire(m_calculated_fire_id) Is Nothing) Then
            Dim m_state As ESRI.ArcGIS.esriSystem.IStepProgressor = My.ArcMap.Application.StatusBar.ProgressBar
            m_state.Message = "Панорамирование"
            m_state.Position = 0
            m_state.MinRange = 0
            m_state.MaxRange = cls_fire_result.m_countloadedlayers + 1
            m_state.Show()

            Dim t_result = Fires.Item(m_calculated_fire_id).fire_result
            ' Same steps as buFireZonePan_Click, so a change to one should be mirrored in the
            ' other.
            t_result.PanZone(t_result.collection_zone.Maximum, m_state)
            m_state.Hide()
        End If
    End Sub

    Private Sub miFireExportWord_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFireExportWord.Click
        ' Uses the parameterless overload, which exports the computed fire rather than anything
        ' selected in the grid.
        ExportToWord()
    End Sub

    Private Sub miFireExportExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFireExportExcel.Click

    End Sub

    Private Sub miFireExportText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFireExportText.Click

    End Sub

    Private Sub miFireCopyBuffer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFireCopyBuffer.Click
        ' Copies the fire grid to the clipboard as tab-separated text.
        ExportToTxt(Me.taFire)
    End Sub

#End Region

#Region "Объекты в зоне риска"

    Private Sub miDangerFlash_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miDangerFlash.Click

    End Sub

    Private Sub miDangerZoom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miDangerZoom.Click

    End Sub

    Private Sub miDangerPan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miDangerPan.Click
    End Sub

    Private Sub miDangerSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miDangerSelect.Click
    End Sub

    Private Sub miDangerExportWord_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miDangerExportWord.Click

    End Sub

    Private Sub miDangerExportExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miDangerExportExcel.Click

    End Sub

    Private Sub miDangerExportText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miDangerExportText.Click

    End Sub

    Private Sub miDangerCopyBuffer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miDangerCopyBuffer.Click

    End Sub

#End Region

#End Region


#Region "IDockableWindowDef"

    'Caption of the Dockable Window
    Public ReadOnly Property Caption() As String Implements ESRI.ArcGIS.Framework.IDockableWindowDef.Caption
        Get
            Return "Лесной пожар"
        End Get
    End Property

    Public ReadOnly Property ChildHWND() As Integer Implements ESRI.ArcGIS.Framework.IDockableWindowDef.ChildHWND
        Get
            ' ArcMap embeds the control through this handle; reading Handle creates the window
            ' handle if it does not exist yet.
            Return Me.Handle.ToInt32()
        End Get
    End Property

    Private ReadOnly Property IDockableWindowDef_Name() As String Implements ESRI.ArcGIS.Framework.IDockableWindowDef.Name
        Get
            ' Exposes the UserControl's designer Name as the dockable window name.
            Return MyBase.Name
        End Get
    End Property

    Public Sub OnCreate(ByVal hook As Object) Implements ESRI.ArcGIS.Framework.IDockableWindowDef.OnCreate
    End Sub

    Public Sub OnDestroy() Implements ESRI.ArcGIS.Framework.IDockableWindowDef.OnDestroy
    End Sub

    Public ReadOnly Property UserData() As Object Implements ESRI.ArcGIS.Framework.IDockableWindowDef.UserData
        Get
            ' Returning the control itself lets code that obtains this window from ArcMap reach
            ' public members such as ShowResultsForFire.
            Return Me
        End Get
    End Property

#End Region

End Class
