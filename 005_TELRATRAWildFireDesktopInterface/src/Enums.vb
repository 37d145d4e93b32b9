''' <summary>
''' Commands whose readiness SystemWildFire.IsReady answers. The commands, the extension and the
''' window name them in other forms; those names are aliases of the same values, so each command
''' keeps its licence and readiness gate.
''' </summary>
Public Enum ECommand
    None = 0
    EMonitoringFire = 1
    EMonitoringImport = 2
    EMonitoringVision = 3
    EFireForecast = 4
    EFireDanger = 5
    ESetup = 6
    MonitoringFire = EMonitoringFire
    MonitoringImport = EMonitoringImport
    MonitoringExtract = EMonitoringVision
    EMonitoringExtract = EMonitoringVision
    FireForecast = EFireForecast
    FireDanger = EFireDanger
End Enum

Public Enum ESystem
    EMonitoring = 1
    EFire = 2
    EDanger = 3
End Enum

''' <summary>
''' The forecast models, numbered as their ModelNumber.
''' </summary>
Public Enum EModel
    EVNIIGOChS = 1
    EVNIIPBChS = 2
    EAuto = 3
End Enum

''' <summary>
''' The host program; None while no application is set. EMap and EGlobal are the names the
''' module uses for ArcMap and ArcGlobe.
''' </summary>
Public Enum ETypeGIS
    None = 0
    ArcMap = 1
    ArcGlobe = 2
    ArcScene = 3
    EMap = ArcMap
    EGlobal = ArcGlobe
End Enum

''' <summary>
''' State of a zone feature: 0 the whole zone, 1 heating, 2 burning, 3 burned. The models write
''' the same values under their own names.
''' </summary>
Public Enum EStateFire
    EStateFire_Area = 0
    EStateFire_Heat = 1
    EStateFire_Fire = 2
    EStateFire_Burne = 3
    ' ВНИИ ГО ЧС model: the whole zone, its burning part, its burned part
    Burning = EStateFire_Area
    Burned = EStateFire_Fire
    Vypal = EStateFire_Burne
    ' cellular automaton: the whole zone, its burning cells, its burned cells
    Fire = EStateFire_Area
    CurrentFire = EStateFire_Fire
    Burn = EStateFire_Burne
End Enum
