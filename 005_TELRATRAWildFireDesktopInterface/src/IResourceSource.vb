''' <summary>
''' Extends IElementSystem with a source whose MasterLoad turns a list of zone polygons and an
''' indicator into monitoring results, and adds read-only ExistsSetting and CanRead flags.
''' </summary>
Public Interface IResourceSource
    Inherits TELRATRA.WildFire.Desktop.[Interface].IElementSystem
    ReadOnly Property ExistsSetting() As Boolean
    ReadOnly Property CanRead() As Boolean
    Sub MasterSetup()
    Function MasterLoad(Zones As Collections.Generic.List(Of ESRI.ArcGIS.Geometry.IPolygon), Indicator As TELRATRA.WildFire.Desktop.[Interface].IIndicator) As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].IMonitoringResult)
End Interface
