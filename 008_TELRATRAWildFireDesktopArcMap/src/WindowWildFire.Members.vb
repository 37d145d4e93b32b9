Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Display
Imports Telerik.WinControls.UI

Partial Public Class WindowWildFire
    ' копии элементов последнего созданного окна для общих (Shared) процедур
    Private Shared viewWildFire2 As RadPageView
    ''' <summary>
    ''' These stay Nothing until a window's constructor saves its controls; CheckExtension tests
    ''' viewWildFire2 for this, but CheckControl does not.
    ''' </summary>
    Private Shared barTask2, barMonitoring2, barFire2, barDanger2 As RadCommandBar
    Private Shared pageMonitoring2, pageFire2, pageDanger2 As RadPageViewPage
    Private Shared cbMonitoringLayer2, cbFireLayer2, cbDangerLayer2 As CommandBarDropDownList
    Private Shared taMonitoring2, taDanger2 As RadGridView
    Private Shared paFire2 As Panel
    ''' <summary>
    ''' Shared so that Monitoring_New and Monitoring_Add can choose image 0 for point results and
    ''' image 2 for all others.
    ''' </summary>
    Private Shared ilLayer2 As ImageList

    Private m_application As IApplication
    ''' <summary>
    ''' Created on the first style click and reused afterwards; Prepare reloads it with the selected
    ''' result each time.
    ''' </summary>
    Private diaMonitoringStyle As DialogMonitoringStyle
    Private diaFireStyle As DialogFireStyle
    Private colorRGB As IRgbColor
    Private lastParameter As String

    ' значения равны FilterIndex диалога s_Export
    Private Enum EExport
        eWord = 1
        eExcel = 2
        eText = 3
    End Enum

    ' кнопки в строках таблиц: первая - вспышка, вторая - приближение
    Private Sub taMonitoring_CommandCellClick(sender As Object, e As GridViewCellEventArgs) Handles taMonitoring.CommandCellClick
        ' Any command column other than column4 zooms, so a further button column would also
        ' trigger zoom.
        If e.Column.Name = "column4" Then miMonitoringFlash_Click(sender, e) Else miMonitoringZoom_Click(sender, e)
    End Sub

    Private Sub taFire_CommandCellClick(sender As Object, e As GridViewCellEventArgs) Handles taFire.CommandCellClick
        If e.Column.Name = "column4" Then miForecastFlash_Click(sender, e) Else miForecastZoom_Click(sender, e)
    End Sub

    Private Sub taDanger_CommandCellClick(sender As Object, e As GridViewCellEventArgs) Handles taDanger.CommandCellClick
        ' The danger grid tests column2 instead of column4; every other command column zooms.
        If e.Column.Name = "column2" Then miDangerFlash_Click(sender, e) Else miDangerZoom_Click(sender, e)
    End Sub
End Class
