' Declares the contract for a wildfire module hosted in an ArcGIS application. It exposes the host
' application, its active view, and the setup, GIS, indicator, monitoring, fire and danger
' objects. The signatures chain together: FireForecast takes one IMonitoringResult and FireDanger
' takes one IFireResult. Those are the element types of the lists that DefineMonitoringResult and
' DefineFireResult return.
Imports System
Public Interface IModule
    ''' <summary>
    ''' Application is the only writable member; every other property here is read-only.
    ''' </summary>
    Property Application() As ESRI.ArcGIS.Framework.IApplication
    ReadOnly Property ActiveView() As ESRI.ArcGIS.Carto.IActiveView
    ReadOnly Property Setup() As TELRATRA.WildFire.Desktop.[Interface].ISetup
    ReadOnly Property GIS() As TELRATRA.WildFire.Desktop.[Interface].IGIS
    ReadOnly Property Indicator() As TELRATRA.WildFire.Desktop.[Interface].IIndicator
    ReadOnly Property Monitoring() As TELRATRA.WildFire.Desktop.[Interface].IMonitoringManager
    ReadOnly Property Fire() As TELRATRA.WildFire.Desktop.[Interface].IFireManager
    ReadOnly Property Danger() As TELRATRA.WildFire.Desktop.[Interface].IDangerManager
    Function MonitoringFire() As Boolean
    Function MonitoringImport() As Boolean
    Function MonitoringVision() As Boolean
    Function FireForecast(mr As TELRATRA.WildFire.Desktop.[Interface].IMonitoringResult) As Boolean
    Function FireDanger(fr As TELRATRA.WildFire.Desktop.[Interface].IFireResult) As Boolean
    Function ModuleSetup() As Boolean
    Sub ModuleInfo()
    ''' <summary>
    ''' Readiness is asked per ECommand value rather than once for the whole module.
    ''' </summary>
    Function IsReady(com As TELRATRA.WildFire.Desktop.[Interface].ECommand) As Boolean
    Sub Refresh()
    Function DefineMonitoringResult() As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].IMonitoringResult)
    Function DefineFireResult() As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].IFireResult)
End Interface
