Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Display
Imports ESRI.ArcGIS.Analyst3D
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.ArcScene
Imports ESRI.ArcGIS.ArcGlobe
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.GlobeCore

Imports TELRATRA.WildFire.Desktop.Interface

''' <summary>
''' This class connects the wildfire module to ArcMap, ArcScene or ArcGlobe. It finds layers on the
''' current map or scene, adds result layers to the fire group layer, styles them, and moves the
''' view.
''' </summary>
Public Class GISClass
    Implements IGIS
    ''' <summary>Приложение ArcGIS</summary>
    ''' <remarks></remarks>
    Private esriApplication As ESRI.ArcGIS.Framework.IApplication
    ''' <summary>Тип текущего ГИС-приложения</summary>
    ''' <remarks></remarks>
    Private hdTypeGIS As TELRATRA.WildFire.Desktop.Interface.ETypeGIS
    ''' <summary>Пространственная ссылка - проекция WGS 1984 World Mercator (meters)</summary>
    ''' <remarks></remarks>
    Private esriSRWGS As ISpatialReference

    ''' <summary>Процедура задания свойства для указывания текущего ГИС-приложения</summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property Application() As ESRI.ArcGIS.Framework.IApplication Implements TELRATRA.WildFire.Desktop.Interface.IGIS.Application
        Get
            Return esriApplication
        End Get
        Set(ByVal value As ESRI.ArcGIS.Framework.IApplication)
            esriApplication = value
            ' The checks run in order, and the last matching interface wins. If none matches,
            ' hdTypeGIS keeps its previous value.
            If TypeOf (value) Is ESRI.ArcGIS.ArcScene.ISxApplication Then hdTypeGIS = ETypeGIS.ArcScene
            If TypeOf (value) Is ESRI.ArcGIS.ArcGlobe.IGMxApplication Then hdTypeGIS = ETypeGIS.ArcGlobe
            If TypeOf (value) Is ESRI.ArcGIS.ArcMapUI.IMxApplication Then hdTypeGIS = ETypeGIS.ArcMap
            'Проверка доступа к карте
            DefineApplicationMap()
        End Set
    End Property

    ''' <summary>Свойство, указывающее на текущее ГИС-приложение</summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property TypeGIS() As TELRATRA.WildFire.Desktop.Interface.ETypeGIS Implements TELRATRA.WildFire.Desktop.Interface.IGIS.TypeGIS
        Get
            Return hdTypeGIS
        End Get
    End Property

    ''' <summary>Свойство, опредеделяющее пространственную ссылку карты в единицах измерения, пригодных для расчета пожарной обстановки</summary>
    ''' <remarks></remarks>
    Public ReadOnly Property srMeter() As ESRI.ArcGIS.Geometry.ISpatialReference Implements TELRATRA.WildFire.Desktop.Interface.IGIS.srMeter
        Get
            Dim pSR As ISpatialReference = Me.DefineApplicationMap().SpatialReference
            ' When the map has no coordinate system or a geographic one, the World Mercator
            ' reference is returned instead, so distances can be computed in metres.
            If pSR Is Nothing Then Return Me.SRWGS                          'Если система координат не определена, то пересчет расстояний будет относительно системы WGS84
            If TypeOf (pSR) Is IGeographicCoordinateSystem Then Return Me.SRWGS 'Если система координат карты географическая, то пересчет относительно системы WGS84
            If TypeOf (pSR) Is IProjectedCoordinateSystem Then                    'Если система координат карты проецированная, то она и используется
                Return pSR
            End If
            ' Any other kind of spatial reference also falls back to World Mercator.
            Return Me.SRWGS
        End Get
    End Property

    ''' <summary>Процедура определения слоев (основных объектов: точечные, линейные или площадные)</summary>
    ''' <param name="IsArea"></param>
    ''' <param name="IsLine"></param>
    ''' <param name="IsPoint"></param>
    ''' <param name="IsSelect"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DefineLayers(ByVal IsArea As Boolean, ByVal IsLine As Boolean, ByVal IsPoint As Boolean, ByVal IsSelect As Boolean) As List(Of IFeatureLayer) Implements TELRATRA.WildFire.Desktop.Interface.IGIS.DefineLayers
        Dim lstPoints As List(Of IFeatureLayer) = Nothing
        Dim pMap As IMap = Me.DefineApplicationMap()                                                        'Карта
        If pMap Is Nothing Then Return Nothing
        Dim pMapLayers As IMapLayers = pMap
        Dim pUid As New UID
        pUid.Value = "{40A9E885-5533-11d0-98BE-00805F7CED21}"
        'Для указания на слои типа Feature, т.е. для векторных слоев
        Dim pEnumLayers As IEnumLayer = pMapLayers.Layers(pUid, True)
        Dim pLayer As IFeatureLayer = pEnumLayers.Next()
        Dim pClass As IFeatureClass = Nothing
        Dim bCheck As Boolean
        Do While pLayer Is Nothing = False
            bCheck = False
            ' The checks run in sequence, and each one runs only if the previous one passed. A
            ' layer without a feature class is never asked for its spatial reference or shape
            ' type.
            If pLayer.FeatureClass Is Nothing = False Then bCheck = True        'доступ к таблице слоя
            If bCheck = True Then                                               'наличие пространственной ссылки
                pClass = pLayer.FeatureClass
                bCheck = (CType(pClass, IGeoDataset).SpatialReference Is Nothing = False)
            End If
            If bCheck = True Then                                               'проверка структуры данных
                pClass = pLayer.FeatureClass
                bCheck = (IsArea And pClass.ShapeType = ESRI.ArcGIS.Geometry.esriGeometryType.esriGeometryPolygon) Or _
                            (IsLine And pClass.ShapeType = ESRI.ArcGIS.Geometry.esriGeometryType.esriGeometryPolyline) Or _
                            (IsPoint And pClass.ShapeType = ESRI.ArcGIS.Geometry.esriGeometryType.esriGeometryPoint)
            End If
            ' Layers whose feature class has no features are left out.
            If bCheck = True Then bCheck = pClass.FeatureCount(Nothing) > 0     'существование объектов
            ' When IsSelect is set, only layers with at least one selected feature are kept.
            If bCheck = True And IsSelect = True Then
                bCheck = CType(pLayer, IFeatureSelection).SelectionSet.Count > 0
            End If
            If bCheck = True Then
                If lstPoints Is Nothing Then lstPoints = New List(Of IFeatureLayer)
                lstPoints.Add(pLayer)
            End If
            pLayer = pEnumLayers.Next()
        Loop
        ' The result is Nothing, not an empty list, when there is no map or no layer matches.
        ' Callers must test for Nothing.
        Return lstPoints
    End Function

    ''' <summary>Процедура определения растров</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DefineRasters() As System.Collections.Generic.List(Of ESRI.ArcGIS.Carto.IRasterLayer) Implements TELRATRA.WildFire.Desktop.Interface.IGIS.DefineRasters
        Dim lstRaster As List(Of IRasterLayer) = Nothing
        Dim pMap As IMap = Me.DefineApplicationMap()                                                        'Карта
        If pMap Is Nothing Then Return Nothing
        Dim lstLayers As List(Of IRasterLayer) = Nothing
        Dim pMapLayers As IMapLayers = pMap
        Dim pUid As New UID
        pUid.Value = "{D02371C7-35F7-11D2-B1F2-00C04F8EDEFF}"
        'Для указания на слои типа Raster, т.е. для растровых слоев
        Dim pEnumLayers As IEnumLayer = pMapLayers.Layers(pUid, True)
        Dim pLayer As IRasterLayer = pEnumLayers.Next()
        Do While pLayer Is Nothing = False
            If lstLayers Is Nothing Then lstLayers = New List(Of IRasterLayer)
            lstLayers.Add(pLayer)
            pLayer = pEnumLayers.Next()
        Loop
        ' The result is Nothing when there is no map or no raster layer. Nested raster layers are
        ' included.
        Return lstLayers
    End Function

    ''' <summary>Процедура считывания выделенных графических объектов</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DefineGraphic(ByVal IsArea As Boolean, ByVal IsLine As Boolean, ByVal IsPoint As Boolean) As ESRI.ArcGIS.Geometry.IGeometry Implements TELRATRA.WildFire.Desktop.Interface.IGIS.DefineGraphic
        Dim pGeo As IGeometry = Nothing
        Dim pMap As IMap = Me.DefineApplicationMap()                                                        'Карта
        If pMap Is Nothing Then Return Nothing
        Dim pGraphics As IGraphicsContainerSelect = pMap.ActiveGraphicsLayer
        'Определяем одиночный объект геометрии из выделенных графических объектов
        If pGraphics.ElementSelectionCount = 0 Then Return Nothing
        Dim pElement As IElement = pGraphics.SelectedElement(0)
        Dim pGeoT As IGeometry = pElement.Geometry
        ' If the element's type was not requested, the result is Nothing. Each later check runs
        ' only while pGeo is still Nothing.
        If IsPoint = True AndAlso TypeOf (pGeoT) Is IPoint Then pGeo = pGeoT
        If IsLine = True AndAlso pGeo Is Nothing AndAlso TypeOf (pGeoT) Is IPolyline Then pGeo = pGeoT
        If IsArea = True AndAlso pGeo Is Nothing AndAlso TypeOf (pGeoT) Is IPolygon Then pGeo = pGeoT
        Return pGeo
    End Function

    ''' <summary>Процедура проверки слоя на соответствие информации о пожаре</summary>
    ''' <param name="lay"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsMonitoringLayer(ByVal lay As ESRI.ArcGIS.Carto.IFeatureLayer) As Boolean Implements TELRATRA.WildFire.Desktop.Interface.IGIS.IsMonitoringLayer
        ' Any shape other than point or polygon falls through and returns False through this
        ' default.
        IsMonitoringLayer = False
        If lay.FeatureClass Is Nothing Then Return False
        If lay.FeatureClass.ShapeType = ESRI.ArcGIS.Geometry.esriGeometryType.esriGeometryPoint Or lay.FeatureClass.ShapeType = ESRI.ArcGIS.Geometry.esriGeometryType.esriGeometryPolygon Then
            Dim pFields As IFields = lay.FeatureClass.Fields                                            'Поля точек пожаров
            ' All five fields must be present. A single missing field rejects the layer.
            Dim strFields() As String = {"FireNumber", "Latitude", "Longitude", "FireDate", "Source"}   'Список полей
            For Each strField As String In strFields
                If pFields.FindField(strField) = -1 Then Return False
            Next
            Return True
        End If
    End Function

    ''' <summary>Процедура проверки слоя на соответствие информации о зоне пожара</summary>
    ''' <param name="lay"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsForecastLayer(ByVal lay As ESRI.ArcGIS.Carto.IFeatureLayer) As Boolean Implements TELRATRA.WildFire.Desktop.Interface.IGIS.IsForecastLayer
        IsForecastLayer = False
        If lay.FeatureClass Is Nothing Then Return False
        If lay.FeatureClass.ShapeType = ESRI.ArcGIS.Geometry.esriGeometryType.esriGeometryPolygon Then
            Dim pFields As IFields = lay.FeatureClass.Fields                                            'Поля зоны пожара
            ' Only polygon layers that have all three fields count as forecast layers. The
            ' ZoneArea field used for labels is not checked here.
            Dim strFields() As String = {"FireID", "DateZone", "TotalHours"}                                                       'Список полей
            For Each strField As String In strFields
                If pFields.FindField(strField) = -1 Then Return False
            Next
            Return True
        End If
    End Function

    ''' <summary>Процедура определения слоев с точками пожаров</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DefineMonitoringLayers() As System.Collections.Generic.List(Of ESRI.ArcGIS.Carto.IFeatureLayer) Implements TELRATRA.WildFire.Desktop.Interface.IGIS.DefineMonitoringLayers
        Dim lstPoints As List(Of IFeatureLayer) = Nothing
        ' Point and polygon layers are collected here because IsMonitoringLayer accepts both shape
        ' types.
        Dim lstLayers As List(Of IFeatureLayer) = Me.DefineLayers(True, False, True, False)
        If lstLayers Is Nothing Then Return Nothing
        Dim i As Integer
        i = 0
        ' The index advances only when the layer is kept. RemoveAt shifts the next layer into
        ' position i.
        Do While i < lstLayers.Count
            If Me.IsMonitoringLayer(lstLayers(i)) = True Then
                i = i + 1
            Else
                lstLayers.RemoveAt(i)
            End If
        Loop
        ' If every layer is removed, this returns an empty list, not Nothing.
        Return lstLayers
    End Function

    ''' <summary>Процедура определения слоев с результатами расчетов</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DefineForecastLayers() As System.Collections.Generic.List(Of ESRI.ArcGIS.Carto.IFeatureLayer) Implements TELRATRA.WildFire.Desktop.Interface.IGIS.DefineForecastLayers
        Dim lstPoints As List(Of IFeatureLayer) = Nothing
        Dim lstLayers As List(Of IFeatureLayer) = Me.DefineLayers(True, False, False, False)
        If lstLayers Is Nothing Then Return Nothing
        Dim i As Integer
        i = 0
        Do While i < lstLayers.Count
            If Me.IsForecastLayer(lstLayers(i)) = True Then
                i = i + 1
            Else
                lstLayers.RemoveAt(i)
            End If
        Loop
        Return lstLayers
    End Function

    ''' <summary>Процедура обновления слоя в активном состоянии</summary>
    ''' <param name="lay"></param>
    ''' <remarks></remarks>
    Public Sub Refresh(ByVal lay As ESRI.ArcGIS.Carto.ILayer) Implements TELRATRA.WildFire.Desktop.Interface.IGIS.Refresh
        Dim pAV As IActiveView
        Select Case Me.TypeGIS
            Case ETypeGIS.ArcMap
                Dim pMXD As IMxDocument = Me.Application.Document                               ' Текущий документ
                pMXD.UpdateContents()
                ' Without a layer, the whole view is redrawn. With a layer, only its geography
                ' phase is invalidated.
                If lay Is Nothing Then
                    pMXD.ActiveView.Refresh()
                Else
                    pMXD.ActiveView.PartialRefresh(esriViewDrawPhase.esriViewGeography, lay, Nothing)
                End If
            Case ETypeGIS.ArcGlobe
                Dim pMXD As IGMxDocument = Me.Application.Document                              ' Текущий документ
                Dim pGlobe As IGlobe
                Dim i As Integer
                pMXD.UpdateContents()
                ' Every contents view is refreshed before the globe viewers, so the table of
                ' contents shows the new layer.
                For i = 0 To pMXD.ContentsViewCount - 1
                    pMXD.ContentsView(i).Refresh(Nothing)
                Next
                pGlobe = pMXD.Scene
                pGlobe.GlobeDisplay.RefreshViewers()
                'Обновление глобуса
                pAV = pGlobe
                pAV.Refresh()
            Case ETypeGIS.ArcScene
                Dim pMXD As ISxDocument = Me.Application.Document                              ' Текущий документ
                pMXD.UpdateContents()
                pAV = pMXD.Scene
                pAV.Refresh()
        End Select
        ' DoEvents lets the window repaint before control returns to the caller.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>Процедура представления слоя с результатами мониторинга</summary>
    ''' <param name="mr">Класс сведений мониторинга обстановки</param>
    ''' <remarks>Общие описательные данные местности</remarks>
    Public Sub ShowMonitoring(ByVal mr As TELRATRA.WildFire.Desktop.Interface.IMonitoringResult) Implements TELRATRA.WildFire.Desktop.Interface.IGIS.ShowMonitoring
        'Слой пожаров
        Dim layGroup As IGroupLayer = FindGroupLayer("Пожары")
        ' The group is matched by exact name. Each call adds a new layer to it, so repeated calls
        ' add more layers.
        If layGroup Is Nothing Then layGroup = CreateGroupLayer("Пожары")           'Слой пожаров изначально  должен присутствовать
        'Фотографии местности
        Dim layPhoto As IFeatureLayer
        If mr.IsPoint = True Then
            layPhoto = CreatePointLayer(mr, layGroup)                               'Слой точек
        Else
            layPhoto = CreatePolygonLayer(mr, layGroup)                             'Слой полигонов
        End If
        ' The symbol style is 1 (simple symbol), and label style 1 turns labels off.
        StyleMonitoring(layPhoto, 1, 1)
        Me.Refresh(layGroup)
    End Sub

    ''' <summary>Процедура представления слоя с результатами расчетов</summary>
    ''' <param name="fr">Класс сведений расчета обстановки</param>
    ''' <param name="AddState">Признак представление в состоянии: абс - без состояний, True - с состояниями</param>
    ''' <remarks></remarks>
    Public Sub ShowFire(ByVal fr As TELRATRA.WildFire.Desktop.Interface.IFireResult, ByVal AddState As Boolean) Implements TELRATRA.WildFire.Desktop.Interface.IGIS.ShowFire
        'Слой пожаров
        Dim layGroup As IGroupLayer = FindGroupLayer("Пожары")
        If layGroup Is Nothing Then layGroup = CreateGroupLayer("Пожары")                   'Слой пожаров изначально должен присутствовать
        Dim layZone As IFeatureLayer = Me.CreateZoneLayer(fr, layGroup)                     'Слой зоны пожара
        ' AddState selects the State-based renderer (-1). Otherwise a single hollow red polygon
        ' symbol is used.
        If AddState = True Then
            Me.StyleFire(layZone, -1, 1)
        Else
            Me.StyleFire(layZone, 1, 1)
        End If
        Me.Refresh(layGroup)
    End Sub

    ''' <summary>Процедура представления точек пожара в общем списке</summary>
    ''' <param name="fLay">Класс слоя</param>
    ''' <param name="styleSymbol">Определитель символа</param>
    ''' <param name="styleLabel">Определитель подписи</param>
    ''' <remarks></remarks>
    Public Sub StyleMonitoring(ByVal fLay As ESRI.ArcGIS.Carto.IFeatureLayer, ByVal styleSymbol As Short, ByVal styleLabel As Short) Implements TELRATRA.WildFire.Desktop.Interface.IGIS.StyleMonitoring
        If fLay Is Nothing Then Exit Sub
        'Обработка символа в зависимости от геометрии
        If fLay.FeatureClass.ShapeType = ESRI.ArcGIS.Geometry.esriGeometryType.esriGeometryPoint Then
            ' For point layers styles 1 to 3 apply. For polygon layers only 1 and 3 change the
            ' renderer. Any other value keeps the current renderer.
            Select Case styleSymbol
                Case 1
                    MonitoringSymbolSimplePoint(fLay)               'Точечный объект
                Case 2
                    MonitoringSymbolSimplePicture(fLay)               'Изображение фотографии
                Case 3
                    MonitoringSymbolSemaphor(fLay, "FireDate", "Дата пожара")       'Семафорное представление времени
            End Select
        Else
            Select Case styleSymbol
                Case 1
                    MonitoringSymbolSimplePolygon(fLay)                         'Поверхностный объект
                Case 3
                    MonitoringSymbolSemaphor(fLay, "FireDate", "Дата пожара")       'Семафорное представление времени
            End Select
        End If
        ' Label values other than 1 and 2 leave the current label settings unchanged.
        Select Case styleLabel
            Case 1
                LayerLabelNo(fLay)
            Case 2
                LayerLabelField(fLay, "[FireDate]")
        End Select
        Me.Refresh(fLay)
    End Sub

    ''' <summary>Процедура представления зоны пожара в общем списке</summary>
    ''' <param name="fLay">Класс слоя</param>
    ''' <param name="styleSymbol">Определитель символа</param>
    ''' <param name="styleLabel">Определитель подписи</param>
    ''' <remarks>Процедуры присвоения стиля основаны на сведениях из модуля Пожары</remarks>
    Public Sub StyleFire(ByVal fLay As ESRI.ArcGIS.Carto.IFeatureLayer, ByVal styleSymbol As Short, ByVal styleLabel As Short) Implements TELRATRA.WildFire.Desktop.Interface.IGIS.StyleFire
        If fLay Is Nothing Then Exit Sub
        'Обработка символа в зависимости от геометрии
        Select Case styleSymbol
            Case -1
                FireSymbolUniqueState(fLay)                                 'Состояние зоны пожара
            Case 1
                FireSymbolSimplePolygon(fLay)                               'Поверхностный объект
            Case 2
                FireSymbolUniqueDate(fLay, True)                            'Время кумулятивное
            Case 3
                FireSymbolUniqueDate(fLay, False)                           'Время некумулятивное
        End Select
        Select Case styleLabel
            Case 1
                LayerLabelNo(fLay)
            Case 2
                ' Each expression names a field in brackets. That field must exist on the layer
                ' for the label to show a value.
                LayerLabelField(fLay, "[DateZone]")
            Case 3
                LayerLabelField(fLay, "[TotalHours]")
            Case 4
                LayerLabelField(fLay, "[ZoneArea]")

        End Select
        Me.Refresh(fLay)
    End Sub

    ''' <summary>Процедура приближения карты к указанному объекту. объект должен соответствовать пространственной ссылке пяти метрах</summary>
    ''' <param name="env">Класс экстента</param>
    ''' <remarks>Процедура применяется для отображения всей площадки размером 4,5*4,5 м</remarks>
    Public Sub ZoomExtent(ByVal env As ESRI.ArcGIS.Geometry.IEnvelope) Implements TELRATRA.WildFire.Desktop.Interface.IGIS.ZoomExtent
        Dim pAV As IActiveView = Me.DefineApplicationMap
        If pAV Is Nothing Then Exit Sub
        ' Expand changes the caller's envelope itself. With True, the factors are relative: a 100
        ' m by 60 m envelope becomes 110 m by 66 m around the same centre.
        env.Expand(1.1, 1.1, True)                                                      'Расширение масштаба добавление 5% на каждую сторону
        ' The active view is passed where a map is expected. This works only because the object
        ' from DefineApplicationMap implements both interfaces.
        pAV.Extent = Me.GetExtentSRMap(pAV, env)                                        'Отображение объекта
        Me.Refresh(Nothing)
    End Sub


    ''' <summary>Процедура сдвигает карту на размер выделенного объекта</summary>
    ''' <param name="env">Класс экстента</param>
    ''' <remarks>Процедура применяется для отображения текщей площадки очага возгорания размером 4,5*4,5 м</remarks>
    Public Sub PanExtent(ByVal env As ESRI.ArcGIS.Geometry.IEnvelope) Implements TELRATRA.WildFire.Desktop.Interface.IGIS.PanExtent
        Dim pAV As IActiveView = Me.DefineApplicationMap
        If pAV Is Nothing Then Exit Sub
        Dim pPoint As IPoint = CType(env, IArea).Centroid
        Dim pEnvTmp As IEnvelope = pAV.Extent                                           'Определяем текущий экстент
        ' Project changes the centroid point in place to the view's spatial reference. Without
        ' this, CenterAt would mix coordinates from two systems.
        pPoint.Project(pEnvTmp.SpatialReference)                                        'Точка в пространственной ссылке должна быть приведена к пространственной ссылке выходного объекта
        ' CenterAt keeps the width and height of the current extent, so the scale does not change.
        pEnvTmp.CenterAt(pPoint)                                                        'Сдвигаем центр карты
        pAV.Extent = pEnvTmp                                                            'Отображение объекта
        Me.Refresh(Nothing)
    End Sub

    ''' <summary>Свойство, опредеделяющее пространственную ссылку WGS84</summary>
    ''' <remarks></remarks>
    Protected ReadOnly Property SRWGS() As ESRI.ArcGIS.Geometry.ISpatialReference
        Get
            ' The reference is created on first use and then cached for the lifetime of this
            ' object.
            If esriSRWGS Is Nothing Then
                Dim pSRF As ISpatialReferenceFactory = New SpatialReferenceEnvironmentClass
                esriSRWGS = pSRF.CreateProjectedCoordinateSystem(3395)          'WGS 1984 World Mercator
            End If
            Return esriSRWGS
        End Get

    End Property

    ''' <summary>Функция приведения экстента к пространственной ссылке карты</summary>
    ''' <param name="map">Класс карты</param>
    ''' <param name="env">Класс экстэнта</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetExtentSRMap(ByVal map As IMap, ByVal env As ESRI.ArcGIS.Geometry.IEnvelope) As ESRI.ArcGIS.Geometry.IEnvelope
        GetExtentSRMap = Nothing
        ' A map without a spatial reference takes the envelope unchanged.
        If map.SpatialReference Is Nothing Then Return env                              'Карта вне системы координат
        'Сравниваем наименования
        If map.SpatialReference.Name <> env.SpatialReference.Name Then
            GetExtentSRMap = env
            GetExtentSRMap.Project(map.SpatialReference)
        Else
            Return env
        End If
    End Function

    ''' <summary>Функция определения карты для текущей визуализации</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DefineApplicationMap() As ESRI.ArcGIS.Carto.IMap
        ' Only the three known application types give a map. Any other type returns Nothing, and
        ' every caller in this class checks for it.
        Select Case Me.TypeGIS
            Case ETypeGIS.ArcMap
                Dim pMapDocument As IMxDocument = Me.Application.Document
                Return pMapDocument.FocusMap
            Case ETypeGIS.ArcGlobe
                Dim pGlobeDocument As IGMxDocument = Me.Application.Document
                Return pGlobeDocument.Scene
            Case ETypeGIS.ArcScene
                Dim pSceneDocument As ISxDocument = Me.Application.Document
                Return pSceneDocument.Scene
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>Создание общего точечного слоя с фотографииями мест пожаров</summary>
    ''' <param name="mr">Класс мониторинга</param>
    ''' <param name="gLayer">Класс группового слоя</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreatePointLayer(ByVal mr As TELRATRA.WildFire.Desktop.Interface.IMonitoringResult, ByVal gLayer As IGroupLayer) As ESRI.ArcGIS.Carto.IFeatureLayer Implements TELRATRA.WildFire.Desktop.Interface.IGIS.CreatePointLayer
        Dim pFlay As IFeatureLayer = New FeatureLayerClass
        pFlay.FeatureClass = mr.ClassFire
        pFlay.Name = mr.Name
        ' The result object keeps a reference to the new layer. The layer is added to the given
        ' group, not to the map root.
        mr.LayerFire = pFlay
        gLayer.Add(pFlay)
        Return pFlay
    End Function

    ''' <summary>Создание общего площадного слоя с фотографиями мест пожаров</summary>
    ''' <param name="mr">Класс мониторинга</param>
    ''' <param name="gLayer">Класс группового слоя</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreatePolygonLayer(ByVal mr As IMonitoringResult, ByVal gLayer As IGroupLayer) As ESRI.ArcGIS.Carto.IFeatureLayer Implements TELRATRA.WildFire.Desktop.Interface.IGIS.CreatePolygonLayer
        Dim pFlay As IFeatureLayer = New FeatureLayerClass
        pFlay.FeatureClass = mr.ClassFire
        pFlay.Name = mr.Name
        mr.LayerFire = pFlay
        gLayer.Add(pFlay)
        Return pFlay
    End Function

    ''' <summary>Создание слоя с состоянием зоны пожара</summary>
    ''' <param name="fr">Класс пожара</param>
    ''' <param name="gLayer">Класс группового слоя</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateZoneLayer(ByVal fr As TELRATRA.WildFire.Desktop.Interface.IFireResult, ByVal gLayer As IGroupLayer) As ESRI.ArcGIS.Carto.IFeatureLayer Implements TELRATRA.WildFire.Desktop.Interface.IGIS.CreateZoneLayer
        Dim pFlay As IFeatureLayer = New FeatureLayerClass
        pFlay.FeatureClass = fr.ClassZone
        pFlay.Name = fr.Name
        ' The result object keeps a reference to the new zone layer.
        fr.LayerZone = pFlay
        gLayer.Add(pFlay)
        Return pFlay
    End Function


    ''' <summary>Функция определения группового слоя по имени</summary>
    ''' <param name="nameLayer">Наименование слоя</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FindGroupLayer(ByVal nameLayer As String) As IGroupLayer
        ' The search is recursive, so the first group layer with this name in traversal order is
        ' returned, even if it is nested.
        FindGroupLayer = Nothing
        Dim pLayer As ILayer                                                                'Обращение к слоям
        Dim pEnuLayer As IEnumLayer                                                         'Обращение к слоям
        Dim pMap As IMap = Me.DefineApplicationMap                                          'Определяем карту
        If pMap Is Nothing Then Exit Function                                               'Карта отсутствует
        Dim pMapLayers As IMapLayers = pMap                                                 'Приводим карту к коллекции элементов
        Dim pUid As New UID                                                                 'Задаем идентификатор
        pUid.Value = "{EDAD6644-1810-11D1-86AE-0000F8751720}"                               'Для указания на групповой слой
        pEnuLayer = pMapLayers.Layers(pUid, True)                                           'Задаем расширенный классификатор для обращения к коллекции слоев
        pLayer = pEnuLayer.Next                                                             'Проходимся по первому слою
        Do While pLayer Is Nothing = False                                                  'проходимся по слоям
            If pLayer.Name = nameLayer Then
                Return pLayer                                                               'Нашли искомый групповой слой
            End If
            pLayer = pEnuLayer.Next                                                         'Проходимся по очередному слою
        Loop
    End Function

    ''' <summary>Функция создания динамической группы</summary>
    ''' <param name="nameLayer">Наименование слоя</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateGroupLayer(ByVal nameLayer As String) As ESRI.ArcGIS.Carto.IGroupLayer
        Dim pGLayer As New GroupLayer                                               'Создание объекта групповой слой
        pGLayer.Name = nameLayer                                                    'Задаем имя слою
        Dim pMap As IMap = Me.DefineApplicationMap                                  'Определяем карту
        ' If there is no map, the group layer is still returned but is not on any map.
        If pMap Is Nothing = False Then pMap.AddLayer(pGLayer)                      'Добавляем групповой слой
        Return pGLayer
    End Function

    ''' <summary>Процедура формирования слоя с пожаром (с визуализацией состояния)</summary>
    ''' <param name="fr">Класс пожар</param>
    ''' <param name="layFire">Класс слоя с пожаром</param>
    ''' <param name="AddState">Признак представление в состоянии: абс - без состояний, True - с состояниями</param>
    ''' <remarks></remarks>
    Private Sub PresentFireLayer(ByVal fr As TELRATRA.WildFire.Desktop.Interface.IFireResult, ByVal layFire As ESRI.ArcGIS.Carto.IFeatureLayer, ByVal AddState As Boolean)
        If AddState = True Then
            PresentFireLayer_SymbolUnique(layFire)
        Else
            PresentFireLayer_SymbolSimple(layFire)
        End If
        ' Transparency is set through ILayerEffects and is given in percent.
        DirectCast(layFire, ESRI.ArcGIS.Carto.ILayerEffects).Transparency = 20                  'Задаем времени функции прозрачности
        'Описание слоя
        PresentFireLayer_Description(fr, layFire)                                               'Задаем описание слоя
        'Характеристика времени
        PresentFireLayer_Time(layFire, AddState)                                                'Задаем время
    End Sub

    ''' <summary>Процедура формирования слоя с пожаром в виде простого символа</summary>
    ''' <param name="layFire">Класс слоя с пожаром</param>
    ''' <remarks></remarks>
    Private Sub PresentFireLayer_SymbolSimple(ByVal layFire As ESRI.ArcGIS.Carto.IFeatureLayer)
        ' This casts the layer's current renderer, so the layer must already have a simple
        ' renderer. Its symbol is replaced, and the renderer is assigned back.
        Dim pSRendererFireRed As ESRI.ArcGIS.Carto.ISimpleRenderer = CType(layFire, IGeoFeatureLayer).Renderer        'Создаем рендерер для передаеваемого слоя
        'Начальный слой красный
        pSRendererFireRed.Symbol = Symbol_SimpleFillOutline(255, 80, 80, 255, 0, 0)
        CType(layFire, IGeoFeatureLayer).Renderer = pSRendererFireRed                                                   'Распределяем рендерер по слою
    End Sub

    ''' <summary>Процедура формирования слоя с пожаром в виде уникального значения с сотсоянием</summary>
    ''' <param name="layFire">Класс слоя с пожаром</param>
    ''' <remarks></remarks>
    Private Sub PresentFireLayer_SymbolUnique(ByVal layFire As ESRI.ArcGIS.Carto.IFeatureLayer)
        Dim pRen As IUniqueValueRenderer = New UniqueValueRenderer
        Dim pFill As ISimpleFillSymbol = New SimpleFillSymbol              'Заполнение символа
        pFill.Style = esriSimpleFillStyle.esriSFSSolid
        pFill.Outline.Width = 0.1                  'Точки ориентиров по умолчанию, не быть отражены на карте
        pRen.FieldCount = 1
        pRen.Field(0) = "State"
        pRen.DefaultSymbol = pFill
        ' With the default symbol off, features whose State is not "1", "2" or "3" are not drawn.
        pRen.UseDefaultSymbol = False
        'Подготавливаем значения
        Dim strState() As String = {"нагревается", "горит", "сгорело"}                            'Состояния
        Dim intColors() As Integer = {255, 255, 0, 255, 0, 0, 0, 0, 0}                  'Цвета
        Dim i As Integer
        Dim j As Integer
        Dim pFillF As ISimpleFillSymbol
        For i = 1 To 3
            ' j is the start of each RGB triplet in intColors. Example: i = 2 gives j = 3 and the
            ' colour (255, 0, 0) for the value "2".
            j = (i - 1) * 3
            pFillF = Symbol_SimpleFill(intColors(j), intColors(j + 1), intColors(j + 2))
            pRen.AddValue(CStr(i), "Состояние", pFillF)         'Добавление символа с состоянием
            pRen.Label(CStr(i)) = strState(i - 1)               'Добавление подписи с состоянием
            pRen.Symbol(CStr(i)) = pFillF                       'Добавление символа с состоянием
        Next
        CType(layFire, IGeoFeatureLayer).Renderer = pRen        'Распределение рендером элементов
    End Sub

    ''' <summary>Процедура обработки временных характеристик</summary>
    ''' <param name="layFire">Класс слоя с пожаров</param>
    ''' <param name="AddState">Признак представление в состоянии: абс - без состояний, True - с состояниями</param>
    ''' <remarks></remarks>
    Private Sub PresentFireLayer_Time(ByVal layFire As ESRI.ArcGIS.Carto.ITimeDataDisplay, ByVal AddState As Boolean)
        ' The layer must support time data. The interval is one hour.
        DirectCast(layFire, ESRI.ArcGIS.Carto.ITimeData).UseTime = True
        layFire.TimeInterval = 1
        layFire.TimeIntervalUnits = esriTimeUnits.esriTimeUnitsHours
        ' With states shown, each time step draws only its own zone. Without states, zones
        ' accumulate over time.
        layFire.TimeDataCumulative = Not AddState               'Цвет меняется от цвета начальной зоны пожара до величины текущей зоны пожара
    End Sub

    ''' <summary>Процедура задания описательных характеристик слоя (модель расчета)</summary>
    ''' <param name="fr">Класс результатов пожара</param>
    ''' <param name="layFire">Класс слоя с пожаров</param>
    ''' <remarks></remarks>
    Private Sub PresentFireLayer_Description(ByVal fr As TELRATRA.WildFire.Desktop.Interface.IFireResult, ByVal layFire As ESRI.ArcGIS.Carto.ILayerGeneralProperties)
        ' The text depends on fr.Model. An empty model still produces the prefix.
        layFire.LayerDescription = "Расчеты проведены на основе методики: " & fr.Model            'Задаем описание слоя
    End Sub

    ''' <summary>Функция формирования простого символа заливки</summary>
    ''' <param name="r">Красный</param>
    ''' <param name="g">Зеленый</param>
    ''' <param name="b">Синий</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Symbol_SimpleFill(ByVal r As Integer, ByVal g As Integer, ByVal b As Integer) As ESRI.ArcGIS.Display.ISymbol
        Dim pRGB As IRgbColor = New RgbColor                                                  'Для задания цвета символа
        pRGB.Red = r
        pRGB.Green = g
        pRGB.Blue = b
        Dim pFill As ISimpleFillSymbol = New SimpleFillSymbol               'Заполнение символа
        pFill.Color = pRGB
        pFill.Style = esriSimpleFillStyle.esriSFSSolid
        Dim pSLineTemp As ILineSymbol = New SimpleLineSymbol
        ' A zero-width outline means polygon borders are not drawn.
        pSLineTemp.Width = 0                                                'Точки ориентиров по умолчанию, не быть отражены на карте
        pFill.Outline = pSLineTemp
        Return pFill
    End Function

    ''' <summary>Процедура создания простого символа с контуром</summary>
    ''' <param name="rF">Красный заливки</param>
    ''' <param name="gF">Зеленый заливки</param>
    ''' <param name="bF">Синий заливки</param>
    ''' <param name="rO">Красный контура</param>
    ''' <param name="gO">Зеленый контура</param>
    ''' <param name="bO">Синий контура</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Symbol_SimpleFillOutline(ByVal rF As Integer, ByVal gF As Integer, ByVal bF As Integer, ByVal rO As Integer, ByVal gO As Integer, ByVal bO As Integer) As ESRI.ArcGIS.Display.ISymbol
        Dim pRGB As IRgbColor = New RgbColor                                                   'Для задания цвета символа
        pRGB.Red = rF
        pRGB.Green = gF
        pRGB.Blue = bF
        Dim pFSymb As IFillSymbol = New SimpleFillSymbol                                                    'Заполнение символа
        pFSymb.Color = pRGB
        Dim pRGBO As IRgbColor = New RgbColor                                                   'Для задания цвета символа
        pRGBO.Red = rO
        pRGBO.Green = gO
        pRGBO.Blue = bO
        Dim pSLineTemp As ILineSymbol = New SimpleLineSymbol
        pSLineTemp.Color = pRGBO
        ' The outline is 0.5 wide. Symbol_SimplePolygon uses 0.3.
        pSLineTemp.Width = 0.5                                                                              'Ширина контура
        pFSymb.Outline = pSLineTemp
        Return pFSymb
    End Function

    ''' <summary>Задание слою символа в виде простого контура</summary>
    ''' <param name="lay">Слой</param>
    ''' <remarks>Процедура изменяет символ</remarks>
    Private Sub MonitoringSymbolSimplePoint(ByVal lay As ESRI.ArcGIS.Carto.IGeoFeatureLayer)
        Dim pSRenderer As ESRI.ArcGIS.Carto.ISimpleRenderer = New ESRI.ArcGIS.Carto.SimpleRenderer            'Создаем рендерер для передаеваемогог слоя
        pSRenderer.Symbol = Symbol_SimplePoint(255, 0, 0, 10)                 'точка размером с см
        lay.Renderer = pSRenderer                                                       'Распределяем рендерер по слою
    End Sub

    ''' <summary>Задание слою символа в виде фотографии</summary>
    ''' <param name="lay">Слой</param>
    ''' <remarks>Процедура изменяет символ</remarks>
    Private Sub MonitoringSymbolSimplePicture(ByVal lay As ESRI.ArcGIS.Carto.IGeoFeatureLayer)
        Dim pSRenderer As ESRI.ArcGIS.Carto.ISimpleRenderer = New ESRI.ArcGIS.Carto.SimpleRenderer            'Создаем рендерер для передаеваемогог слоя
        pSRenderer.Symbol = Symbol_SimpleMarker(255, 0, 0, 20)
        lay.Renderer = pSRenderer                                                       'Распределяем рендерер по слою
    End Sub

    ''' <summary>Задание слою символа в виде простого полигона</summary>
    ''' <param name="lay">Слой</param>
    ''' <remarks>Процедура изменяет симво</remarks>
    Private Sub MonitoringSymbolSimplePolygon(ByVal lay As ESRI.ArcGIS.Carto.IGeoFeatureLayer)
        Dim pSRenderer As ESRI.ArcGIS.Carto.ISimpleRenderer = New ESRI.ArcGIS.Carto.SimpleRenderer            'Создаем рендерер для передаеваемогог слоя
        pSRenderer.Symbol = Symbol_SimplePolygon(255, 0, 0, 0, 0, 0)
        lay.Renderer = pSRenderer                                                       'Распределяем рендерер по слою
    End Sub

    ''' <summary>Задание слою символа в виде уникального значения</summary>
    ''' <param name="lay">Слой</param>
    ''' <param name="fldName">Название поля</param>
    ''' <param name="fldAlias">Название подписи</param>
    ''' <remarks>Процедура изменяет символ на семафорное представление времени - от наеньшего к наибольшему</remarks>
    Private Sub MonitoringSymbolSemaphor(ByVal lay As ESRI.ArcGIS.Carto.IGeoFeatureLayer, ByVal fldName As String, ByVal fldAlias As String)
        Dim pRen As IUniqueValueRenderer = New UniqueValueRenderer                'Задаем рендерер
        pRen.FieldCount = 1                                                         'Учитываем одно поле
        pRen.Field(0) = fldName                                                     'Задаем начальное поле
        pRen.DefaultSymbol = Symbol_SimplePoint(255, 255, 255, 8)                                 'Задаем символ (белая точка)
        pRen.UseDefaultSymbol = False                                               'Не используем символ по умолчанию
        Dim pColors As IAlgorithmicColorRamp
        Dim pEnumColor As IEnumColors
        Dim pDates As List(Of Date)
        Dim i As Integer
        Dim bCheck As Boolean
        Dim oneDate As Date
        Dim oneColor As Integer                                                                     'Величина одного цвета
        Dim pSMSymb As Object
        Dim strDate As String
        Dim pCur As IFeatureCursor = Nothing
        Dim pFea As IFeature = Nothing
        Try
            pDates = New List(Of Date)
            ' Recycling is off, so each NextFeature returns a separate row object.
            pCur = lay.FeatureClass.Search(Nothing, False)                              'Определяем объекты
            pFea = pCur.NextFeature
            Do While pFea Is Nothing = False                                            'Собираем массив дат
                oneDate = CDate(pFea.Value(pFea.Fields.FindField(fldName)))
                ' Duplicate dates are skipped, so each unique value is added to the renderer only
                ' once.
                bCheck = (pDates.IndexOf(oneDate) = -1)                                     'Дата еще не была указана
                If bCheck = True Then pDates.Add(oneDate)
                pFea = pCur.NextFeature
            Loop
            pDates.Sort()                                                           'Сортируем даты
            For i = 1 To pDates.Count                                               'Цикл по уникальным значениям
                pSMSymb = If(lay.FeatureClass.ShapeType = esriGeometryType.esriGeometryPolygon, Symbol_SimplePolygon(0, 0, 0, 0, 0, 0), Symbol_SimplePoint(0, 0, 0, 12))
                oneDate = pDates(i - 1)
                strDate = Symbol_CorrectDate(oneDate)
                pRen.AddValue(strDate, fldAlias, pSMSymb)             'Добавление символа с датой
                pRen.Label(strDate) = strDate                         'Добавление подписи с датой
                pRen.Symbol(strDate) = pSMSymb                        'Добавление символа с датой
            Next

            pColors = New AlgorithmicColorRamp
            pColors.Size = pRen.ValueCount                                              'Количество цветов
            pColors.FromColor = Symbol_GetColor(0, 255, 0)                                       'Цвет начальной даты
            pColors.ToColor = Symbol_GetColor(255, 0, 0)                                         'Цвет конечной даты
            bCheck = False
            pColors.Algorithm = esriColorRampAlgorithm.esriHSVAlgorithm
            pColors.CreateRamp(bCheck)                                                  'Переход по уникальным значениям
            ' Colours are set only when CreateRamp succeeds. Otherwise all dates keep the black
            ' 12-point marker from the first loop.
            If bCheck = True Then
                pEnumColor = pColors.Colors                                             'Собираем массив переходов
                pEnumColor.Reset()
                For i = 0 To pDates.Count - 1
                    oneDate = pDates(i)
                    strDate = Symbol_CorrectDate(oneDate)
                    pSMSymb = pRen.Symbol(strDate)          'Задаем цвет встроенный в символ
                    ' The colour enumerator is read in the same ascending date order that the ramp
                    ' was built for. Each Next call matches one date.
                    pSMSymb.Color = pEnumColor.Next
                    pRen.Symbol(strDate) = pSMSymb
                Next
            End If
            lay.Renderer = pRen                                                         'Распределяем рендерер по слою
        Finally
            ' After a normal end of the loop pFea is Nothing. It is non-null here only when an
            ' exception stopped the loop. The cursor is always released, so it does not keep the
            ' feature class busy.
            If pFea Is Nothing = False Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(pFea)
            If pCur Is Nothing = False Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(pCur)
        End Try
    End Sub

    ''' <summary>Задание слою символа в виде уникального значения</summary>
    ''' <param name="lay">Слой</param>
    ''' <param name="fldName">Название поля</param>
    ''' <param name="fldAlias">Название подписи</param>
    ''' <remarks>Процедура изменяет символ</remarks>
    Private Sub MonitoringSymbolSemaphor2(ByVal lay As ESRI.ArcGIS.Carto.IGeoFeatureLayer, ByVal fldName As String, ByVal fldAlias As String)
        Dim pRen As IUniqueValueRenderer = New UniqueValueRenderer                'Задаем рендерер
        pRen.FieldCount = 1                                                         'Учитываем одно поле
        pRen.Field(0) = fldName                                                     'Задаем начальное поле
        pRen.DefaultSymbol = Symbol_SimplePoint(255, 255, 255, 8)                                 'Задаем символ (белая точка)
        pRen.UseDefaultSymbol = False                                               'Не используем символ по умолчанию
        Dim pDates As List(Of Date)
        Dim i As Integer
        Dim bCheck As Boolean
        Dim oneDate As Date
        Dim oneColor As Integer                                                                     'Величина одного цвета
        Dim r As Integer
        Dim g As Integer
        Dim b As Integer
        Dim pSymb As ISymbol
        Dim strDate As String
        Dim pCur As IFeatureCursor = Nothing
        Dim pFea As IFeature = Nothing
        Try
            pDates = New List(Of Date)
            pCur = lay.FeatureClass.Search(Nothing, False)                              'Определяем объекты
            pFea = pCur.NextFeature
            Do While pFea Is Nothing = False                                            'Собираем массив дат
                oneDate = CDate(pFea.Value(pFea.Fields.FindField(fldName)))
                bCheck = (pDates.IndexOf(oneDate) = -1)                                     'Дата еще не была указана
                If bCheck = True Then pDates.Add(oneDate)
                pFea = pCur.NextFeature
            Loop
            pDates.Sort()                                                           'Сортируем даты
            For i = 1 To pDates.Count                                               'Цикл по уникальным значениям
                ' Red rises and green falls linearly with the date rank. Example with 4 dates: i =
                ' 1 gives (80, 180, 0) and i = 4 gives (230, 30, 0).
                Dim intPro As Integer = CInt(30 + 200 * i / pDates.Count)
                Dim intPro2 As Integer = CInt(230 - 200 * i / pDates.Count)
                Dim intPro3 As Integer = 0
                pSymb = Symbol_SimplePoint(intPro, intPro2, intPro3, 12)
                oneDate = pDates(i - 1)
                strDate = oneDate.ToString
                If oneDate.Hour = 0 And oneDate.Minute = 0 And oneDate.Second = 0 Then
                    strDate = Left(strDate, strDate.Length - 8)
                End If
                pRen.AddValue(strDate, fldAlias, pSymb)             'Добавление символа с датой
                pRen.Label(strDate) = strDate                         'Добавление подписи с датой
                pRen.Symbol(strDate) = pSymb                        'Добавление символа с датой
            Next
            pRen.ColorScheme = ""
            lay.Renderer = pRen                                                         'Распределяем рендерер по слою
        Finally
            If pFea Is Nothing = False Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(pFea)
            If pCur Is Nothing = False Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(pCur)
        End Try
    End Sub


    ''' <summary>Процедура создания слоя с пожаром в виде символа - простой полигон оранжевого цвета</summary>
    ''' <param name="lay">Слой</param>
    ''' <remarks></remarks>
    Private Sub FireSymbolSimplePolygon(ByVal lay As ESRI.ArcGIS.Carto.IGeoFeatureLayer)
        Dim pSRenderer As ESRI.ArcGIS.Carto.ISimpleRenderer = New ESRI.ArcGIS.Carto.SimpleRenderer            'Создаем рендерер для передаеваемогог слоя
        ' The negative red value makes the fill transparent through Symbol_GetColor, so only the
        ' red 0.3-wide outline is drawn.
        pSRenderer.Symbol = Symbol_SimplePolygon(-255, 0, 0, 255, 0, 0)
        lay.Renderer = pSRenderer                                                       'Распределяем рендерер по слою
    End Sub


    ''' <summary>Процедура представления слоя в виде уникального значения</summary>
    ''' <param name="lay">Слой поверхности пожара или зоны пожара</param>
    ''' <remarks></remarks>
    Private Sub FireSymbolUniqueState(ByVal lay As ESRI.ArcGIS.Carto.IGeoFeatureLayer)
        Dim pRen As IUniqueValueRenderer = New UniqueValueRenderer
        Dim pFill As ISimpleFillSymbol = New SimpleFillSymbol              'Заполнение символа
        pFill.Style = esriSimpleFillStyle.esriSFSSolid
        pFill.Outline.Width = 0.1                  'Точки ориентиров по умолчанию, не быть отражены на карте
        pRen.FieldCount = 1
        pRen.Field(0) = "State"
        pRen.DefaultSymbol = pFill
        ' With the default symbol off, features whose State is outside 1 to 3 are not drawn.
        pRen.UseDefaultSymbol = False
        'Подготавливаем значения
        Dim strState() As String = {"нагревается", "горит", "сгорело"}                            'Состояния
        Dim intColors() As Integer = {255, 255, 0, 255, 0, 0, 0, 0, 0}                  'Цвета
        Dim i As Integer
        Dim j As Integer
        Dim pFillF As ISimpleFillSymbol
        For i = 1 To 3
            j = (i - 1) * 3
            pFillF = Symbol_SimpleFill(intColors(j), intColors(j + 1), intColors(j + 2))
            ' State values are matched as the strings "1" to "3". The label text comes from
            ' strState at the same index.
            pRen.AddValue(CStr(i), "Состояние", pFillF)         'Добавление символа с состоянием
            pRen.Label(CStr(i)) = strState(i - 1)               'Добавление подписи с состоянием
            pRen.Symbol(CStr(i)) = pFillF                       'Добавление символа с состоянием
        Next
        lay.Renderer = pRen                                                       'Распределяем рендерер по слою
    End Sub


    ''' <summary>Процедура отображения зоны пожара как общего уникального представления зоны пожара по датам</summary>
    ''' <param name="layZone">Класс слоя зоны пожара</param>
    ''' <remarks></remarks>
    Private Sub FireSymbolUniqueDate(ByVal layZone As ESRI.ArcGIS.Carto.IGeoFeatureLayer, ByVal up As Boolean)
        Dim pRen As IUniqueValueRenderer = New UniqueValueRenderer                          'Задаем рендерер
        pRen.FieldCount = 1                                                                 'Учитываем одно поле
        pRen.Field(0) = "DateZone"                                                          'Задаем начальное поле
        pRen.DefaultSymbol = Symbol_SimplePolygon(0, 0, 0, 0, 0, 0)                                  'Задаем символ (черный полигон)
        pRen.UseDefaultSymbol = False                                                       'Не используем символ по умолчанию
        Dim pColors As IAlgorithmicColorRamp
        Dim pEnumColor As IEnumColors
        Dim pDates As List(Of Date)
        Dim i As Integer
        Dim bCheck As Boolean
        Dim oneDate As Date
        Dim oneColor As Integer                                                             'Величина одного цвета
        Dim pSMSymb As ISimpleFillSymbol
        Dim strDate As String
        Dim pCur As IFeatureCursor = Nothing
        Dim pFea As IFeature = Nothing
        Try
            pDates = New List(Of Date)
            pCur = layZone.FeatureClass.Search(Nothing, False)                              'Определяем объекты
            pFea = pCur.NextFeature
            Do While pFea Is Nothing = False                                                'Собираем массив дат
                oneDate = CDate(pFea.Value(pFea.Fields.FindField("DateZone")))
                bCheck = (pDates.IndexOf(oneDate) = -1)                                     'Дата еще не была указана
                If bCheck = True Then pDates.Add(oneDate)
                pFea = pCur.NextFeature
            Loop
            pDates.Sort()                                                           'Сортируем даты
            For i = 1 To pDates.Count                                               'Цикл по уникальным значениям
                ' The outline red of -1 makes the outline transparent. The fill colour is replaced
                ' later from the ramp.
                pSMSymb = Symbol_SimplePolygon(0, 0, 0, -1, 1, 1)
                oneDate = pDates(i - 1)
                ' The key is built by Symbol_CorrectDate here and again in the colour loop. Both
                ' passes must format dates the same way, or the lookup by key in the second pass
                ' misses.
                strDate = Symbol_CorrectDate(oneDate)

                pRen.AddValue(strDate, "Дата/время", pSMSymb)       'Добавление символа с датой
                pRen.Label(strDate) = strDate                       'Добавление подписи с датой
                pRen.Symbol(strDate) = pSMSymb                      'Добавление символа с датой
            Next
            pColors = New AlgorithmicColorRamp
            pColors.Size = pRen.ValueCount                                              'Количество цветов
            If up = True Then
                pColors.FromColor = Symbol_GetColor(0, 255, 0)                                       'Цвет начальной даты
                pColors.ToColor = Symbol_GetColor(255, 0, 0)                                         'Цвет конечной даты
                pColors.Algorithm = esriColorRampAlgorithm.esriHSVAlgorithm
            Else
                pColors.FromColor = Symbol_GetColor(255, 200, 0)                                       'Цвет начальной даты
                pColors.ToColor = Symbol_GetColor(0, 0, 255)                                         'Цвет конечной даты
                pColors.Algorithm = esriColorRampAlgorithm.esriLabLChAlgorithm
            End If
            bCheck = False
            pColors.CreateRamp(bCheck)                                                  'Переход по уникальным значениям
            ' Colours are set only when CreateRamp reports success. Otherwise every date keeps the
            ' colour from Symbol_SimplePolygon in the first loop.
            If bCheck = True Then
                pEnumColor = pColors.Colors                                             'Собираем массив переходов
                pEnumColor.Reset()
                For i = 0 To pDates.Count - 1
                    oneDate = pDates(i)
                    strDate = Symbol_CorrectDate(oneDate)
                    pSMSymb = CType(pRen.Symbol(strDate), ISimpleFillSymbol)          'Задаем цвет встроенный в символ
                    pSMSymb.Color = pEnumColor.Next
                    pRen.Symbol(strDate) = pSMSymb
                Next
            End If
            layZone.Renderer = pRen                                                         'Распределяем рендерер по слою
        Finally
            If pFea Is Nothing = False Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(pFea)
            If pCur Is Nothing = False Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(pCur)
        End Try
    End Sub

    ''' <summary>Функция определения цвета</summary>
    ''' <param name="r">Красный</param>
    ''' <param name="g">Зеленый</param>
    ''' <param name="b">Синий</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Symbol_GetColor(ByVal r As Integer, ByVal g As Integer, ByVal b As Integer) As ESRI.ArcGIS.Display.IColor
        Dim pColor As IRgbColor = New RgbColor                                              'Для задания цвета символа
        ' A negative red component gives fully transparent black (Transparency 0) and ignores
        ' green and blue. FireSymbolSimplePolygon uses this for a hollow fill, and
        ' FireSymbolUniqueDate uses it for an invisible outline.
        If r < 0 Then
            pColor.Red = 0
            pColor.Green = 0
            pColor.Blue = 0
            pColor.Transparency = CByte(0)
        Else
            pColor.Red = r
            pColor.Green = g
            pColor.Blue = b
        End If
        Return pColor
    End Function

    ''' <summary>Функция создания символа в виде точки</summary>
    ''' <param name="r">Красный</param>
    ''' <param name="g">Зеленый</param>
    ''' <param name="b">Синий</param>
    ''' <param name="size">Размер точки</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Symbol_SimplePoint(ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal size As Integer) As ESRI.ArcGIS.Display.ISymbol
        Dim pSymbol As ISimpleMarkerSymbol = New SimpleMarkerSymbol            'Создаем простой символ определенного размера
        pSymbol.Color = Symbol_GetColor(r, g, b)                                            'Цвет точки
        pSymbol.Style = esriSimpleMarkerStyle.esriSMSCircle
        pSymbol.Size = size
        Return pSymbol
    End Function

    ''' <summary>Функция создания символа - фотографии</summary>
    ''' <param name="r">Красный</param>
    ''' <param name="g">Зеленый</param>
    ''' <param name="b">Синий</param>
    ''' <param name="size">Размер символа</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Symbol_SimpleMarker(ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal size As Integer) As ESRI.ArcGIS.Display.ISymbol
        Dim pFont As stdole.IFontDisp = New stdole.StdFontClass                 'Задание шрифта
        pFont.Name = "ESRI Crime Analysis"                                      'Название шрифта
        pFont.Size = size
        Dim pSymbol As ICharacterMarkerSymbol = New CharacterMarkerSymbol       'Создаем простой символ определенного размера
        pSymbol.Color = Symbol_GetColor(r, g, b)                            'Цвет символа
        pSymbol.Font = pFont
        ' The same size is applied to the font and to the marker symbol.
        pSymbol.CharacterIndex = 56
        pSymbol.Size = size
        Return pSymbol
    End Function

    ''' <summary>Функция создания символа в виде полигона с контуром</summary>
    ''' <param name="r1">Красный заливки</param>
    ''' <param name="g1">Зеленый заливки</param>
    ''' <param name="b1">Синий заливки</param>
    ''' <param name="r2">Красный контура</param>
    ''' <param name="g2">Зеленый контура</param>
    ''' <param name="b2">Синий контура</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Symbol_SimplePolygon(ByVal r1 As Integer, ByVal g1 As Integer, ByVal b1 As Integer, ByVal r2 As Integer, ByVal g2 As Integer, ByVal b2 As Integer) As ESRI.ArcGIS.Display.ISymbol
        Dim pSymbol2 As ISimpleLineSymbol = New SimpleLineSymbol    'Задаем линию символа
        pSymbol2.Width = 0.3                                        'Толщина линии 0,3
        pSymbol2.Style = esriSimpleLineStyle.esriSLSSolid           'Сплошная линия
        pSymbol2.Color = Symbol_GetColor(r2, g2, b2)                'Цвет линии
        Dim pSymbol1 As ISimpleFillSymbol = New SimpleFillSymbol    'Задаем полигон
        pSymbol1.Color = Symbol_GetColor(r1, g1, b1)
        pSymbol1.Style = esriSimpleFillStyle.esriSFSSolid           'Максимальное заполнение символа
        pSymbol1.Outline = pSymbol2                                 'Контур
        Return pSymbol1                                             'Символ
    End Function

    ''' <summary>Функция корректировки даты</summary>
    ''' <param name="oneDate">Дата</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Symbol_CorrectDate(ByVal oneDate As Date) As String
        Dim strDate As String = oneDate.ToString
        If oneDate.Hour = 0 And oneDate.Minute = 0 And oneDate.Second = 0 Then
            Return oneDate.ToShortDateString
        Else
            Return strDate
        End If
    End Function

    'НАСТРОЙКИ ПОДПИСЕЙ
    ''' <summary>Процедура отключения подписей слоя</summary>
    ''' <param name="fLay">Слой</param>
    ''' <remarks></remarks>
    Private Sub LayerLabelNo(ByVal fLay As ESRI.ArcGIS.Carto.IGeoFeatureLayer)
        ' This only hides labels. The label classes stay in place for later use.
        fLay.DisplayAnnotation = False
    End Sub

    ''' <summary>Процедура отображения подписей слоя отдельным именем поля</summary>
    ''' <param name="fLay">Слой</param>
    ''' <param name="fieldName">Поле</param>
    ''' <remarks></remarks>
    Private Sub LayerLabelField(ByVal fLay As ESRI.ArcGIS.Carto.IGeoFeatureLayer, ByVal fieldName As String)
        Dim pLPLC As IAnnotateLayerPropertiesCollection = fLay.AnnotationProperties
        ' Clearing first leaves exactly one label class, the one that uses this expression.
        pLPLC.Clear()                                                       'Удаляем все подписи
        Dim pLELP As ILabelEngineLayerProperties = New LabelEngineLayerProperties     'Задаем класс подписей изображения слоя
        pLELP.Expression = fieldName                                           'Задаем выражение подписей
        pLPLC.Add(pLELP)
        fLay.DisplayAnnotation = True                                       'Задаем свойство отображения слоя
    End Sub


End Class
