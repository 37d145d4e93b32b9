' Plain data holder pairing an ArcGIS geometry with a point count and a date value.
Imports ESRI.ArcGIS.Geometry

Public Class FireUnion
    Public Property Geometry As IGeometry
    Public Property PointCount As Integer
    Public Property DT As Date
End Class
