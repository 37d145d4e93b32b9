''' <summary>
''' Contract through which the module works with the host GIS application. It reports the host type
''' and the srMeter spatial reference. It finds layers, rasters and drawn graphics in the map and
''' tells monitoring layers from forecast layers. It builds and styles layers from monitoring and
''' forecast results, shows those results, and zooms or pans the view to an envelope.
''' </summary>
Public Interface IGIS
    Property Application() As ESRI.ArcGIS.Framework.IApplication
    ReadOnly Property TypeGIS() As TELRATRA.WildFire.Desktop.[Interface].ETypeGIS
    ReadOnly Property srMeter() As ESRI.ArcGIS.Geometry.ISpatialReference
    ''' <summary>
    ''' DefineGraphic takes the same three geometry flags, without IsSelect.
    ''' </summary>
    Function DefineLayers(IsArea As Boolean, IsLine As Boolean, IsPoint As Boolean, IsSelect As Boolean) As Collections.Generic.List(Of ESRI.ArcGIS.Carto.IFeatureLayer)
    Function DefineRasters() As Collections.Generic.List(Of ESRI.ArcGIS.Carto.IRasterLayer)
    Function DefineGraphic(IsArea As Boolean, IsLine As Boolean, IsPoint As Boolean) As ESRI.ArcGIS.Geometry.IGeometry
    Function IsMonitoringLayer(lay As ESRI.ArcGIS.Carto.IFeatureLayer) As Boolean
    Function IsForecastLayer(lay As ESRI.ArcGIS.Carto.IFeatureLayer) As Boolean
    Function DefineMonitoringLayers() As Collections.Generic.List(Of ESRI.ArcGIS.Carto.IFeatureLayer)
    Function DefineForecastLayers() As Collections.Generic.List(Of ESRI.ArcGIS.Carto.IFeatureLayer)
    Sub Refresh(lay As ESRI.ArcGIS.Carto.ILayer)
    Sub ShowMonitoring(mr As TELRATRA.WildFire.Desktop.[Interface].IMonitoringResult)
    Sub ShowFire(fr As TELRATRA.WildFire.Desktop.[Interface].IFireResult, AddState As Boolean)
    Sub StyleMonitoring(fLay As ESRI.ArcGIS.Carto.IFeatureLayer, styleSymbol As Short, styleLabel As Short)
    Sub StyleFire(fLay As ESRI.ArcGIS.Carto.IFeatureLayer, styleSymbol As Short, styleLabel As Short)
    Sub ZoomExtent(env As ESRI.ArcGIS.Geometry.IEnvelope)
    Sub PanExtent(env As ESRI.ArcGIS.Geometry.IEnvelope)
    ''' <summary>
    ''' Point and polygon layers are built from a monitoring result, and zone layers from a forecast
    ''' result; each function takes a group layer and returns a feature layer.
    ''' </summary>
    Function CreatePointLayer(mr As TELRATRA.WildFire.Desktop.[Interface].IMonitoringResult, gLayer As ESRI.ArcGIS.Carto.IGroupLayer) As ESRI.ArcGIS.Carto.IFeatureLayer
    Function CreatePolygonLayer(mr As TELRATRA.WildFire.Desktop.[Interface].IMonitoringResult, gLayer As ESRI.ArcGIS.Carto.IGroupLayer) As ESRI.ArcGIS.Carto.IFeatureLayer
    Function CreateZoneLayer(fr As TELRATRA.WildFire.Desktop.[Interface].IFireResult, gLayer As ESRI.ArcGIS.Carto.IGroupLayer) As ESRI.ArcGIS.Carto.IFeatureLayer
End Interface
