''' <summary>
''' A map object reached by a forecast zone, or lying near it.
''' </summary>
Public Interface IFireObject
    Property ObjectOID() As Integer
    ''' <summary>
    ''' An Integer position, the same kind of index that the per-layer functions of IDangerResult
    ''' take.
    ''' </summary>
    Property LayerIndex() As Integer
    Property ZoneOID() As Integer
    Property LayerName() As String
    Property Name() As String
    Property ZoneDate() As Date
    Property ZoneHour() As Double
    Property ObjectArea() As Double
    Property ObjectLength() As Double
    Property FireArea() As Double
    Property FireLength() As Double
    Property Azimut() As Double
    Property Distance() As Double
    Property IsInFire() As Boolean
    ''' <summary>
    ''' The object's shape may be any geometry, while the zone it is set against is always a
    ''' polygon.
    ''' </summary>
    Property ShapeObj() As ESRI.ArcGIS.Geometry.IGeometry
    Property ShapeZone() As ESRI.ArcGIS.Geometry.IPolygon
    ReadOnly Property Extent() As ESRI.ArcGIS.Geometry.IEnvelope
    ReadOnly Property ObjectName() As String
    ReadOnly Property FireDescription() As String
    ReadOnly Property ObjectDescription() As String
    ReadOnly Property AzimutLabel() As String
    ReadOnly Property Parameters() As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].ITrioDictionary)
End Interface

''' <summary>
''' Objects can be counted, listed, bounded or found per layer; these functions take an Integer
''' layer index, not a layer object.
''' </summary>
Public Interface IDangerResult
    ReadOnly Property Layers() As Collections.Generic.List(Of ESRI.ArcGIS.Carto.IFeatureLayer)
    ReadOnly Property Objects() As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].IFireObject)
    ReadOnly Property CountObject() As Integer
    Function CountByLayer(indexLayer As Integer) As Integer
    Function ObjectsByLayer(indexLayer As Integer) As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].IFireObject)
    Function ExtentByLayer(indexLayer As Integer) As ESRI.ArcGIS.Geometry.IEnvelope
    ''' <summary>
    ''' Nothing when the layer holds no object with that OID.
    ''' </summary>
    Function FindObject(indexLayer As Integer, OID As Integer) As TELRATRA.WildFire.Desktop.[Interface].IFireObject
End Interface

Public Interface IDangerManager
    ''' <summary>
    ''' The danger step works from a forecast: it takes an IFireResult, of the kind
    ''' IFireManager.MasterCalculate returns, and gives the objects found as an IDangerResult.
    ''' </summary>
    Function MasterCalculate(GIS As TELRATRA.WildFire.Desktop.[Interface].IGIS, Indicator As TELRATRA.WildFire.Desktop.[Interface].IIndicator, fr As TELRATRA.WildFire.Desktop.[Interface].IFireResult) As TELRATRA.WildFire.Desktop.[Interface].IDangerResult
End Interface

''' <summary>
''' DescriptionClass implements this: its result is True only when a licence file was copied while
''' the dialog was open, even if that file then fails to read.
''' </summary>
Public Interface IDescription
    ''' <summary>
    ''' True when a licence file was installed, so the licence is to be read again.
    ''' </summary>
    Function MasterDescription() As Boolean
End Interface
