Imports TELRATRA.WildFire.Desktop.[Interface]
Imports TELRATRA.WildFire.Desktop.Data
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry

''' <summary>
''' Результат мониторинга: класс термоточек или термополигонов, его слой на карте и считанные пожары
''' </summary>
Public Class MonitoringResultClass
    Implements IMonitoringResult

    ''' <summary>
    ''' Fires returns this list itself, not a copy, so each ReadData empties and refills what
    ''' callers already hold.
    ''' </summary>
    Private listFire As New List(Of IFire)
    Private bIsRead As Boolean
    ''' <summary>
    ''' These are set only while fires are read. If the class has no features, they keep whatever
    ''' values they had before.
    ''' </summary>
    Private dtBegin, dtEnd As Date

    Public Property Name As String Implements IMonitoringResult.Name
    Public Property LayerFire As IFeatureLayer Implements IMonitoringResult.LayerFire
    Public Property ClassFire As IFeatureClass Implements IMonitoringResult.ClassFire
    Public Property IsPoint As Boolean Implements IMonitoringResult.IsPoint

    Public ReadOnly Property IsRead As Boolean Implements IMonitoringResult.IsRead
        Get
            Return bIsRead
        End Get
    End Property

    Public ReadOnly Property Fires As List(Of IFire) Implements IMonitoringResult.Fires
        Get
            Return listFire
        End Get
    End Property

    Public ReadOnly Property DateBegin As Date Implements IMonitoringResult.DateBegin
        Get
            Return dtBegin
        End Get
    End Property

    Public ReadOnly Property DateEnd As Date Implements IMonitoringResult.DateEnd
        Get
            Return dtEnd
        End Get
    End Property

    ''' <summary>
    ''' This only binds the layer and its class; no fires are read, so ReadData must follow.
    ''' </summary>
    Public Function OpenFromLayer(lay As IFeatureLayer) As Boolean Implements IMonitoringResult.OpenFromLayer
        If lay Is Nothing OrElse lay.FeatureClass Is Nothing Then Return False
        LayerFire = lay
        ClassFire = lay.FeatureClass
        Name = lay.Name
        ' Any shape type other than esriGeometryPoint, multipoint included, gives False.
        IsPoint = (ClassFire.ShapeType = esriGeometryType.esriGeometryPoint)
        Return True
    End Function

    Public Function GetExtentClass() As IEnvelope Implements IMonitoringResult.GetExtentClass
        Dim fc As IFeatureClass = ClassFire
        ' This falls back to the layer's class when ClassFire was cleared after OpenFromLayer.
        If fc Is Nothing AndAlso LayerFire IsNot Nothing Then fc = LayerFire.FeatureClass
        If fc Is Nothing Then Return Nothing
        Return CType(fc, IGeoDataset).Extent
    End Function

    ''' <summary>
    ''' Пожары читаются в порядке курсора, в том же порядке их показывает таблица окна
    ''' </summary>
    Public Sub ReadData() Implements IMonitoringResult.ReadData
        ' The list is cleared and the flag reset first, so a missing class ends with an empty list
        ' and IsRead False.
        listFire.Clear()
        bIsRead = False
        If ClassFire Is Nothing Then Return
        Dim cur As IFeatureCursor = ClassFire.Search(Nothing, False)
        Dim fea As IFeature = cur.NextFeature
        Do Until fea Is Nothing
            Dim f As IFire = New FireClass
            f.ReadFeature(fea)
            f.VerifyLatLon()
            ' The first fire sets both bounds; later fires only widen them. For fires dated days
            ' 3, 1 and 5, the result is begin = day 1 and end = day 5.
            If listFire.Count = 0 OrElse f.FireDate < dtBegin Then dtBegin = f.FireDate
            If listFire.Count = 0 OrElse f.FireDate > dtEnd Then dtEnd = f.FireDate
            listFire.Add(f)
            fea = cur.NextFeature
        Loop
        ' The cursor is released once the loop reaches the end of the features.
        System.Runtime.InteropServices.Marshal.FinalReleaseComObject(cur)
        bIsRead = True
    End Sub
End Class
