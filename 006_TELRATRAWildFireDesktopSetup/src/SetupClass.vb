Imports TELRATRA.WildFire.Desktop.Interface

''' <summary>
''' Настройки модуля: хранятся в WildFire.user (раздел WildFire_Setup), меняются в DialogSetup
''' </summary>
Public Class SetupClass
    Implements ISetup

    ''' <summary>
    ''' Load and Save both use this section, so all four keys sit under one header in the file.
    ''' </summary>
    Private Const sSection As String = "WildFire_Setup"
    Private fileSetting As String
    Private sSet As SSetting
    ''' <summary>
    ''' True only after OK with a changed database path; MasterChange resets it, so a cancel leaves
    ''' it False.
    ''' </summary>
    Private bChangeDB As Boolean
    ''' <summary>
    ''' Created on the first MasterChange and reused; Monitoring, Resources and Models reach it only
    ''' then, so it doesn't see later changes to those properties.
    ''' </summary>
    Private dia As DialogSetup

    Public Sub New()
        ' Per-user application data, unlike the licence file, which DescriptionClass keeps in the
        ' machine-wide folder.
        Dim pathWildFire As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\TELRATRA"
        If System.IO.File.Exists(pathWildFire) = False Then System.IO.Directory.CreateDirectory(pathWildFire)
        pathWildFire = pathWildFire & "\WILDFIRE"
        If System.IO.File.Exists(pathWildFire) = False Then System.IO.Directory.CreateDirectory(pathWildFire)
        fileSetting = pathWildFire & "\WildFire.user"
        ' Loading here means Setting holds the file values, or the defaults, as soon as the object
        ' exists.
        Load()
    End Sub

    Public Property Monitoring As IMonitoringManager Implements ISetup.Monitoring
    Public Property Resources As List(Of IResourceSource) Implements ISetup.Resources
    Public Property Models As List(Of IFireModel) Implements ISetup.Models

    Public ReadOnly Property ChangeDB As Boolean Implements ISetup.ChangeDB
        Get
            Return bChangeDB
        End Get
    End Property

    ''' <summary>
    ''' SSetting is a structure, so Get returns a copy; a caller changes settings by assigning a
    ''' whole value, and Save then writes it.
    ''' </summary>
    Public Property Setting As SSetting Implements ISetup.Setting
        Get
            Return sSet
        End Get
        Set(value As SSetting)
            sSet = value
        End Set
    End Property

    Public Sub Load() Implements ISetup.Load
        Dim ini As New ClassINI(fileSetting)
        sSet.MonitoringDB = ini.ReadStringKeyValue(sSection, "MonitoringDB", "")
        sSet.AddForecastState = ini.ReadBooleanKeyValue(sSection, "AddForecastState", False)
        ' A stored date in any format other than the one ReadDateKeyValue expects falls back to
        ' the default here.
        sSet.MonitoringDateStart = ini.ReadDateKeyValue(sSection, "MonitoringDateStart", New Date(2001, 4, 1))
        sSet.MonitoringDateFinal = ini.ReadDateKeyValue(sSection, "MonitoringDateFinal", New Date(2001, 10, 31))
    End Sub

    Public Sub Save() Implements ISetup.Save
        Dim ini As New ClassINI(fileSetting)
        ini.WriteStringKeyValue(sSection, "MonitoringDB", sSet.MonitoringDB)
        ini.WriteBooleanKeyValue(sSection, "AddForecastState", sSet.AddForecastState)
        ini.WriteDateKeyValue(sSection, "MonitoringDateStart", sSet.MonitoringDateStart)
        ini.WriteDateKeyValue(sSection, "MonitoringDateFinal", sSet.MonitoringDateFinal)
    End Sub

    ''' <summary>
    ''' Показать диалог настроек; True, если нажата ОК (настройки сохранены)
    ''' </summary>
    Public Function MasterChange() As Boolean Implements ISetup.MasterChange
        bChangeDB = False
        If dia Is Nothing Then
            dia = New DialogSetup
            dia.Monitoring = Monitoring
            dia.Resources = If(Resources, New List(Of IResourceSource))
            dia.Models = If(Models, New List(Of IFireModel))
            dia.Prepare()
        End If
        ' Controls are refilled from sSet on every call, so edits made before a cancel do not
        ' reappear; the month list index is Month - 1.
        dia.edMonitoringDB.Text = sSet.MonitoringDB
        dia.ckAddForecastState.Checked = sSet.AddForecastState
        dia.nudMonitoringStartDay.Value = sSet.MonitoringDateStart.Day
        dia.cbMonitoringStartMonth.SelectedIndex = sSet.MonitoringDateStart.Month - 1
        dia.nudMonitoringFinalDay.Value = sSet.MonitoringDateFinal.Day
        dia.cbMonitoringFinalMonth.SelectedIndex = sSet.MonitoringDateFinal.Month - 1
        ' A cancel returns before sSet or the file is touched.
        If dia.ShowDialog() <> DialogResult.OK Then Return False

        ' Compared before sSet is overwritten, while the old path is still there to compare
        ' against.
        bChangeDB = (dia.edMonitoringDB.Text <> sSet.MonitoringDB)
        sSet.MonitoringDB = dia.edMonitoringDB.Text
        sSet.AddForecastState = dia.ckAddForecastState.Checked
        sSet.MonitoringDateStart = DayMonth(dia.nudMonitoringStartDay.Value, dia.cbMonitoringStartMonth.SelectedIndex)
        sSet.MonitoringDateFinal = DayMonth(dia.nudMonitoringFinalDay.Value, dia.cbMonitoringFinalMonth.SelectedIndex)
        Save()
        Return True
    End Function

    ' год не високосный: дата допустима в любом году (31 февраля -> 28 февраля)
    Private Function DayMonth(ByVal day As Decimal, ByVal month As Integer) As Date
        ' Max maps SelectedIndex -1 (nothing chosen) to January; day 31 with index 10 gives month
        ' 11 and Min(31, 30) = 30.
        Dim m As Integer = Math.Max(month, 0) + 1
        Return New Date(2001, m, Math.Min(CInt(day), Date.DaysInMonth(2001, m)))
    End Function
End Class
