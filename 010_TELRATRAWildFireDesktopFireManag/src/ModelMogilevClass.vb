' Models peat fire growth as a wind-driven circular sector around each fire's center point and
' writes the resulting zones to a feature class. ModelCalculate first registers the extra zone
' fields and their parameter records. For each fire it reduces the shape to a center point,
' derives a sector angle, a spread rate and a spark distance from the first weather record's wind
' speed, and calls CalculateOneZone once per time step. Each step draws a sector whose radius
' grows with elapsed time, optionally splits it into burning and burned parts against the previous
' step, and clips it to the first overlapping vegetation feature. The zones are collected in a
' per-fire list shared across steps, which Calculate_SaveZone then writes in reverse as a main
' feature plus burning and burned features.
Imports ESRI.ArcGIS.Catalog
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.DataSourcesRaster
Imports ESRI.ArcGIS.DataSourcesGDB
Imports System.Runtime.InteropServices
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.Data
Imports TELRATRA.WildFire.Desktop.FireResult

''' <summary>
''' Fire model with no user parameters: its input is each fire's geometry and first weather record,
''' and its output is the features written to fcZone.
''' </summary>
Public Class ModelMogilevClass
    Inherits ModelFire
    ''' <summary>
    ''' Название модели
    ''' </summary>
    Protected Overrides Sub ModelNew()
        modelName = "Модель НИИ ПБ и ЧС"
        modelFullName = "Модель развития торфяного пожара"
        modelDocument = "Методические рекомендации по тушению торфяных пожаров. НИИ ПБ и ЧС, 2005"
        ' All four flags are false, which matches the code below: the calculation reads only
        ' Meteos(0) per fire, takes no parameters and uses no relief data.
        modelCanMeteoChange = False
        modelCanCalculateTogether = False
        modelIsParameterExist = False
        modelIsUseRelief = False
    End Sub
    ''' <summary>
    ''' Builds the text shown for the model from a header, the Document text and a parameters
    ''' section that always says there are none.
    ''' </summary>
    Protected Overrides Function ModelDescription() As String
        Dim strDescription As String
        strDescription = "НОРМАТИВНЫЙ ДОКУМЕНТ" & vbNewLine
        strDescription = strDescription & Document & vbNewLine & vbNewLine
        strDescription = strDescription & "ПАРАМЕТРЫ МОДЕЛИ" & vbNewLine
        strDescription = strDescription & "Отсутствуют"
        Return strDescription
    End Function
    Protected Overrides Function ModelNumber() As Integer
        Return 2
    End Function
    Protected Overrides Function ModelIsReady() As Boolean
        ' Always reports ready, because with no parameters there is nothing to validate before
        ' ModelCalculate.
        Return True
    End Function
    ''' <summary>
    ''' Registers fields and parameter records once, then computes and stores each fire's zones
    ''' before advancing the indicator. Fires without a usable center only advance the indicator.
    ''' The return value is the result built by Model_GetNewResult after all fires are done.
    ''' </summary>
    Protected Overrides Function ModelCalculate(ByVal AddState As Boolean, ByVal Indicator As IIndicator) As IFireResult
        ' Процедура расчета пожаров для модели
        '
        Dim mc As IMeteo
        ' Reused across fires and cleared at the top of each iteration, so zone indexes and the
        ' burning/burned split restart for every fire.
        Dim Zones As List(Of S_ZoneMogilev)
        ' Cостояние расчетов. Параметры расчета
        Dim pA_Wind, pA_Rel, pFlame As Double
        Dim i As Integer
        Dim TimeStep As TimeSpan
        Dim FireResult As IFireResult
        ' Подготовка
        FireResult = Nothing
        ' Must run before any zone is saved, since Calculate_SaveZone writes to these six fields.
        Calculate_AddField()
        Calculate_SaveParameters()
        '
        Zones = New List(Of S_ZoneMogilev)
        ' Подготовка индикатора, переход к обработке по пожарам
        Indicator.Prepare(Fires.Count)
        Indicator.StartProcess()
        ' Проходим по пожарам
        For Each Fire As IFire In Fires
            Zones.Clear()
            ' Определение центра пожара
            Fire.Shape = Calculate_DefineFireCenter(Fire)
            ' Если нет центра, то индикатор шагнул и дальше к следующему пожару
            If Fire.Shape Is Nothing Then
                Indicator.StepIndicator()
            Else
                ModelSave_Fire(Fire)
                ' Рассчитываем по зонам
                TimeStep = New TimeSpan
                ' Stepping starts at one step, not zero, so the first zone already has a nonzero
                ' radius.
                TimeStep = Timing.StepCalculate
                mc = Fire.Meteos(0)
                ' Sector angle in degrees, passed on as CalculateOneZone's angle: wind 5 gives 65
                ' - 13 = 52 degrees, and wind 25 gives 0.
                pA_Wind = (65 - 2.6 * mc.WindSpeed)
                ' Spread rate per second, passed as CalculateOneZone's speedFire: wind 5 gives
                ' (1/24.6)^2 ≈ 0.00165, about 5.95 per hour. Squaring keeps it nonnegative, and it
                ' is zero at wind 4.
                pA_Rel = ((mc.WindSpeed - 4) / 24.6) ^ 2
                ' Stored as DistSpark: wind 5 gives ((5 - 3)/2)^2 = 1.
                pFlame = ((mc.WindSpeed - 3) / 2) ^ 2
                ' Находим новую зону и добавляем её 
                If Timing.IsPeriod Then
                    ' Интервалы
                    Do While TimeStep <= Timing.Period
                        ' Periodic mode includes the step equal to the period, so a 1 h step and a
                        ' 3 h period give zones at 1, 2 and 3 h.
                        CalculateOneZone(Fire, TimeStep, pA_Rel, pA_Wind, mc, AddState, Zones)
                        TimeStep = TimeStep.Add(Timing.StepCalculate)
                    Loop
                Else
                    ' Последовательно до даты/времени прекращения
                    Do While TimeStep < Timing.StopDateMaxHour
                        ' This loop is bounded by StopDateMaxHour and also stops once the next
                        ' step's absolute time passes StopDate; the zone for the step just
                        ' computed is kept.
                        CalculateOneZone(Fire, TimeStep, pA_Rel, pA_Wind, mc, AddState, Zones)
                        TimeStep = TimeStep.Add(Timing.StepCalculate)
                        ' Проверка
                        If Fire.FireDate.Add(TimeStep) > Timing.StopDate Then
                            Exit Do
                        End If
                    Loop
                End If
                ' Сохраняем в класс расчета и БД
                For i = Zones.Count - 1 To 0 Step -1
                    ' сохраняем зону
                    Calculate_SaveZone(Zones(i), Fire, pA_Wind, pA_Rel, pFlame)
                Next i
                ' Reached after the zones were written last to first, so the largest sector is
                ' stored first. That save call passes pA_Wind as angle, pA_Rel as speedFire and
                ' pFlame as distSpark.
                Indicator.StepIndicator()
            End If
        Next Fire
        ' Сохраняем параметры
        Indicator.StopProcess()
        ' The end time is recorded as text in the current culture's format.
        ModelSave_Data("Дата/время окончания расчета", Now.ToString)
        ' Новый результат 
        FireResult = Model_GetNewResult()
        Return FireResult
    End Function
    ''' <summary>
    ''' The six double fields filled by Calculate_SaveZone; their names must match the strings used
    ''' there.
    ''' </summary>
    Private Sub Calculate_AddField()
        fcZone.AddField(functionFire.Field_New("ABurning", "Площадь горящая, м2", esriFieldType.esriFieldTypeDouble, 0, 0))
        fcZone.AddField(functionFire.Field_New("ABurned", "Площадь сгоревшая, м2", esriFieldType.esriFieldTypeDouble, 0, 0))
        fcZone.AddField(functionFire.Field_New("DistFront", "Удаленность фронта, м", esriFieldType.esriFieldTypeDouble, 0, 0))
        fcZone.AddField(functionFire.Field_New("SpeedFire", "Скорость распространения пожара, м/ч", esriFieldType.esriFieldTypeDouble, 0, 0))
        fcZone.AddField(functionFire.Field_New("AngleFire", "Угол развития пожара, гр", esriFieldType.esriFieldTypeDouble, 0, 0))
        fcZone.AddField(functionFire.Field_New("DistSpark", "Дальность переброски искр, м", esriFieldType.esriFieldTypeDouble, 0, 0))
    End Sub
    ''' <summary>
    ''' Each entry is a semicolon-separated name;label;unit triple mirroring a field added by
    ''' Calculate_AddField.
    ''' </summary>
    Private Sub Calculate_SaveParameters()
        ModelSave_Data("Параметр", "ABurning;Площадь горящая;м2")
        ModelSave_Data("Параметр", "ABurned;Площадь сгоревшая;м2")
        ModelSave_Data("Параметр", "DistFront;Удаленность фронта;м")
        ModelSave_Data("Параметр", "SpeedFire;Скорость распространения пожара;м/ч")
        ModelSave_Data("Параметр", "AngleFire;Угол развития пожара;гр")
        ModelSave_Data("Параметр", "DistSpark;Дальность переброски искр;м")
    End Sub
    ''' <summary>
    ''' Reduces a fire to one point: a point stays itself, a polygon gives its centroid and a line
    ''' gives the point halfway along its length. Any other geometry type goes down the polyline
    ''' branch, where its cast fails.
    ''' </summary>
    Private Function Calculate_DefineFireCenter(ByVal fire As IFire) As IPoint
        ' Определяет координаты центра пожара - для площадных и линейных
        Dim Geo As IGeometry
        Dim Point As IPoint
        ' Проверка на СК и преобразование 
        Calculate_DefineFireCenter = Nothing
        Geo = fire.Shape
        ' Geographic coordinates are projected in place to SRWGS before the center is taken.
        If TypeOf (Geo.SpatialReference) Is IGeographicCoordinateSystem Then
            Geo.Project(SRWGS)
        End If
        ' Определение центра пожара
        Point = Nothing
        ' The type is tested on fire.Shape, while the point is taken from Geo, the possibly
        ' projected geometry.
        If TypeOf (fire.Shape) Is IPoint Then
            ' Преобразуем 
            Point = Geo
        ElseIf TypeOf (fire.Shape) Is IPolygon Then
            ' Вычисляем центр
            Point = CType(Geo, IArea).Centroid
        Else ' линейные объекты
            ' Берем точку в середине
            Point = New ESRI.ArcGIS.Geometry.Point
            ' With asRatio True, 0.5 means halfway along the line's length rather than 0.5 map
            ' units.
            CType(Geo, IPolyline).QueryPoint(esriSegmentExtension.esriExtendAtFrom, 0.5, True, Point)
        End If
        Calculate_DefineFireCenter = Point
    End Function
    ''' <summary>
    ''' Builds the zone for one elapsed time. The radius is the rate times the elapsed seconds and
    ''' always grows from the fixed center, not from the previous zone: a rate of 0.00165 over 2 h
    ''' gives 0.00165 × 7200 ≈ 11.9.
    ''' </summary>
    Private Sub CalculateOneZone(ByVal fire As IFire, ByVal steptime As TimeSpan, ByVal speedFire As Double, ByVal angle As Double, ByVal mc As IMeteo, ByVal AddState As Boolean, ByVal zones As List(Of S_ZoneMogilev))
        ' Подготовка к расчетам площади и удаленности
        Dim Radius As Double
        Radius = speedFire * steptime.TotalSeconds
        Dim ShapeAll, ShapeOut As IPolygon
        ' Соб-но расчет, сгорело/горит
        Dim ShapeBurning, ShapeBurned As IPolygon
        ShapeBurning = Nothing
        ShapeBurned = Nothing
        ' With AddState, the first step is all burning. Later steps take burning as the new sector
        ' minus the previous zone's stored shape, and burned as that previous shape.
        If AddState Then
            ShapeOut = Me.Calculate_NextZone(fire.Shape, mc.WindDirection, angle, Radius)
            If zones.Count = 0 Then
                ' пустой, сохраняем
                ShapeBurning = ShapeOut
            Else
                ' Отнимаем от нового старую
                Dim z As S_ZoneMogilev
                z = zones(zones.Count - 1)
                ' The previous shape is the one stored after vegetation clipping, so the
                ' difference is taken against the clipped area.
                ShapeAll = z.Shape
                ShapeBurning = CType(CType(ShapeOut, ITopologicalOperator).Difference(ShapeAll), IPolygon)
                ShapeBurned = ShapeAll
            End If
        Else
            ShapeOut = Me.Calculate_NextZone(fire.Shape, mc.WindDirection, angle, Radius)
        End If
        ' Обрезаем по лесной
        If Not Vegetation Is Nothing Then
            ShapeOut = Me.Calculate_ClipForest(ShapeOut)
            If Not ShapeBurning Is Nothing Then ShapeBurning = Me.Calculate_ClipForest(ShapeBurning)
            If Not ShapeBurned Is Nothing Then ShapeBurned = Me.Calculate_ClipForest(ShapeBurned)
        End If
        ' Записываем зону
        If Not ShapeOut Is Nothing Then Me.Calculate_AddZone(ShapeOut, ShapeBurning, ShapeBurned, steptime, fire, Radius, zones)
    End Sub
    ''' <summary>
    ''' Creates a circular sector: two radii at angleWind ± angleFire/2, rounded by CInt (halves to
    ''' even), joined by a clockwise arc about pCenter. For example, wind 90 and angle 52 give
    ''' bearings 64 and 116, which MethodGetLine turns into arithmetic angles 206 and 154 degrees,
    ''' so the sector opens westward.
    ''' </summary>
    Private Function Calculate_NextZone(ByVal pCenter As IPoint, ByVal angleWind As Double, ByVal angleFire As Double, ByVal radius As Double) As IPolygon
        Calculate_NextZone = Nothing
        Dim pPolygon As IPolygon
        Dim ArchFire As ICircularArc
        Dim L1, L2 As ILine

        pPolygon = New ESRI.ArcGIS.Geometry.Polygon
        pPolygon.SpatialReference = pCenter.SpatialReference
        'Здесь создаем линии из центра развития пожара
        L1 = Me.MethodGetLine(CInt(angleWind - (angleFire / 2)), pCenter, radius)
        L2 = Me.MethodGetLine(CInt(angleWind + (angleFire / 2)), pCenter, radius)

        'задаем координаты второй дуги - дуги на стороне развития пожара
        ArchFire = New ESRI.ArcGIS.Geometry.CircularArc
        ArchFire.PutCoords(pCenter, L1.ToPoint, L2.ToPoint, esriArcOrientation.esriArcClockwise)

        'добавление линий в полигон
        CType(pPolygon, ISegmentCollection).AddSegment(CType(L1, ISegment))
        CType(pPolygon, ISegmentCollection).AddSegment(CType(ArchFire, ISegment))
        CType(pPolygon, ISegmentCollection).AddSegment(CType(L2, ISegment))
        ' Simplify gives the three-segment polygon a consistent topology before Difference and
        ' Intersect use it in later steps.
        CType(pPolygon, ITopologicalOperator).Simplify()
        Calculate_NextZone = pPolygon
    End Function
    ''' <summary>
    ''' Intersects the polygon with the first vegetation feature the spatial query returns, ignoring
    ''' any other overlapping features. With no overlap, the polygon comes back unchanged rather
    ''' than empty.
    ''' </summary>
    Private Function Calculate_ClipForest(ByVal poly As IPolygon) As IPolygon
        ' Обрезка по слою лесной
        Dim SpaFil As ISpatialFilter = Nothing
        Dim Cursor As IFeatureCursor = Nothing
        Dim Fet As IFeature = Nothing
        Try
            SpaFil = New SpatialFilter
            SpaFil.Geometry = poly
            SpaFil.SpatialRel = esriSpatialRelEnum.esriSpatialRelIntersects
            SpaFil.GeometryField = "Shape"
            ' False requests a non-recycling cursor, so the returned feature object is not reused
            ' by the cursor.
            Cursor = Vegetation.Search(SpaFil, False)
            Fet = Cursor.NextFeature
            If Not Fet Is Nothing Then
                Dim PolyForest As IPolygon = Fet.Shape
                ' Приведение СК
                If Not PolyForest.SpatialReference.Name = poly.SpatialReference.Name Then
                    PolyForest.Project(poly.SpatialReference)
                End If
                ' Обрезаем
                Return CType(CType(PolyForest, ITopologicalOperator).Intersect(poly, esriGeometryDimension.esriGeometry2Dimension), IPolygon)
            Else
                Return poly
            End If
        Finally
            ' Releases run in Finally, so the COM objects are freed on both return paths and on
            ' exceptions.
            If Not Fet Is Nothing Then Marshal.FinalReleaseComObject(Fet)
            If Not Cursor Is Nothing Then Marshal.FinalReleaseComObject(Cursor)
            If Not SpaFil Is Nothing Then Marshal.FinalReleaseComObject(SpaFil)
        End Try

    End Function
    ''' <summary>
    ''' Index is 1-based in creation order, and DateDelta is the fire date plus the elapsed step: a
    ''' fire at 10:00 with a 3 h step gives 13:00. DistanceFront is the sector radius.
    ''' </summary>
    Private Sub Calculate_AddZone(ByVal shapeAll As IPolygon, ByVal shapeBurning As IPolygon, ByVal shapeBurned As IPolygon, ByVal stepTime As TimeSpan, ByVal fire As IFire, ByVal radius As Double, ByVal Zones As List(Of S_ZoneMogilev))
        Dim z As S_ZoneMogilev
        z = Nothing
        z.Index = Zones.Count + 1
        z.Shape = shapeAll
        z.ShapeBurning = shapeBurning
        z.ShapeBurned = shapeBurned
        z.Delta = stepTime
        z.DateBegin = fire.FireDate
        z.DateDelta = fire.FireDate.AddHours(stepTime.TotalHours)
        z.DistanceFront = radius
        Zones.Add(z)
    End Sub
    ''' <summary>
    ''' Writes one zone as up to three features sharing FireID, ZoneIndex and timing, told apart by
    ''' State. State 0 is the whole zone carrying the burning and burned areas, 2 is the burning
    ''' part and 3 is the burned part. The auxiliary features put 0 in both area fields and their
    ''' own area in ZoneArea.
    ''' </summary>
    Private Sub Calculate_SaveZone(ByVal z As S_ZoneMogilev, ByVal fire As IFire, ByVal angle As Double, ByVal speedFire As Double, ByVal distSpark As Double)
        Dim Fet As IFeature
        Fet = fcZone.CreateFeature
        Fet.Shape = z.Shape
        Fet.Value(Fet.Fields.FindField("FireID")) = fire.FireID
        Fet.Value(Fet.Fields.FindField("ZoneIndex")) = z.Index
        Fet.Value(Fet.Fields.FindField("State")) = 0
        Fet.Value(Fet.Fields.FindField("DateZone")) = z.DateDelta
        Fet.Value(Fet.Fields.FindField("TotalHours")) = z.Delta.TotalHours
        If Not z.ShapeBurning Is Nothing Then
            Fet.Value(Fet.Fields.FindField("ABurning")) = CType(z.ShapeBurning, IArea).Area
        Else
            ' A missing part is recorded as area 0, which holds for every zone when AddState is
            ' False and for burned on the first zone.
            Fet.Value(Fet.Fields.FindField("ABurning")) = 0
        End If
        If Not z.ShapeBurned Is Nothing Then
            Fet.Value(Fet.Fields.FindField("ABurned")) = CType(z.ShapeBurned, IArea).Area
        Else
            Fet.Value(Fet.Fields.FindField("ABurned")) = 0
        End If
        Fet.Value(Fet.Fields.FindField("DistFront")) = z.DistanceFront
        ' The rate is per second inside the model, so times 3600 gives the per-hour unit in the
        ' field label: 0.00165 becomes about 5.95.
        Fet.Value(Fet.Fields.FindField("SpeedFire")) = speedFire * 3600
        Fet.Value(Fet.Fields.FindField("AngleFire")) = angle
        Fet.Value(Fet.Fields.FindField("DistSpark")) = distSpark
        ' Площадь
        Fet.Value(Fet.Fields.FindField("ZoneArea")) = CType(z.Shape, IArea).Area
        Fet.Store()

        ' Вспомогательные
        ' Горящий участок
        If Not z.ShapeBurning Is Nothing Then
            Fet = fcZone.CreateFeature
            Fet.Shape = z.ShapeBurning
            Fet.Value(Fet.Fields.FindField("FireID")) = fire.FireID
            Fet.Value(Fet.Fields.FindField("ZoneIndex")) = z.Index
            Fet.Value(Fet.Fields.FindField("State")) = 2
            Fet.Value(Fet.Fields.FindField("DateZone")) = z.DateDelta
            Fet.Value(Fet.Fields.FindField("TotalHours")) = z.Delta.TotalHours
            Fet.Value(Fet.Fields.FindField("ABurning")) = 0
            Fet.Value(Fet.Fields.FindField("ABurned")) = 0
            Fet.Value(Fet.Fields.FindField("DistFront")) = z.DistanceFront
            Fet.Value(Fet.Fields.FindField("SpeedFire")) = speedFire * 3600
            Fet.Value(Fet.Fields.FindField("AngleFire")) = angle
            Fet.Value(Fet.Fields.FindField("DistSpark")) = distSpark
            ' Площадь
            Fet.Value(Fet.Fields.FindField("ZoneArea")) = CType(z.ShapeBurning, IArea).Area
            Fet.Store()
        End If
        ' Сгоревший участок
        If Not z.ShapeBurned Is Nothing Then
            Fet = fcZone.CreateFeature
            Fet.Shape = z.ShapeBurned
            Fet.Value(Fet.Fields.FindField("FireID")) = fire.FireID
            Fet.Value(Fet.Fields.FindField("ZoneIndex")) = z.Index
            Fet.Value(Fet.Fields.FindField("State")) = 3
            Fet.Value(Fet.Fields.FindField("DateZone")) = z.DateDelta
            Fet.Value(Fet.Fields.FindField("TotalHours")) = z.Delta.TotalHours
            Fet.Value(Fet.Fields.FindField("ABurning")) = 0
            Fet.Value(Fet.Fields.FindField("ABurned")) = 0
            Fet.Value(Fet.Fields.FindField("DistFront")) = z.DistanceFront
            Fet.Value(Fet.Fields.FindField("SpeedFire")) = speedFire * 3600
            Fet.Value(Fet.Fields.FindField("AngleFire")) = angle
            Fet.Value(Fet.Fields.FindField("DistSpark")) = distSpark
            ' Площадь
            Fet.Value(Fet.Fields.FindField("ZoneArea")) = CType(z.ShapeBurned, IArea).Area
            Fet.Store()
        End If
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' ОБЩЕЕ
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function MethodGetAriphmeticAngle(ByVal direction As Integer) As Integer
        ' Converts a compass bearing (clockwise from north) to a math angle (counterclockwise from
        ' east): 0 gives 90, 90 gives 0 and 135 gives -45 + 360 = 315. Only one 360 is added, so
        ' bearings above 450 stay negative, which cos and sin still handle.
        MethodGetAriphmeticAngle = 90 - direction
        If (MethodGetAriphmeticAngle < 0) Then MethodGetAriphmeticAngle = MethodGetAriphmeticAngle + 360
    End Function
    ''' <summary>
    ''' Returns a two-point polyline of length 10000 from the center along the bearing itself,
    ''' without the half-turn MethodGetLine adds.
    ''' </summary>
    Private Function MethodGetPolyLine(ByVal WindDirect As Integer, ByVal pCenter As IPoint) As IPolyline
        Dim Angle As Double = MethodGetAriphmeticAngle(WindDirect) * Math.PI / 180

        Dim Point2 As IPoint = New ESRI.ArcGIS.Geometry.Point
        Point2.PutCoords(pCenter.X + Math.Cos(Angle) * 10000, pCenter.Y + Math.Sin(Angle) * 10000)
        Dim Pline As IPointCollection = New Polyline

        Pline.AddPoint(pCenter)
        Pline.AddPoint(Point2)

        Return Pline
    End Function
    Private Function MethodGetLine(ByVal Direction As Integer, ByVal pCenter As IPoint, ByVal radius As Double) As ILine
        ' Adding PI reverses the direction, so the line points away from the given bearing:
        ' bearing 0 gives arithmetic 90, plus 180 is 270 degrees, pointing along negative Y.
        Dim Angle As Double = Math.PI + MethodGetAriphmeticAngle(Direction) * Math.PI / 180

        Dim Point2 As IPoint = New ESRI.ArcGIS.Geometry.Point
        Dim L As ILine

        Point2.PutCoords(pCenter.X + Math.Cos(Angle) * radius, pCenter.Y + Math.Sin(Angle) * radius)
        L = New Line
        L.PutCoords(pCenter, Point2)
        ' The line takes the center's spatial reference, so the sector built from it matches the
        ' fire point.
        L.SpatialReference = pCenter.SpatialReference
        MethodGetLine = L
    End Function
End Class
