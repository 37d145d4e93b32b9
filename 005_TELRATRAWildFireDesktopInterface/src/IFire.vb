''' <summary>
''' Contracts for the data a forecast run carries, from the whole result down to a single zone.
''' IFireResult binds the fire and zone feature classes and a data table, and lists its fires. Each
''' IFire adds its weather records, zones and dictionary entries, and each IFireZone adds its
''' parameters and state shapes. IMeteo holds one weather reading, and IDateValue holds a dated
''' value; ParametersByFire returns a sequence of these for one fire and field name. FireZoneClass
''' implements IFireZone.
''' </summary>
Public Interface IMeteo
    Property MeteoDate() As DateTime
    Property WindDirection() As Double
    Property WindSpeed() As Double
    Property Temperature() As Double
    Property Humidity() As Double
End Interface

Public Interface IDateValue
    Property DVDate() As Date
    ReadOnly Property DVDateTime() As Date
    Property DVValue() As Double
End Interface

Public Interface IFire
    Property Shape() As ESRI.ArcGIS.Geometry.IGeometry
    Property FireID() As Integer
    Property FireNumber() As String
    Property FireDate() As Date
    Property FireArea() As Double
    Property Source() As String
    Property IsMeteoSmooth() As Boolean
    Property Latitude() As Double
    Property Longitude() As Double
    Property Temperature() As Double
    Property Confidence() As Double
    Property TownAzimut() As Double
    Property TownDistance() As Double
    Property AreaAll() As Double
    Property AreaForest() As Double
    Property AreaGrowthAll() As Double
    Property AreaGrowthForest() As Double
    Property Satellite() As String
    Property TownName() As String
    Property RegionForest() As String
    Property StateDescription() As String
    Property Comment() As String
    Property DateFirst() As Date
    Property DateLast() As Date
    Property StateDate() As Date
    Property ZoneDateFirst() As Date
    Property ZoneDateLast() As Date
    Property ZoneExtent() As ESRI.ArcGIS.Geometry.IEnvelope
    ReadOnly Property IsPoint() As Boolean
    ReadOnly Property IsMeteoConst() As Boolean
    ReadOnly Property FireDateTime() As Date
    ReadOnly Property NumberDate() As String
    ''' <summary>
    ''' These lists are exposed read-only: the reference can't be replaced, but its contents can be
    ''' changed.
    ''' </summary>
    ReadOnly Property Meteos() As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].IMeteo)
    ReadOnly Property Zones() As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].IFireZone)
    ReadOnly Property Dictionary() As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].ITrioDictionary)
    ReadOnly Property FireDescription() As String
    ReadOnly Property ZoneCount() As Integer
    Sub ReadFeature(fea As ESRI.ArcGIS.Geodatabase.IFeature)
    Sub VerifyLatLon()
End Interface

''' <summary>
''' One zone of a forecast fire. The grid binds ZoneDateTime, ZoneHour and ZoneAreaGA by name, so
''' they are declared here and not taken from IZoneState.
''' </summary>
Public Interface IFireZone
    Property Shape() As ESRI.ArcGIS.Geometry.IGeometry
    Property FireID() As Integer
    Property ZoneIndex() As Integer
    Property ZoneDate() As Date
    Property ZoneHour() As Double
    Property ZoneAreaM2() As Double
    ''' <summary>
    ''' In FireZoneClass both areas derive from ZoneAreaM2: 2,500,000 m² gives 2.5 km² and 250 ha.
    ''' </summary>
    ReadOnly Property ZoneAreaKM2() As Double
    ReadOnly Property ZoneAreaGA() As Double
    ''' <summary>
    ''' FireZoneClass rebuilds it from the parts of ZoneDate down to seconds, so milliseconds are
    ''' dropped.
    ''' </summary>
    ReadOnly Property ZoneDateTime() As Date
    ''' <summary>
    ''' FireZoneClass gives an empty string when Parameters holds nothing.
    ''' </summary>
    ReadOnly Property ZoneDescription() As String
    ''' <summary>
    ''' FireZoneClass creates both lists on first read, so they are never Nothing there, and callers
    ''' add to them in place.
    ''' </summary>
    ReadOnly Property Parameters() As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].ITrioDictionary)
    ReadOnly Property StateShapes() As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].IZoneState)
End Interface

Public Interface IFireResult
    Property Name() As String
    Property Model() As String
    Property ClassFire() As ESRI.ArcGIS.Geodatabase.IFeatureClass
    Property ClassZone() As ESRI.ArcGIS.Geodatabase.IFeatureClass
    Property TableData() As ESRI.ArcGIS.Geodatabase.ITable
    Property LayerZone() As ESRI.ArcGIS.Carto.IFeatureLayer
    ReadOnly Property IsCorrect() As Boolean
    ReadOnly Property IsRead() As Boolean
    ReadOnly Property IsStates() As Boolean
    ReadOnly Property Fires() As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].IFire)
    ReadOnly Property Parameters() As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].ITrioDictionary)
    Function OpenFromLayer(lay As ESRI.ArcGIS.Carto.IFeatureLayer) As Boolean
    Sub ReadData()
    Function GetExtentClass() As ESRI.ArcGIS.Geometry.IEnvelope
    ''' <summary>
    ''' Gives the dated values of one field for one fire as IDateValue pairs.
    ''' </summary>
    Function ParametersByFire(FireID As Integer, fieldName As String) As Collections.Generic.IEnumerable(Of TELRATRA.WildFire.Desktop.[Interface].IDateValue)
End Interface
