''' <summary>
''' Declares the monitoring manager and the result it yields. The manager holds a list of
''' IResourceSource entries and has load, import and vision entry points. MasterLoad and
''' MasterVision return lists of IMonitoringResult, while MasterImport returns only a Boolean.
''' VerifyOrCreateGDB and OpenGDB each take a file geodatabase path. Each result carries a feature
''' layer and class, a list of IFire entries, and read-only begin and end dates.
''' </summary>
Public Interface IMonitoringManager
    ReadOnly Property ResourcesData() As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].IResourceSource)
    Function MasterLoad(GIS As TELRATRA.WildFire.Desktop.[Interface].IGIS, Indicator As TELRATRA.WildFire.Desktop.[Interface].IIndicator) As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].IMonitoringResult)
    ReadOnly Property IsReady() As Boolean
    Function VerifyOrCreateGDB(fileGDB As String) As Boolean
    Function OpenGDB(fileGDB As String) As Boolean
    Function MasterImport(GIS As TELRATRA.WildFire.Desktop.[Interface].IGIS, Indicator As TELRATRA.WildFire.Desktop.[Interface].IIndicator) As Boolean
    ''' <summary>
    ''' Unlike MasterLoad and MasterImport, MasterVision takes an SSetting and no IGIS.
    ''' </summary>
    Function MasterVision(Indicator As TELRATRA.WildFire.Desktop.[Interface].IIndicator, Setting As TELRATRA.WildFire.Desktop.[Interface].SSetting) As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].IMonitoringResult)
End Interface

Public Interface IMonitoringResult
    Property Name() As String
    Property LayerFire() As ESRI.ArcGIS.Carto.IFeatureLayer
    Property ClassFire() As ESRI.ArcGIS.Geodatabase.IFeatureClass
    Property IsPoint() As Boolean
    ReadOnly Property IsRead() As Boolean
    ReadOnly Property Fires() As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].IFire)
    ReadOnly Property DateBegin() As Date
    ReadOnly Property DateEnd() As Date
    Function OpenFromLayer(lay As ESRI.ArcGIS.Carto.IFeatureLayer) As Boolean
    Function GetExtentClass() As ESRI.ArcGIS.Geometry.IEnvelope
    Sub ReadData()
End Interface
