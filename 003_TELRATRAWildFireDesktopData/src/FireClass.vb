' Holds one wildfire record read from an ArcGIS feature, with its geometry, location, satellite,
' town and area data. ReadFeature fills the properties field by field. A missing number field
' becomes -9999 and a missing date field becomes badDate; the display code later treats those
' values as "no data". Dictionary turns the filled properties into labelled rows once and caches
' them, and FireDescription joins those rows into text. So ReadFeature, and any VerifyLatLon call,
' should run before either is first read. The Meteos and Zones lists are created on first access
' and filled by other code.
Option Explicit On
Option Strict On

Imports TELRATRA.WildFire.Desktop.Interface

Public Class FireClass
    Implements IFire

    ''' <summary>
    ''' Never assigned, so it keeps the DateTime default (the minimum date). It serves both as the
    ''' fallback for missing date fields and as the "no date" threshold in Dictionary.
    ''' </summary>
    Private badDate As DateTime
    ''' <summary>
    ''' Never assigned, so it stays 0.0. VerifyLatLon treats a coordinate equal to it as not yet
    ''' set.
    ''' </summary>
    Private badDouble As Double

    Public Property Shape As ESRI.ArcGIS.Geometry.IGeometry Implements TELRATRA.WildFire.Desktop.Interface.IFire.Shape
    Public Property FireID As Integer Implements TELRATRA.WildFire.Desktop.Interface.IFire.FireID
    Public Property FireNumber As String Implements TELRATRA.WildFire.Desktop.Interface.IFire.FireNumber
    Public Property FireDate As Date Implements TELRATRA.WildFire.Desktop.Interface.IFire.FireDate
    Public Property FireArea As Double Implements TELRATRA.WildFire.Desktop.Interface.IFire.FireArea
    Public Property Source As String Implements TELRATRA.WildFire.Desktop.Interface.IFire.Source

    Public ReadOnly Property IsPoint As Boolean Implements TELRATRA.WildFire.Desktop.Interface.IFire.IsPoint
        Get
            Return TypeOf Shape Is ESRI.ArcGIS.Geometry.IPoint
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds FireDate from its parts down to whole seconds, so any fraction of a second is
    ''' dropped. For example, 14:05:31.750 becomes 14:05:31.
    ''' </summary>
    Public ReadOnly Property FireDateTime As Date Implements TELRATRA.WildFire.Desktop.Interface.IFire.FireDateTime
        Get
            Return New DateTime(FireDate.Year, FireDate.Month, FireDate.Day, FireDate.Hour, FireDate.Minute, FireDate.Second)
        End Get
    End Property
    ''' <summary>
    ''' Joins the number and the date to minute precision. Number "17" at 3 July 2021 14:05 gives
    ''' "17 03.07.2021 14:05".
    ''' </summary>
    Public ReadOnly Property NumberDate As String Implements TELRATRA.WildFire.Desktop.Interface.IFire.NumberDate
        Get
            Return FireNumber & " " & Format(FireDate, "dd.MM.yyyy HH:mm")
        End Get
    End Property

    Private listMeteo As List(Of IMeteo)
    ''' <summary>
    ''' Created empty on first read and returned by reference, so callers add items straight into
    ''' this list.
    ''' </summary>
    Public ReadOnly Property Meteos As List(Of IMeteo) Implements TELRATRA.WildFire.Desktop.Interface.IFire.Meteos
        Get
            If listMeteo Is Nothing Then listMeteo = New List(Of IMeteo)
            Return listMeteo
        End Get
    End Property
    ''' <summary>
    ''' True only when exactly one meteo entry exists; zero or several entries both give False.
    ''' </summary>
    Public ReadOnly Property IsMeteoConst As Boolean Implements TELRATRA.WildFire.Desktop.Interface.IFire.IsMeteoConst
        Get
            Return Meteos.Count = 1
        End Get
    End Property
    Public Property IsMeteoSmooth As Boolean Implements TELRATRA.WildFire.Desktop.Interface.IFire.IsMeteoSmooth

    Private listZone As List(Of IFireZone)
    ''' <summary>
    ''' Like Meteos, the list is created on first access and shared with callers; ZoneCount reads
    ''' its count.
    ''' </summary>
    Public ReadOnly Property Zones As List(Of IFireZone) Implements IFire.Zones
        Get
            If listZone Is Nothing Then listZone = New List(Of IFireZone)
            Return listZone
        End Get
    End Property

    Public Property Latitude As Double Implements TELRATRA.WildFire.Desktop.Interface.IFire.Latitude
    Public Property Longitude As Double Implements TELRATRA.WildFire.Desktop.Interface.IFire.Longitude
    Public Property Temperature As Double Implements TELRATRA.WildFire.Desktop.Interface.IFire.Temperature
    Public Property Satellite As String Implements TELRATRA.WildFire.Desktop.Interface.IFire.Satellite
    Public Property Confidence As Double Implements TELRATRA.WildFire.Desktop.Interface.IFire.Confidence
    Public Property TownName As String Implements TELRATRA.WildFire.Desktop.Interface.IFire.TownName
    Public Property TownAzimut As Double Implements TELRATRA.WildFire.Desktop.Interface.IFire.TownAzimut
    Public Property TownDistance As Double Implements TELRATRA.WildFire.Desktop.Interface.IFire.TownDistance
    Public Property RegionForest As String Implements TELRATRA.WildFire.Desktop.Interface.IFire.RegionForest

    Public Property DateFirst As Date Implements TELRATRA.WildFire.Desktop.Interface.IFire.DateFirst
    Public Property DateLast As Date Implements TELRATRA.WildFire.Desktop.Interface.IFire.DateLast
    Public Property StateDescription As String Implements TELRATRA.WildFire.Desktop.Interface.IFire.StateDescription
    Public Property StateDate As Date Implements TELRATRA.WildFire.Desktop.Interface.IFire.StateDate

    Public Property AreaAll As Double Implements TELRATRA.WildFire.Desktop.Interface.IFire.AreaAll
    Public Property AreaForest As Double Implements TELRATRA.WildFire.Desktop.Interface.IFire.AreaForest
    Public Property AreaGrowthAll As Double Implements TELRATRA.WildFire.Desktop.Interface.IFire.AreaGrowthAll
    Public Property AreaGrowthForest As Double Implements TELRATRA.WildFire.Desktop.Interface.IFire.AreaGrowthForest

    Public Property Comment As String Implements TELRATRA.WildFire.Desktop.Interface.IFire.Comment

    ''' <summary>
    ''' Copies the feature's shape and OID, then each named attribute. A field absent from the
    ''' feature's schema falls back to the helpers' defaults instead of failing. FireArea comes from
    ''' the square-metre field "RAreaM2", and Dictionary converts it to hectares.
    ''' </summary>
    Public Sub ReadFeature(fea As ESRI.ArcGIS.Geodatabase.IFeature) Implements TELRATRA.WildFire.Desktop.Interface.IFire.ReadFeature
        Shape = fea.Shape
        FireID = fea.OID
        FireNumber = ReadFieldString(fea, "FireNumber")
        Latitude = ReadFieldDouble(fea, "Latitude")
        Longitude = ReadFieldDouble(fea, "Longitude")
        Temperature = ReadFieldDouble(fea, "Temperat")
        FireDate = ReadFieldDate(fea, "FireDate", badDate)
        Source = ReadFieldString(fea, "Source")
        Satellite = ReadFieldString(fea, "Satellite")
        Confidence = ReadFieldDouble(fea, "Confidence")
        TownName = ReadFieldString(fea, "Town")
        TownAzimut = ReadFieldDouble(fea, "Azimut")
        TownDistance = ReadFieldDouble(fea, "Distance")
        RegionForest = ReadFieldString(fea, "RForest")
        DateFirst = ReadFieldDate(fea, "DateFirst", badDate)
        DateLast = ReadFieldDate(fea, "DateLast", badDate)
        FireArea = ReadFieldDouble(fea, "RAreaM2")
        StateDescription = ReadFieldString(fea, "State")
        StateDate = ReadFieldDate(fea, "DateState", badDate)
        AreaAll = ReadFieldDouble(fea, "AreaAll")
        AreaForest = ReadFieldDouble(fea, "AreaForest")
        AreaGrowthAll = ReadFieldDouble(fea, "AddAll")
        AreaGrowthForest = ReadFieldDouble(fea, "AddForest")
        Comment = ReadFieldString(fea, "Comment")
    End Sub
    ''' <summary>
    ''' Looks up the field index by name. FindField returns -1 when the field is absent, and then
    ''' vDefault (-9999 unless given) is returned. Dictionary hides every numeric row equal to
    ''' -9999.
    ''' </summary>
    Private Function ReadFieldDouble(fea As ESRI.ArcGIS.Geodatabase.IFeature, nameField As String, Optional vDefault As Double = -9999) As Double
        Dim iField As Integer = fea.Fields.FindField(nameField)
        If iField = -1 Then
            Return vDefault
        Else
            Return CDbl(fea.Value(iField))
        End If
    End Function
    ''' <summary>
    ''' Same lookup as ReadFieldDouble. Callers pass badDate, so an absent field yields a date that
    ''' Dictionary's "&gt; badDate" checks leave out.
    ''' </summary>
    Private Function ReadFieldDate(fea As ESRI.ArcGIS.Geodatabase.IFeature, nameField As String, vDefault As DateTime) As DateTime
        Dim iField As Integer = fea.Fields.FindField(nameField)
        If iField = -1 Then
            Return vDefault
        Else
            Return CDate(fea.Value(iField))
        End If
    End Function
    ''' <summary>
    ''' An absent field yields an empty string, which Dictionary's non-empty checks skip.
    ''' </summary>
    Private Function ReadFieldString(fea As ESRI.ArcGIS.Geodatabase.IFeature, nameField As String, Optional vDefault As String = "") As String
        Dim iField As Integer = fea.Fields.FindField(nameField)
        If iField = -1 Then
            Return vDefault
        Else
            Return CStr(fea.Value(iField))
        End If
    End Function

    Private dict As List(Of ITrioDictionary)
    ''' <summary>
    ''' Built only on the first read and then cached, so later property changes (for example after
    ''' VerifyLatLon) are not reflected. Fire number, date, source, latitude and longitude are
    ''' always added; every other row depends on its sentinel check. Dates use the current culture's
    ''' month abbreviation.
    ''' </summary>
    Public ReadOnly Property Dictionary As List(Of ITrioDictionary) Implements TELRATRA.WildFire.Desktop.Interface.IFire.Dictionary
        Get
            If dict Is Nothing Then
                dict = New List(Of ITrioDictionary)
                dict.Add(New DictionaryClass("№ пожара", FireNumber, ""))
                dict.Add(New DictionaryClass("Дата", Format(FireDate, "dd-MMM-yyyy HH:mm"), ""))
                dict.Add(New DictionaryClass("Источник информации", Source, ""))
                dict.Add(New DictionaryClass("Широта", Format(Latitude, "N4"), ""))
                dict.Add(New DictionaryClass("Долгота", Format(Longitude, "N4"), ""))
                If Temperature <> -9999 Then
                    dict.Add(New DictionaryClass("Температура", Format(Temperature, "N0"), "'С"))
                End If
                If Satellite <> "" Then
                    dict.Add(New DictionaryClass("Спутник", Satellite, ""))
                End If
                If Confidence <> -9999 Then
                    dict.Add(New DictionaryClass("Вероятность", Format(Confidence, "N0"), "%"))
                End If
                ' The town name, azimuth and distance rows are added together only when all three
                ' are present; if any one is missing, none of them is shown.
                If TownName <> "" And TownAzimut <> -9999 And TownDistance <> -9999 Then
                    dict.Add(New DictionaryClass("Нас. пункт", TownName, ""))
                    dict.Add(New DictionaryClass("Азимут", Format(TownAzimut, "N0"), "гр."))
                    dict.Add(New DictionaryClass("Расстояние", Format(TownDistance, "N1"), "км"))
                End If
                If RegionForest <> "" Then
                    dict.Add(New DictionaryClass("Лесничество", RegionForest, ""))
                End If
                If DateFirst > badDate Then
                    dict.Add(New DictionaryClass("Дата первого наблюдения", Format(DateFirst, "dd-MMM-yyyy"), ""))
                End If
                If DateLast > badDate Then
                    dict.Add(New DictionaryClass("Дата посл. наблюдения", Format(DateLast, "dd-MMM-yyyy"), ""))
                End If
                ' Converts square metres to hectares and rounds to a whole number. For example,
                ' 253000 / 10000 = 25.3, which is shown as "25".
                If FireArea <> -9999 Then
                    dict.Add(New DictionaryClass("Площадь регистрация", Format(FireArea / 10000, "N0"), "ГА"))
                End If
                If StateDescription <> "" Then
                    dict.Add(New DictionaryClass("Состояние", StateDescription, ""))
                End If
                If StateDate > badDate Then
                    dict.Add(New DictionaryClass("Дата фикс. состояния", Format(StateDate, "dd-MMM-yyyy"), ""))
                End If
                If AreaAll <> -9999 Then
                    dict.Add(New DictionaryClass("Площадь под огнем, всего", Format(AreaAll, "N0"), "ГА"))
                End If
                If AreaForest <> -9999 Then
                    dict.Add(New DictionaryClass("Площадь под огнем, лес", Format(AreaForest, "N0"), "ГА"))
                End If
                If AreaGrowthAll <> -9999 Then
                    dict.Add(New DictionaryClass("Прирост под огнем, всего", Format(AreaGrowthAll, "N0"), "ГА"))
                End If
                If AreaGrowthForest <> -9999 Then
                    dict.Add(New DictionaryClass("Прирост под огнем, лес", Format(AreaGrowthForest, "N0"), "ГА"))
                End If
                If Comment <> "" Then
                    dict.Add(New DictionaryClass("Примечание", Comment, ""))
                End If
            End If
            Return dict
        End Get
    End Property

    Private sFireDescription As String
    ''' <summary>
    ''' Cached after the first non-empty build. Each dictionary row becomes "Key: ValueUnit" on its
    ''' own line. If the dictionary has no rows, the result stays empty and the loop runs again on
    ''' the next read.
    ''' </summary>
    Public ReadOnly Property FireDescription As String Implements TELRATRA.WildFire.Desktop.Interface.IFire.FireDescription
        Get
            If sFireDescription = "" Then
                For Each itemDict In Dictionary
                    sFireDescription = sFireDescription & itemDict.Key & ": " & itemDict.ValueUnit & vbNewLine
                Next
            End If
            Return sFireDescription
        End Get
    End Property

    ''' <summary>
    ''' These zone summary values are only stored here; other code sets them.
    ''' </summary>
    Public Property ZoneExtent As ESRI.ArcGIS.Geometry.IEnvelope Implements TELRATRA.WildFire.Desktop.Interface.IFire.ZoneExtent
    Public Property ZoneDateFirst As Date Implements TELRATRA.WildFire.Desktop.Interface.IFire.ZoneDateFirst
    Public Property ZoneDateLast As Date Implements TELRATRA.WildFire.Desktop.Interface.IFire.ZoneDateLast

    Public ReadOnly Property ZoneCount As Integer Implements TELRATRA.WildFire.Desktop.Interface.IFire.ZoneCount
        Get
            Return Zones.Count
        End Get
    End Property

    ''' <summary>
    ''' Fills Latitude and Longitude from the geometry only when both are still 0. Any nonzero
    ''' value, including the -9999 given for a missing field, leaves both unchanged. It also returns
    ''' without change when there is no shape or no spatial reference.
    ''' </summary>
    Public Sub VerifyLatLon() Implements TELRATRA.WildFire.Desktop.Interface.IFire.VerifyLatLon
        If Latitude <> badDouble Or Longitude <> badDouble Then Exit Sub
        If Shape Is Nothing Then Exit Sub
        If Shape.SpatialReference Is Nothing Then Exit Sub
        ' Geometry already in a geographic system gives degrees directly, so no projection is
        ' needed.
        If TypeOf Shape.SpatialReference Is ESRI.ArcGIS.Geometry.IGeographicCoordinateSystem Then
            SetLatLon(Shape)
        Else
            ' Projects a clone, so the stored Shape keeps its original spatial reference. 4326 is
            ' the EPSG code for WGS 84, so the resulting coordinates are WGS 84 degrees.
            Dim geoTmp As ESRI.ArcGIS.Geometry.IGeometry = CType(DirectCast(Shape, ESRI.ArcGIS.esriSystem.IClone).Clone, ESRI.ArcGIS.Geometry.IGeometry)
            Dim prjFact As ESRI.ArcGIS.Geometry.ISpatialReferenceFactory = New ESRI.ArcGIS.Geometry.SpatialReferenceEnvironmentClass
            Dim prjWgs As ESRI.ArcGIS.Geometry.ISpatialReference = prjFact.CreateGeographicCoordinateSystem(4326)
            geoTmp.Project(prjWgs)
            SetLatLon(geoTmp)
            prjWgs = Nothing
            prjFact = Nothing
        End If
    End Sub
    ''' <summary>
    ''' X is taken as longitude and Y as latitude. For any other geometry the envelope's centroid is
    ''' used, which is the centre of the bounding box rather than of the shape itself.
    ''' </summary>
    Private Sub SetLatLon(shp As ESRI.ArcGIS.Geometry.IGeometry)
        If TypeOf shp Is ESRI.ArcGIS.Geometry.IPoint Then
            Longitude = CType(shp, ESRI.ArcGIS.Geometry.IPoint).X
            Latitude = CType(shp, ESRI.ArcGIS.Geometry.IPoint).Y
        Else
            Dim ar As ESRI.ArcGIS.Geometry.IArea = CType(shp.Envelope, ESRI.ArcGIS.Geometry.IArea)
            Longitude = ar.Centroid.X
            Latitude = ar.Centroid.Y
        End If
    End Sub

End Class
