' Plain data holder pairing an ArcGIS point with a usage flag and a date value.
Imports ESRI.ArcGIS.Geometry

Public Class FirePointFIRMSClass
    Public Property Point As IPoint
    Public Property IsUse As Boolean
    Public Property DT As Date
End Class
