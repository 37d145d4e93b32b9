''' <summary>
''' Settings of the module kept by ISetup. Only the month and day of the two dates are used: they
''' bound the fire season.
''' </summary>
Public Structure SSetting
    Public MonitoringDB As String
    Public AddForecastState As Boolean
    Public MonitoringDateStart As Date
    Public MonitoringDateFinal As Date
End Structure
