' Lets the user pick which layers (point, polygon) and which date range to work with, checked
' against the data actually stored. Prepare must run before the dialog is used. It copies the
' monitoring season from the settings, enables each layer checkbox only when its feature class has
' features, and finds the earliest and latest DateFirst values across those layers. The quick-menu
' handlers fill the begin and end pickers with preset ranges. Every checkbox or picker change
' re-runs VerifyOK, which enables OK only when a usable layer is checked and the chosen range
' touches the stored range.
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.esriSystem
Imports TELRATRA.WildFire.Desktop.Interface
Public Class DialogVision
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    
    Public ReadOnly Property IsPoint() As Boolean
        Get
            ' A box left checked while disabled because its layer is empty does not count as
            ' selected.
            Return ckPoint.Checked And ckPoint.Enabled
        End Get
    End Property

    Public ReadOnly Property IsPolygon() As Boolean
        Get
            Return ckPolygon.Checked And ckPolygon.Enabled
        End Get
    End Property

    Public ReadOnly Property DateStart() As DateTime
        Get
            Return dtpBegin.Value
        End Get
    End Property

    Public ReadOnly Property DateFinal() As DateTime
        Get
            Return dtpEnd.Value
        End Get
    End Property


    ' максимальный и миниимальный диапазон настраиваем в зависимости от данных в хранилище
    Private MonitoringDateStart As Date
    ''' <summary>
    ''' Only the month and day of these two dates are used, by the monitoring-season menu items.
    ''' </summary>
    Private MonitoringDateFinal As Date
    ''' <summary>
    ''' Filled by Prepare and read by VerifyOK and miAll; until Prepare runs they hold the default
    ''' Date value.
    ''' </summary>
    Private DateMinimum As Date
    Private DateMaximum As Date

    Public Sub Prepare(ByVal Setting As SSetting, _
                       ByVal fcPoint As IFeatureClass, _
                       ByVal fcPolygon As IFeatureClass)

        MonitoringDateStart = Setting.MonitoringDateStart
        MonitoringDateFinal = Setting.MonitoringDateFinal

        DefineFeatureControl(fcPoint, ckPoint, laPoint)
        DefineFeatureControl(fcPolygon, ckPolygon, laPolygon)

        Dim dtMaximum As Double
        Dim dtMinimum As Double

        ' Statistics are read only for layers that have features, unless both are empty, in which
        ' case both are queried. For example, with points present and polygons empty, only the
        ' point layer is read here.
        Dim StatisticsResultsPoint As IStatisticsResults = If(ckPoint.Enabled Or Not ckPolygon.Enabled, GetStatisticData(fcPoint), Nothing)
        Dim StatisticsResultsPolygon As IStatisticsResults = If(ckPolygon.Enabled Or Not ckPoint.Enabled, GetStatisticData(fcPolygon), Nothing)
        ' Each missing result takes the other layer's result, so the min/max comparison below
        ' always has two operands.
        If StatisticsResultsPoint Is Nothing Then StatisticsResultsPoint = StatisticsResultsPolygon
        If StatisticsResultsPolygon Is Nothing Then StatisticsResultsPolygon = StatisticsResultsPoint

        ' The valid range spans the layers with features: the earlier minimum and the later maximum.
        dtMinimum = If(StatisticsResultsPoint.Minimum < StatisticsResultsPolygon.Minimum, StatisticsResultsPoint.Minimum, StatisticsResultsPolygon.Minimum)
        dtMaximum = If(StatisticsResultsPoint.Maximum > StatisticsResultsPolygon.Maximum, StatisticsResultsPoint.Maximum, StatisticsResultsPolygon.Maximum)

        ' The statistics return the date field as an OLE Automation number, which FromOADate turns
        ' back into a Date.
        DateMinimum = DateTime.FromOADate(dtMinimum)
        DateMaximum = DateTime.FromOADate(dtMaximum)

        ' Shows the stored range as two dotted year.month.day dates joined by a dash.
        laPeriod.Text = Format(DateMinimum, "yyyy.MM.dd") & " - " & Format(DateMaximum, "yyyy.MM.dd")

        ' Sets the initial OK state from the defaults the pickers hold before the user touches
        ' them.
        VerifyOK()

    End Sub

    Private Sub DefineFeatureControl(ByVal fcData As IFeatureClass, ByVal ckData As Telerik.WinControls.UI.RadCheckBox, ByVal laData As Label)
        ' FeatureCount with no filter counts every feature in the class.
        Dim Count As Integer = fcData.FeatureCount(Nothing)
        ckData.Enabled = Count > 0
        If ckData.Enabled Then
            laData.Text = "Записей: " & Count.ToString
        Else
            laData.Text = "нет данных"
        End If
    End Sub

    Private Function GetStatisticData(ByVal fcData As IFeatureClass) As IStatisticsResults
        ' Searching with no filter visits every row. The feature cursor is cast because
        ' DataStatistics takes a plain ICursor.
        Dim cursor As ICursor = CType(fcData.Search(Nothing, False), ICursor)
        Dim datStats As IDataStatistics = New DataStatistics()

        datStats.Field = "DateFirst"
        datStats.Cursor = cursor

        ' Reading Statistics walks the cursor. The COM cursor and statistics objects are then
        ' released, and only the results are kept.
        Dim results As IStatisticsResults = datStats.Statistics
        System.Runtime.InteropServices.Marshal.ReleaseComObject(datStats)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(cursor)
        Return results
    End Function

#Region "Click_Меню быстрого вызова"

    Private Sub miToday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miToday.Click
        dtpBegin.Value = New Date(Now.Year, Now.Month, Now.Day)
        ' Each quick range starts at midnight and ends at the current time with the seconds
        ' dropped.
        dtpEnd.Value = New Date(Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, 0)
    End Sub

    Private Sub miYesterday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miYesterday.Click
        Dim dtYestoday As DateTime
        dtYestoday = Now.AddDays(-1)
        dtpBegin.Value = New Date(dtYestoday.Year, dtYestoday.Month, dtYestoday.Day)
        dtpEnd.Value = New Date(Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, 0)
    End Sub

    Private Sub miWeekNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miWeekNow.Click
        ' DayOfWeek gives Sunday as 0, so it becomes 7 to make Monday the first day. Wednesday (3)
        ' steps back 2 days and Sunday (7) steps back 6, both landing on Monday.
        Dim iDayOfWeek As Integer = Now.DayOfWeek
        If iDayOfWeek = 0 Then iDayOfWeek = 7
        Dim dtNowWeek As DateTime = Now.AddDays(-iDayOfWeek + 1)
        dtpBegin.Value = New Date(dtNowWeek.Year, dtNowWeek.Month, dtNowWeek.Day)
        dtpEnd.Value = New Date(Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, 0)
    End Sub

    Private Sub miWeekLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miWeekLast.Click
        ' Seven days back from today rather than the previous calendar week.
        Dim dtWeekLast As DateTime = Now.AddDays(-7)
        dtpBegin.Value = New Date(dtWeekLast.Year, dtWeekLast.Month, dtWeekLast.Day)
        dtpEnd.Value = New Date(Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, 0)
    End Sub

    Private Sub miMonthNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miMonthNow.Click
        dtpBegin.Value = New Date(Now.Year, Now.Month, 1)
        dtpEnd.Value = New Date(Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, 0)
    End Sub

    Private Sub miMonthLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miMonthLast.Click
        Dim dtMonthLast As DateTime = Now.AddMonths(-1)
        dtpBegin.Value = New Date(dtMonthLast.Year, dtMonthLast.Month, dtMonthLast.Day)
        dtpEnd.Value = New Date(Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, 0)
    End Sub

    Private Sub miQuarterNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miQuarterNow.Click
        Dim iMonth As Integer = Now.Month
        ' Rounds the month down to the first month of its quarter. May (5) becomes 4, so the range
        ' begins on the first of April.
        If iMonth >= 10 Then
            iMonth = 10
        Else
            If iMonth >= 7 Then
                iMonth = 7
            Else
                If iMonth >= 4 Then
                    iMonth = 4
                Else
                    iMonth = 1
                End If
            End If
        End If

        dtpBegin.Value = New Date(Now.Year, iMonth, 1)
        dtpEnd.Value = New Date(Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, 0)
    End Sub

    Private Sub miQuarterLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miQuarterLast.Click
        ' Begins on the same day three months earlier, not at the start of the previous quarter.
        Dim dtLast As DateTime = Now.AddMonths(-3)
        dtpBegin.Value = New Date(dtLast.Year, dtLast.Month, dtLast.Day)
        dtpEnd.Value = New Date(Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, 0)
    End Sub

    Private Sub miYearNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miYearNow.Click
        dtpBegin.Value = New Date(Now.Year, 1, 1)
        dtpEnd.Value = New Date(Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, 0)
    End Sub

    Private Sub miYearLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miYearLast.Click
        Dim dtYearLast As DateTime = Now.AddYears(-1)
        dtpBegin.Value = New Date(dtYearLast.Year, dtYearLast.Month, dtYearLast.Day)
        dtpEnd.Value = New Date(Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, 0)
    End Sub

    Private Sub miMonitoringNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miMonitoringNow.Click

        ' Places the stored season's month and day in the current year.
        dtpBegin.Value = New Date(Now.Year, MonitoringDateStart.Month, MonitoringDateStart.Day)
        dtpEnd.Value = New Date(Now.Year, MonitoringDateFinal.Month, MonitoringDateFinal.Day)

    End Sub

    Private Sub miMonitoringLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miMonitoringLast.Click

        ' The same season one year earlier.
        Dim dtYearLast As DateTime = Now.AddYears(-1)
        dtpBegin.Value = New Date(dtYearLast.Year, MonitoringDateStart.Month, MonitoringDateStart.Day)
        dtpEnd.Value = New Date(dtYearLast.Year, MonitoringDateFinal.Month, MonitoringDateFinal.Day)

    End Sub

    Private Sub miMonitoringBefore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miMonitoringBefore.Click

        ' The same season two years earlier.
        Dim dtYearLast As DateTime = Now.AddYears(-2)
        dtpBegin.Value = New Date(dtYearLast.Year, MonitoringDateStart.Month, MonitoringDateStart.Day)
        dtpEnd.Value = New Date(dtYearLast.Year, MonitoringDateFinal.Month, MonitoringDateFinal.Day)

    End Sub

    Private Sub miAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAll.Click
        ' Selects the whole range found in the stored data by Prepare.
        dtpBegin.Value = DateMinimum
        dtpEnd.Value = DateMaximum

    End Sub


#End Region

    ''' <summary>
    ''' Both checkboxes share this handler, so toggling either one rechecks OK.
    ''' </summary>
    Private Sub ckPoint_ToggleStateChanged(ByVal sender As System.Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles ckPoint.ToggleStateChanged, ckPolygon.ToggleStateChanged
        VerifyOK()
    End Sub

    Private Sub dtpBegin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpBegin.ValueChanged, dtpEnd.ValueChanged
        VerifyOK()
    End Sub

    Private Sub VerifyOK()
        Dim bFeature = IsPoint Or IsPolygon
        ' The range passes when it overlaps the stored data at all. It fails only when the chosen
        ' end is before the earliest record or the chosen begin is after the latest one. Whether
        ' begin is earlier than end is not checked.
        Dim bDate = Not (DateMinimum > dtpEnd.Value Or DateMaximum < dtpBegin.Value)

        OK_Button.Enabled = bFeature And bDate
    End Sub
End Class
