' Forecasts forest fire spread as a series of growing contours and writes them as features to the
' zone layer, filling in the hook methods of the ModelFire template. ModelCalculate takes each
' fire's start polygon and then calls CalculateOneZone once per time step. Each call picks the
' weather for that moment and pushes PointCount boundary samples outward by a wind-weighted blend
' of front, flank and back speeds. It can then cut the result to the vegetation polygon holding
' the fire and appends a zone record. The speeds come from tables interpolated by wind speed and
' blended by ClassDanger, while the setup hooks move OperateParameter and DefaultParameter to and
' from the dialog and an INI file.
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Carto

Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.Data


''' <summary>
''' Fires, Timing, fcZone, Vegetation and SRWGS act as shared state read by the calculation steps
''' below, so every step of a run sees the same layers and timing.
''' </summary>
Public Class ModelVNIIGOCHSClass
    Inherits ModelFire

    'Данные и параметры расчетной модели
    Public OperateParameter As SSettingVNIIGOCHS
    Public DefaultParameter As SSettingVNIIGOCHS

    ''' <summary>
    ''' Created on demand by ModelDialogInit. The ModelSetup* methods read and write its controls
    ''' directly, so ModelDialogInit must run before any of them.
    ''' </summary>
    Private diaSetup As dialogVNIIGOCHS_Setup


#Region "Базовый шаблон пакета расчетных моделей"

    'Инициализация модели
    'Обязательна для внесения изменений
    Protected Overrides Sub ModelNew()
        modelName = "Модель ВНИИ ГО ЧС" 'Короткое наименование модели, используется в справочнике моделей
        modelFullName = "Модель развития верховых и низовых пожаров" 'Полное наименование модели, используется в списках диалоговых окон
        modelDocument = "Сборник методик по прогнозированию возможных аварий, катастроф, стихийных бедствий в РСЧС (книга 2). ВНИИ ГО ЧС, 1994" 'Нормативный документ, используется в описании расчетной модели
        modelCanMeteoChange = True 'Возможность рачсёта с изменением метеопараметров (True - возможен, False - невозможен)
        modelCanCalculateTogether = True 'Возможность рачсёта пожара с пожаром, в зоне действия которого он находится (True - возможен, False - невозможен)
        modelIsParameterExist = True 'Наличие параметров расчетной модели (True - есть, False - нет)
        modelIsUseRelief = True 'Использование рельефа при расчёте(True - использует, False - не использует)

        ' FireType and ForestType also serve as combo-box indexes in the setup dialog, so the
        ' codes 0 and 1 must keep the order in which the dialog lists its items.
        DefaultParameter.FireType = 0       'Тип пожара (0 - низовой, 1 - верховой)
        DefaultParameter.ForestType = 0     'Тип растительности (0 - хвойный, 1 - лиственный)
        ' PointCount is the divisor in MethodSetLineBorder and the vertex count of every forecast
        ' ring, so it must be at least 1.
        DefaultParameter.PointCount = 50    'Количество точек контура
        ' ClassDanger is blended linearly between two speed tables: 1 gives the first table, 5 the
        ' second and 3 the midpoint (see MethodGetSpeedFront).
        DefaultParameter.ClassDanger = 3    'Класс пожарной опасности по местным условиям

        OperateParameter = DefaultParameter

    End Sub

    'Описание модели
    'Обязательна для внесения изменений
    Protected Overrides Function ModelDescription() As String
        Dim Description As String = "НОРМАТИВНЫЙ ДОКУМЕНТ" & vbCrLf
        Description = Description & Document & vbCrLf & vbCrLf
        Description = Description & "ПАРАМЕТРЫ МОДЕЛИ" & vbCrLf
        ' A FireType or ForestType outside 0 and 1 adds no line for that parameter.
        Select Case OperateParameter.FireType
            Case 0
                Description = Description & "Тип пожара: низовой" & vbCrLf
            Case 1
                Description = Description & "Тип пожара: верховой" & vbCrLf
        End Select
        Select Case OperateParameter.ForestType
            Case 0
                Description = Description & "Тип растительности: хвойный" & vbCrLf
            Case 1
                Description = Description & "Тип растительности: лиственный" & vbCrLf
        End Select
        Description = Description & "Класс пожарной опасности: " & OperateParameter.ClassDanger.ToString & vbCrLf
        Description = Description & "Количество точек контура: " & OperateParameter.PointCount.ToString
        Return Description
    End Function

    'Функция обязательна для внесения изменений
    'Возвращает номер расчетной модели в пакете 
    'Используется для ссылки на Setting и диалоговые окна
    Protected Overrides Function ModelNumber() As Integer
        Return 1
    End Function

    'Инициализация окна настройки параметров модели
    'Окно настройки параметров расчетной модели
    'Обязательна для внесения изменений
    Protected Overrides Sub ModelDialogInit()
        ' One dialog instance is reused, so values left in its controls persist until a Before
        ' method overwrites them.
        If diaSetup Is Nothing Then diaSetup = New dialogVNIIGOCHS_Setup()
    End Sub

    'Вызов окна настройки параметров модели
    'Обязательна для внесения изменений
    Protected Overrides Function ModelSetupOK() As Boolean
        ' Returns True only for OK. Reading the controls back is left to ModelSetupAfterOperate or
        ' ModelSetupAfterDefault.
        Return diaSetup.ShowDialog = Windows.Forms.DialogResult.OK
    End Function

    'Передача из параметров в окно настройки перед вначлом для запуска
    Protected Overrides Sub ModelSetupBeforeOperate()
        diaSetup.cbFire.SelectedIndex = OperateParameter.FireType
        diaSetup.cbForest.SelectedIndex = OperateParameter.ForestType
        diaSetup.seClassDanger.Value = OperateParameter.ClassDanger
        diaSetup.sePointCount.Value = OperateParameter.PointCount
    End Sub

    'Передача из окна настройки после вначла для запуска
    Protected Overrides Sub ModelSetupAfterOperate()
        ' SelectedIndex is -1 when no item is chosen, and that value would then be stored as the
        ' type code.
        OperateParameter.FireType = diaSetup.cbFire.SelectedIndex
        OperateParameter.ForestType = diaSetup.cbForest.SelectedIndex
        OperateParameter.ClassDanger = diaSetup.seClassDanger.Value
        OperateParameter.PointCount = diaSetup.sePointCount.Value
    End Sub

    'Передача из параметров в окно настройки для значений по умолчанию
    Protected Overrides Sub ModelSetupBeforeDefault()
        diaSetup.cbFire.SelectedIndex = DefaultParameter.FireType
        diaSetup.cbForest.SelectedIndex = DefaultParameter.ForestType
        diaSetup.seClassDanger.Value = DefaultParameter.ClassDanger
        diaSetup.sePointCount.Value = DefaultParameter.PointCount
    End Sub

    'Передача из окна настройки после вначла для значений по умолчанию
    Protected Overrides Sub ModelSetupAfterDefault()
        DefaultParameter.FireType = diaSetup.cbFire.SelectedIndex
        DefaultParameter.ForestType = diaSetup.cbForest.SelectedIndex
        DefaultParameter.ClassDanger = diaSetup.seClassDanger.Value
        DefaultParameter.PointCount = diaSetup.sePointCount.Value

        ' Changing the defaults also resets the working parameters, replacing any separate operate
        ' settings.
        OperateParameter = DefaultParameter
    End Sub

    'Загрузка параметров модели из файла
    Protected Overrides Function ModelLoadSetting(ByVal filename As String) As Boolean
        Dim ret As Boolean = False
        ' All four keys live in section Parameter and are read into DefaultParameter, which is
        ' then copied to OperateParameter. The method returns True whenever ClassINI does not
        ' throw.
        Dim ini As New ClassINI(filename)

        DefaultParameter.FireType = ini.ReadNumberKeyValue("Parameter", "FireType", DefaultParameter.FireType)
        DefaultParameter.ForestType = ini.ReadNumberKeyValue("Parameter", "ForestType", DefaultParameter.ForestType)
        DefaultParameter.ClassDanger = ini.ReadNumberKeyValue("Parameter", "ClassDanger", DefaultParameter.ClassDanger)
        DefaultParameter.PointCount = ini.ReadNumberKeyValue("Parameter", "PointCount", DefaultParameter.PointCount)

        OperateParameter = DefaultParameter

        ini = Nothing
        ret = True

        Return ret
    End Function

    'Сохранение параметров модели в файл
    Protected Overrides Function ModelSaveSetting(ByVal filename As String) As Boolean
        ' This writes DefaultParameter, not OperateParameter, so values changed only through
        ' ModelSetupAfterOperate are not saved to the file.
        Dim ret As Boolean = False
        Dim ini As New ClassINI(filename)

        ini.WriteNumberKeyValue("Parameter", "FireType", DefaultParameter.FireType)
        ini.WriteNumberKeyValue("Parameter", "ForestType", DefaultParameter.ForestType)
        ini.WriteNumberKeyValue("Parameter", "ClassDanger", DefaultParameter.ClassDanger)
        ini.WriteNumberKeyValue("Parameter", "PointCount", DefaultParameter.PointCount)

        ini = Nothing
        ret = True

        Return ret
    End Function

    'Возвращает признак готовности модели к запуску
    'Обязательна для внесения изменений
    Protected Overrides Function ModelIsReady() As Boolean
        ' Always reports ready; no parameter or layer checks happen before ModelCalculate runs.
        Return True
    End Function

    'Функция расчета
    'Обязательна для внесения изменений
    Protected Overrides Function ModelCalculate(ByVal AddState As Boolean, Indicator As IIndicator) As IFireResult
        ' zone_new is passed ByRef to CalculateOneZone and replaced on each step. Every step
        ' therefore grows from the previous, possibly clipped contour rather than from the
        ' ignition shape.
        Dim zone_new As ESRI.ArcGIS.Geometry.IPolygon
        Dim step_qty As Integer
        ' Holds one fire's records and is cleared for each fire. Each record's distances build on
        ' the record before it.
        Dim Zones As New List(Of S_ZoneVNIIGOCHS)
        Dim ModelResult As IFireResult = Nothing

        'Добавляем поля в слой результатов
        Calculate_AddField()

        'Сохраняем данные о расчете
        Calculate_SaveParameters(AddState)

        ' The indicator advances once per fire, including fires whose start polygon is Nothing, so
        ' it ends at Fires.Count.
        Indicator.Prepare(Fires.Count)
        Indicator.StartProcess()

        Dim fire_current = 0
        For Each fire In Fires
            Zones.Clear()

            fire_current += 1

            'Определение начальной зоны пожара
            zone_new = Calculate_DefineFirePolygon(fire)

            If zone_new Is Nothing Then
                Indicator.StepIndicator()
            Else
                'Cохранение исходного пожара
                ModelSave_Fire(fire)

                'Цикл по шагам и прогнозированию пожара
                Dim time_calc As TimeSpan = Nothing
                ' The first step is at StepCalculate, not at zero, so the ignition shape itself is
                ' stored only by ModelSave_Fire.
                time_calc = Timing.StepCalculate

                ' Period mode produces steps at StepCalculate, twice that and so on, up to and
                ' including Period. With a 1 h step and a 3 h period this gives zones at 1, 2 and
                ' 3 h.
                If Timing.IsPeriod Then
                    step_qty = 0
                    While time_calc <= Timing.Period
                        step_qty += 1
                        CalculateOneZone(fire, time_calc, AddState, Zones, zone_new)

                        time_calc = time_calc.Add(Timing.StepCalculate)
                    End While
                Else
                    ' Otherwise stepping stops when the offset reaches StopDateMaxHour or when
                    ' FireDate plus the next offset passes StopDate. The date check follows the
                    ' increment, so it decides whether the next step runs; the first step always
                    ' runs.
                    While time_calc < Timing.StopDateMaxHour
                        CalculateOneZone(fire, time_calc, AddState, Zones, zone_new)

                        time_calc = time_calc.Add(Timing.StepCalculate)
                        If fire.FireDate.Add(time_calc) > Timing.StopDate Then Exit While
                    End While
                End If

                ' With AddState the records are written oldest first. Without it they are written
                ' newest first, so the latest contour is stored before the earlier ones.
                If AddState Then
                    For Each z In Zones
                        Calculate_SaveZone(z, fire)
                    Next
                Else
                    For i = Zones.Count - 1 To 0 Step -1
                        Calculate_SaveZone(Zones(i), fire)
                    Next
                End If

                Indicator.StepIndicator()
            End If

        Next

        Indicator.StopProcess()

        ModelSave_Data("Дата/время окончания расчета", Now().ToString)
        'Формирования результатов
        ModelResult = Model_GetNewResult()

        Return ModelResult

    End Function

#End Region ' Базовый шаблон пакета расчетных моделей

    ' далее --- методы реализации

#Region "Расчет :  Добавляет поля в слой результатов"

    'Добавляем поля в слой результатов
    Private Sub Calculate_AddField()
        ' Adds the three cumulative distance fields that Calculate_SaveZone fills. The other
        ' fields it writes (FireID, ZoneIndex, State, DateZone, TotalHours, ZoneArea) must already
        ' exist in fcZone.
        fcZone.AddField(Field_New("DistFront", "Удаленность по фронту, м", esriFieldType.esriFieldTypeDouble, 0, 0))
        fcZone.AddField(Field_New("DistBack", "Удаленность по тылу, м", esriFieldType.esriFieldTypeDouble, 0, 0))
        fcZone.AddField(Field_New("DistSide", "Удаленность по флангам, м", esriFieldType.esriFieldTypeDouble, 0, 0))
    End Sub

    'Сохраняем данные о расчете
    Private Sub Calculate_SaveParameters(ByVal AddState As Boolean)
        ModelSave_Data("Параметр", "DistFront;Удаленность по фронту;м")
        ModelSave_Data("Параметр", "DistBack;Удаленность по тылу;м")
        ModelSave_Data("Параметр", "DistSide;Удаленность по флангам;м")

        ' Records whether the run splits each step into burning and burned parts, matching the
        ' AddState branch in CalculateOneZone.
        If AddState Then
            ModelSave_Data("Состояние", "да")
        Else
            ModelSave_Data("Состояние", "нет")
        End If
    End Sub

    'Определение начальной зоны пожара
    Private Function Calculate_DefineFirePolygon(ByVal fire As IFire) As IPolygon
        Dim zone As IPolygon = Nothing

        ' Polygon fires are used as drawn, only reprojected to SRWGS when they are in geographic
        ' coordinates. Points and lines are buffered so that the result roughly covers FireArea.
        If TypeOf fire.Shape Is IPolygon Then
            zone = fire.Shape
            If TypeOf zone.SpatialReference Is IGeographicCoordinateSystem Then
                zone.Project(SRWGS)
            End If
        Else
            Dim geom = fire.Shape
            If TypeOf geom.SpatialReference Is IGeographicCoordinateSystem Then
                geom.Project(SRWGS)
            End If
            Dim rad As Double
            If TypeOf geom Is IPoint Then
                ' A circle of area FireArea has r = sqrt(A/pi); for example, A = 10000 gives r of
                ' about 56.4.
                rad = Math.Sqrt(fire.FireArea / Math.PI)
            Else
                ' A band 2r wide along a line of length L has an area of about 2rL, so r = A/(2L);
                ' for example, A = 10000 and L = 500 give r = 10. fire.Shape is cast to IPolyline
                ' here, so any shape that is neither a point nor a polygon must be a polyline.
                rad = fire.FireArea / (2 * DirectCast(fire.Shape, IPolyline).Length)
            End If

            zone = DirectCast(geom, ITopologicalOperator).Buffer(rad)

        End If
        Return zone
    End Function

#End Region ' Расчет :  Добавляет поля в слой результатов

#Region "Расчет :  Вычисляет одну зону пожара"

    'Вычисляет одну зону пожара с заданным временным шагом
    Private Sub CalculateOneZone(ByVal fire As IFire, ByVal steptime As TimeSpan, ByVal AddState As Boolean, ByVal zones As List(Of S_ZoneVNIIGOCHS), ByRef shapeAll As IPolygon)
        'Определение метеопараметров и расстояния распространения пожара
        Dim mc As IMeteo = Calculate_DefineMeteo(fire, steptime)

        'Определение новой зоны
        Dim shpBurning As IPolygon = Nothing
        Dim shpBurned As IPolygon = Nothing

        ' With AddState, the burning part is the new contour minus the previous record's Shape,
        ' and that previous Shape becomes the burned part. On the first step the whole contour is
        ' burning and burned stays Nothing. Without AddState both stay Nothing and only the
        ' contour is stored.
        If AddState Then
            shapeAll = Calculate_NextZone(shapeAll, mc)
            If zones.Count = 0 Then
                shpBurning = shapeAll
            Else
                Dim tmp = zones(zones.Count - 1)
                shpBurned = tmp.Shape
                shpBurning = DirectCast(shapeAll, ITopologicalOperator).Difference(shpBurned)
            End If
        Else
            shapeAll = Calculate_NextZone(shapeAll, mc)
        End If

        ' Each clip is attempted separately and any failure is ignored, leaving that geometry
        ' unclipped. The clipped shapeAll flows back through ByRef and seeds the next step.
        If Vegetation IsNot Nothing Then
            Try
                shapeAll = Calculate_ClipForest(shapeAll, fire.Shape)
            Catch ex As Exception
            End Try

            Try
                If shpBurning IsNot Nothing Then shpBurning = Calculate_ClipForest(shpBurning, fire.Shape)
            Catch ex As Exception
            End Try

            Try
                If shpBurned IsNot Nothing Then shpBurned = Calculate_ClipForest(shpBurned, fire.Shape)
            Catch ex As Exception
            End Try

        End If

        ' A step whose contour is Nothing adds no record, so later distances build on the last
        ' record that was added.
        If shapeAll IsNot Nothing Then
            ' Only the wind speed is passed on. The record's distances use the axis speeds without
            ' the angle weighting that shaped the contour.
            Calculate_AddZone(shapeAll, shpBurning, shpBurned, steptime, fire, mc.WindSpeed, zones)
        End If
    End Sub

    'Определение метеопараметров и расстояния распространения пожара
    Private Function Calculate_DefineMeteo(ByVal fire As IFire, ByVal stepTime As TimeSpan) As IMeteo
        Dim mc As IMeteo = Nothing
        ' Constant weather uses the first record for every step. Otherwise the step's moment is
        ' FireDate plus the offset, and a moment before the first or after the last record takes
        ' that end record unchanged.
        If fire.IsMeteoConst Then
            mc = fire.Meteos(0)
        Else
            Dim FireDateCurrent As Date = fire.FireDate.AddSeconds(stepTime.TotalSeconds)
            If FireDateCurrent <= fire.Meteos(0).MeteoDate Then
                mc = fire.Meteos(0)
            ElseIf FireDateCurrent >= fire.Meteos(fire.Meteos.Count - 1).MeteoDate Then
                mc = fire.Meteos(fire.Meteos.Count - 1)
            Else
                ' The bracket search relies on Meteos being in ascending MeteoDate order, with
                ' each interval running from Meteos(i) up to but not including Meteos(i+1).
                ' Without smoothing, the interval's earlier record is used for the whole interval.
                For i = 0 To fire.Meteos.Count - 2
                    If (FireDateCurrent >= fire.Meteos(i).MeteoDate) And (FireDateCurrent < fire.Meteos(i + 1).MeteoDate) Then
                        Dim mc0 As IMeteo = fire.Meteos(i)
                        Dim mc1 As IMeteo = fire.Meteos(i + 1)
                        If fire.IsMeteoSmooth Then
                            'Вычислением реальное уравнение на текущую дату
                            Dim time_dif As Integer = (mc1.MeteoDate - mc0.MeteoDate).TotalSeconds
                            Dim time_cu As Integer = (FireDateCurrent - mc0.MeteoDate).TotalSeconds
                            Dim time_kft As Double = time_cu / time_dif
                            Dim mcNew As IMeteo = New MeteoClass

                            'Пересчёте скорости и направления в проекции
                            Dim x0 As Double = mc0.WindSpeed * Math.Cos(MethodGetAriphmeticAngle(mc0.WindDirection) * Math.PI / 180.0)
                            Dim y0 As Double = mc0.WindSpeed * Math.Sin(MethodGetAriphmeticAngle(mc0.WindDirection) * Math.PI / 180.0)
                            Dim x1 As Double = mc1.WindSpeed * Math.Cos(MethodGetAriphmeticAngle(mc1.WindDirection) * Math.PI / 180.0)
                            Dim y1 As Double = mc1.WindSpeed * Math.Sin(MethodGetAriphmeticAngle(mc1.WindDirection) * Math.PI / 180.0)
                            Dim x As Double = x0 + (x1 - x0) * time_kft
                            Dim y As Double = y0 + (y1 - y0) * time_kft

                            mcNew.WindSpeed = Math.Sqrt(x * x + y * y)
                            ' Applying the same conversion again turns the mathematical angle back
                            ' into a bearing, since 90 - (90 - d) = d. The Double from Atan2 is
                            ' converted to Integer on the way in, so the result is in whole
                            ' degrees.
                            mcNew.WindDirection = MethodGetAriphmeticAngle(Math.Atan2(y, x) * 180 / Math.PI)
                            ' Temperature and humidity are interpolated linearly. Other IMeteo
                            ' members of mcNew keep whatever values MeteoClass gives them.
                            mcNew.Temperature = mc0.Temperature + (mc1.Temperature - mc0.Temperature) * time_kft
                            mcNew.Humidity = mc0.Humidity + (mc1.Humidity - mc0.Humidity) * time_kft
                            mc = mcNew
                        Else
                            mc = mc0
                        End If
                    End If
                Next

            End If
        End If
        Return mc
    End Function

    'Вычисление новой границы пожара и сохранение всех ее текущих размеров
    Private Function Calculate_NextZone(ByVal poly As IPolygon, ByVal mc As IMeteo) As IPolygon
        Dim NewPoly As IPolygon = Nothing
        ' The new ring takes the old polygon's spatial reference, so all distances are in that
        ' reference's units.
        Dim resPoly As IPolygon = New PolygonClass
        resPoly.SpatialReference = poly.SpatialReference

        ' Every ray starts at the area centroid of the current contour, and the wind line starts
        ' there too.
        Dim ptCent As IPoint = MethodGetCenterPoint(poly)
        Dim lWind As ILine = MethodGetWindLine(mc.WindDirection, ptCent)
        Dim lBorder As ILine = New LineClass()
        Dim vf, vs, vb As Double
        Dim kf, kbb, ks1, ks2 As Double
        Dim ang As Double
        Dim dd As Double

        ' Samples the boundary at fractions 1/PointCount up to 1 of its length. For example,
        ' PointCount 50 gives 0.02, 0.04 and so on up to 1.0, and 1.0 lands back on the ring's
        ' start.
        For nP As Integer = 1 To OperateParameter.PointCount
            MethodSetLineBorder(poly, ptCent, nP, lBorder)

            ' The ray's angle relative to the wind line chooses the weights: 0 degrees gives front
            ' only, 90 or 270 one flank only, and 180 back only. Angles in between mix two
            ' neighbouring weights that sum to 1.
            ang = MethodGetAngleWindBorder(lWind, lBorder)

            kf = MethodGetKftSide(ang, 0)
            ks1 = MethodGetKftSide(ang, 1)
            kbb = MethodGetKftSide(ang, 2)
            ks2 = MethodGetKftSide(ang, 3)

            ' The speeds depend only on wind speed and the parameters, so they are the same for
            ' every sample in the step.
            vf = MethodGetSpeedFront(mc.WindSpeed)
            vb = MethodGetSpeedBack(mc.WindSpeed)
            vs = MethodGetSpeedSide(mc.WindSpeed)

            ' ks1 and ks2 both scale the flank speed. For example, at 45 degrees kf = ks1 = 0.5,
            ' so dd = 0.5*vf + 0.5*vs.
            dd = kf * vf + ks1 * vs + ks2 * vs + kbb * vb

            Dim ptNew As IPoint
            ' The new vertex lies on the same ray, StepCalculate hours times dd beyond the sampled
            ' boundary point.
            ptNew = MethodGetNewPoint(ptCent, lBorder, dd)

            MethodAddNewPoint(resPoly, ptNew, False)
        Next

        'замыкание 2
        MethodAddNewPoint(resPoly, Nothing, True)
        NewPoly = resPoly

        Return NewPoly
    End Function

    ''' <summary>
    ''' Intersects poly with the first vegetation feature the search returns that touches it,
    ''' whichever feature that is. If no feature touches poly, it is returned as is. A Return inside
    ''' Try still runs Finally, which releases the COM objects.
    ''' </summary>
    Private Function Calculate_ClipForest2(ByVal poly As IPolygon) As IPolygon
        Dim filter As ISpatialFilter = Nothing
        Dim cursor As IFeatureCursor = Nothing
        Dim feature As IFeature = Nothing

        Try
            filter = New SpatialFilterClass()
            filter.Geometry = poly
            filter.SpatialRel = esriSpatialRelEnum.esriSpatialRelIntersects
            filter.GeometryField = "Shape"
            cursor = Vegetation.Search(filter, False)

            Dim clipped As IPolygon
            feature = cursor.NextFeature()
            If feature IsNot Nothing Then
                clipped = feature.Shape

                If clipped.SpatialReference.Name <> poly.SpatialReference.Name Then clipped.Project(poly.SpatialReference)

                Return DirectCast(clipped, ITopologicalOperator).Intersect(poly, esriGeometryDimension.esriGeometry2Dimension)
            Else
                Return poly
            End If

        Finally
            If feature IsNot Nothing Then Runtime.InteropServices.Marshal.FinalReleaseComObject(feature)
            If cursor IsNot Nothing Then Runtime.InteropServices.Marshal.FinalReleaseComObject(cursor)
            If filter IsNot Nothing Then Runtime.InteropServices.Marshal.FinalReleaseComObject(filter)

        End Try
    End Function

    'Функция возвращает геометрию заданного полигона в пределах леса (клиппирование)
    Private Function Calculate_ClipForest(ByVal poly As IPolygon, ByVal shpFire As IGeometry) As IPolygon
        ' Searches Vegetation for features that intersect poly and keeps the first one whose shape
        ' contains the original fire shape, after reprojecting it when its reference name differs.
        ' poly is then cut to that feature. If no feature intersects or none contains the fire,
        ' poly is returned unchanged, so growth is confined only when the ignition lies wholly
        ' inside one vegetation polygon.
        Dim filter As ISpatialFilter = Nothing
        Dim cursor As IFeatureCursor = Nothing
        Dim feature As IFeature = Nothing

        Try
            'задаем объект пространственного фильтра (входной parent полигон(пожар))
            filter = New SpatialFilterClass()
            filter.Geometry = poly
            filter.SpatialRel = esriSpatialRelEnum.esriSpatialRelIntersects
            filter.GeometryField = "Shape"
            cursor = Vegetation.Search(filter, False)

            feature = cursor.NextFeature()

            If feature IsNot Nothing Then
                Dim clipped As IPolygon = feature.Shape
                Dim flag As Boolean = False

                ' Stops at the first containing feature, so where vegetation polygons overlap the
                ' search order decides which one clips.
                Do While feature IsNot Nothing
                    If clipped.SpatialReference.Name <> shpFire.SpatialReference.Name Then clipped.Project(shpFire.SpatialReference)
                    If DirectCast(clipped, IRelationalOperator).Contains(shpFire) Then
                        flag = True
                        Exit Do
                    End If

                    feature = cursor.NextFeature()
                    If feature IsNot Nothing Then clipped = feature.Shape
                Loop

                If flag Then
                    Return DirectCast(clipped, ITopologicalOperator).Intersect(poly, esriGeometryDimension.esriGeometry2Dimension)
                Else
                    Return poly
                End If

            Else
                Return poly
            End If

        Finally
            ' This block runs on every Return above and releases the COM objects held at that
            ' moment.
            If feature IsNot Nothing Then Runtime.InteropServices.Marshal.FinalReleaseComObject(feature)
            If cursor IsNot Nothing Then Runtime.InteropServices.Marshal.FinalReleaseComObject(cursor)
            If filter IsNot Nothing Then Runtime.InteropServices.Marshal.FinalReleaseComObject(filter)

        End Try
    End Function

    ' проверка полигона, если есть только внешние кольца  = true возвращаем, как есть
    ' если образуются контуры - то выбираем самый большой по площади
    Private Function Calculate_VerifyPolygon(ByVal poly As IPolygon4) As IPolygon
        ' GeometryCount counts every ring, including interior ones. A single outer ring with a
        ' hole therefore also takes the branch below and comes back as the outer ring without its
        ' hole.
        Dim pc As IGeometryCollection = poly

        If pc.GeometryCount > 1 Then

            Dim pblist As New List(Of IPolygon)
            Dim ppg As IGeometryCollection
            Try

                Dim extBag As IGeometryBag = poly.ExteriorRingBag

                pc = extBag
                For p As Integer = 0 To pc.GeometryCount - 1

                    ppg = New PolygonClass
                    ppg.AddGeometry(pc.Geometry(p))
                    pblist.Add(ppg)
                Next
            Catch ex As Exception
                ' Any failure while splitting rings returns Nothing rather than the input polygon.
                Return Nothing
            End Try

            Dim areaMx As Double = 0.0
            Dim area As Double
            Dim polyNew As IPolygon = Nothing

            For Each pcgn As IGeometryCollection In pblist
                area = DirectCast(pcgn, IArea).Area
                ' The strict comparison keeps the first of several rings with equal area. If every
                ' ring has zero area, the result is Nothing.
                If area > areaMx Then
                    polyNew = pcgn
                    areaMx = area
                End If
            Next

            Return polyNew
        End If

        Return poly
    End Function

    'Функция добавляет к результатам пожара очередную зону распространения пожара
    Private Sub Calculate_AddZone(ByVal shapeAll As IPolygon, ByVal shapeBurning As IPolygon, ByVal shapeBurned As IPolygon, ByVal stepTime As TimeSpan, ByVal fire As IFire, ByVal WindSpeed As Double, ByVal Zones As List(Of S_ZoneVNIIGOCHS))
        Dim Zone As New S_ZoneVNIIGOCHS

        ' Index is 1-based within each fire: the first record gets 1.
        Zone.Index = Zones.Count + 1
        Zone.Shape = shapeAll
        Zone.ShapeBurning = shapeBurning
        Zone.ShapeBurned = shapeBurned
        Zone.Delta = stepTime
        Zone.DateBegin = fire.FireDate
        ' DateDelta is the moment the contour applies to: FireDate plus the step offset.
        Zone.DateDelta = fire.FireDate.AddHours(stepTime.TotalHours)

        ' The first record takes the whole offset times the current speeds. Later records add one
        ' StepCalculate at the speeds of their own step, so distances accumulate even when the
        ' wind changes. For example, a 1 h step with front speeds 40 then 60 gives 40 and then
        ' 100.
        If Zones.Count = 0 Then
            Zone.DistanceFront = stepTime.TotalHours * MethodGetSpeedFront(WindSpeed)
            Zone.DistanceBack = stepTime.TotalHours * MethodGetSpeedBack(WindSpeed)
            Zone.DistanceSide = stepTime.TotalHours * MethodGetSpeedSide(WindSpeed)
        Else
            Dim ent = Zones(Zones.Count - 1)
            Zone.DistanceFront = ent.DistanceFront + Timing.StepCalculate.TotalHours * MethodGetSpeedFront(WindSpeed)
            Zone.DistanceBack = ent.DistanceBack + Timing.StepCalculate.TotalHours * MethodGetSpeedBack(WindSpeed)
            Zone.DistanceSide = ent.DistanceSide + Timing.StepCalculate.TotalHours * MethodGetSpeedSide(WindSpeed)
        End If


        Zones.Add(Zone)

    End Sub

    ''' <summary>
    ''' Stores the whole contour and, when present, the burning ring and the previous contour as
    ''' separate features. They share FireID, ZoneIndex, date and distances and differ in Shape,
    ''' State and ZoneArea. Fields are looked up by name on every write, so fcZone must contain
    ''' every listed name.
    ''' </summary>
    Private Sub Calculate_SaveZone(ByVal z As S_ZoneVNIIGOCHS, ByVal fire As IFire)
        Dim feature As IFeature

        feature = fcZone.CreateFeature()
        feature.Shape = z.Shape
        feature.Value(feature.Fields.FindField("FireID")) = fire.FireID
        feature.Value(feature.Fields.FindField("ZoneIndex")) = z.Index
        feature.Value(feature.Fields.FindField("State")) = EStateFire.Burning
        feature.Value(feature.Fields.FindField("DateZone")) = z.DateDelta
        feature.Value(feature.Fields.FindField("TotalHours")) = z.Delta.TotalHours
        feature.Value(feature.Fields.FindField("DistFront")) = z.DistanceFront
        feature.Value(feature.Fields.FindField("DistBack")) = z.DistanceBack
        feature.Value(feature.Fields.FindField("DistSide")) = z.DistanceSide
        feature.Value(feature.Fields.FindField("ZoneArea")) = DirectCast(z.Shape, IArea).Area
        feature.Store()

        If Not z.ShapeBurning Is Nothing Then
            feature = fcZone.CreateFeature()
            feature.Shape = z.ShapeBurning
            feature.Value(feature.Fields.FindField("FireID")) = fire.FireID
            feature.Value(feature.Fields.FindField("ZoneIndex")) = z.Index
            feature.Value(feature.Fields.FindField("State")) = EStateFire.Burned
            feature.Value(feature.Fields.FindField("DateZone")) = z.DateDelta
            feature.Value(feature.Fields.FindField("TotalHours")) = z.Delta.TotalHours
            feature.Value(feature.Fields.FindField("DistFront")) = z.DistanceFront
            feature.Value(feature.Fields.FindField("DistBack")) = z.DistanceBack
            feature.Value(feature.Fields.FindField("DistSide")) = z.DistanceSide
            feature.Value(feature.Fields.FindField("ZoneArea")) = DirectCast(z.ShapeBurning, IArea).Area
            feature.Store()
        End If

        If Not z.ShapeBurned Is Nothing Then
            feature = fcZone.CreateFeature()
            feature.Shape = z.ShapeBurned
            feature.Value(feature.Fields.FindField("FireID")) = fire.FireID
            feature.Value(feature.Fields.FindField("ZoneIndex")) = z.Index
            feature.Value(feature.Fields.FindField("State")) = EStateFire.Vypal
            feature.Value(feature.Fields.FindField("DateZone")) = z.DateDelta
            feature.Value(feature.Fields.FindField("TotalHours")) = z.Delta.TotalHours
            feature.Value(feature.Fields.FindField("DistFront")) = z.DistanceFront
            feature.Value(feature.Fields.FindField("DistBack")) = z.DistanceBack
            feature.Value(feature.Fields.FindField("DistSide")) = z.DistanceSide
            feature.Value(feature.Fields.FindField("ZoneArea")) = DirectCast(z.ShapeBurned, IArea).Area
            feature.Store()
        End If

    End Sub

#End Region ' Расчет :  Вычисляет одну зону пожара

#Region "Расчет - методики : "

    'методика падение угла от одного до другого диапазона
    Private Function MethodGetAriphmeticAngle(ByVal direction As Integer) As Integer
        ' Maps an angle d to 90 - d, adding 360 when the result is negative, which turns a bearing
        ' measured clockwise from north into an angle counterclockwise from east. For example, 0
        ' gives 90, 90 gives 0 and 180 gives 270.
        Dim res As Integer = 90 - direction
        If res < 0 Then res = res + 360
        Return res
    End Function

    Private Function MethodGetCenterPoint(ByVal poly As IPolygon) As IPoint
        Dim a As IArea = poly
        Return a.Centroid
    End Function

    Private Function MethodGetWindLine(ByVal WindDirect As Integer, ByVal pCenter As IPoint) As ILine

        ' Adding pi points the line opposite to the given bearing. For example, WindDirection 0
        ' gives 270 degrees, straight down the Y axis, ending 10000 units from the centre. Only
        ' the line's Angle is used later.
        Dim angl As Double = Math.PI + MethodGetAriphmeticAngle(WindDirect) * Math.PI / 180.0

        Dim npt As IPoint = New PointClass
        npt.PutCoords(pCenter.X + Math.Cos(angl) * 10000.0, pCenter.Y + Math.Sin(angl) * 10000.0)

        Dim ln As ILine = New LineClass
        ln.PutCoords(pCenter, npt)

        Return ln
    End Function

    Private Sub MethodSetLineBorder(ByVal poly As IPolygon, ByVal pCenter As IPoint, ByVal numPoint As Integer, ByRef lBorder As ILine)
        ' kft is a fraction of the ring length because GetSubcurve is called with asRatio set to
        ' True. The sub-curve's end point is the sample, and lBorder is overwritten in place on
        ' each call.
        Dim kft As Double = numPoint / OperateParameter.PointCount
        Dim crv As ICurve = Nothing
        poly.GetSubcurve(0.0, kft, True, crv)
        lBorder.PutCoords(pCenter, crv.ToPoint)
    End Sub

    Private Function MethodGetAngleWindBorder(ByVal wind As ILine, ByVal border As ILine) As Double
        ' ILine.Angle is in radians. The difference is converted to degrees and a negative result
        ' is shifted up by 360 for MethodGetKftSide.
        Dim ret As Double = 180.0 * (border.Angle - wind.Angle) / Math.PI
        If ret > 360 Then ret = ret - 360
        If ret < 0 Then ret = ret + 360
        Return ret
    End Function

    ''' <summary>
    ''' Returns triangular weights for four directions around the wind: side 0 is the front, 1 and 3
    ''' are the flanks at 90 and 270, and 2 is the back. Each weight falls from 1 at its centre to 0
    ''' at 90 degrees away. For example, an angle of 120 gives side 1 = 0.667 and side 2 = 0.333.
    ''' </summary>
    Private Function MethodGetKftSide(ByVal angle As Double, ByVal side As Integer) As Double
        Dim ret As Double = 0
        Select Case side
            Case 0
                If angle < 90 Then ret = 1 - angle / 90.0
                If angle > 270 Then ret = 1 - (360 - angle) / 90.0
            Case 1
                If (angle > 0) And (angle < 180) Then ret = 1 - Math.Abs(90.0 - angle) / 90.0
            Case 2
                If (angle > 90) And (angle < 270) Then ret = 1 - Math.Abs(180 - angle) / 90.0
            Case 3
                If (angle > 180) And (angle < 360) Then ret = 1 - Math.Abs(270 - angle) / 90.0

        End Select
        Return ret
    End Function

    'методика вычисления чисто теор скорости фронта 
    Private Function MethodGetSpeedFront(ByVal windSpeed As Double) As Double
        Dim kft As Double = 1.0
        If OperateParameter.FireType = 0 Then

            Dim V1 As Double
            Dim V2 As Double

            If OperateParameter.ForestType = 0 Then

                Dim Vb0() As Double = {5, 6, 25, 55, 80, 120, 140, 145, 150, 150}       'VIb(1,0)
                Dim Vv0() As Double = {15, 25, 50, 80, 120, 150, 180, 195, 200, 210}       'VIIv(1,0)
                V1 = funcLine(windSpeed, Vb0)
                V2 = funcLine(windSpeed, Vv0)

            Else

                Dim Vb0() As Double = {14, 15, 17, 21, 23, 25, 26, 27, 28, 29}        'VIb(2,1)
                Dim Vv0() As Double = {26, 37, 48, 65, 79, 93, 100, 115, 120, 123}      'VIIv(2,1)

                V1 = funcLine(windSpeed, Vb0)
                V2 = funcLine(windSpeed, Vv0)

            End If

            kft = V1 + (OperateParameter.ClassDanger - 1) * (V2 - V1) / 4

        Else
            ' The line is not clamped, so wind speeds below 1 give values under 120.
            kft = 120 + (windSpeed - 1) * 89.39
        End If

        Return kft
    End Function

    ''' <summary>
    ''' Uses the same blending as the front speed. For fire types other than 0, the first pair of
    ''' tables is used whatever ForestType is.
    ''' </summary>
    Private Function MethodGetSpeedBack(ByVal WindSpeed As Double) As Double
        Dim kft As Double = 1.0
        Dim V1 As Double
        Dim V2 As Double

        If OperateParameter.FireType = 0 Then

            If OperateParameter.ForestType = 0 Then

                Dim Vb0() As Double = {5, 5.5, 6.5, 8, 10, 10.5, 10.8, 11, 11.2, 11.5}       'VIb'(1,0)
                Dim Vv0() As Double = {5, 5.6, 8.5, 13, 16.5, 19.5, 20.5, 21.5, 22, 22.2}       'VIIv'(1,0)

                V1 = funcLine(WindSpeed, Vb0)
                V2 = funcLine(WindSpeed, Vv0)
            Else

                Dim Vb0() As Double = {4, 7, 9, 10.5, 11.5, 12, 12.5, 13, 13.5, 14}        'VIb(2,1)
                Dim Vv0() As Double = {9.5, 13, 15.5, 16.5, 17, 18, 18.5, 19, 19.5, 20}      'VIIv(2,1)

                V1 = funcLine(WindSpeed, Vb0)
                V2 = funcLine(WindSpeed, Vv0)
            End If

            kft = V1 + (OperateParameter.ClassDanger - 1) * (V2 - V1) / 4

        Else
            Dim Vb0() As Double = {5, 5.5, 6.5, 8, 10, 10.5, 10.8, 11, 11.2, 11.5}
            Dim Vv0() As Double = {5, 5.6, 8.5, 13, 16.5, 19.5, 20.5, 21.5, 22, 22.2}

            V1 = funcLine(WindSpeed, Vb0)
            V2 = funcLine(WindSpeed, Vv0)

            kft = V1 + (OperateParameter.ClassDanger - 1) * (V2 - V1) / 4
        End If

        Return kft
    End Function


    ''' <summary>
    ''' The flank speed follows the same pattern. Outside FireType 0 it reuses the tables for
    ''' ForestType 0.
    ''' </summary>
    Private Function MethodGetSpeedSide(ByVal WindSpeed As Double) As Double
        Dim kft As Double = 1.0
        Dim V1 As Double
        Dim V2 As Double

        If OperateParameter.FireType = 0 Then

            If OperateParameter.ForestType = 0 Then

                Dim Vb0() As Double = {8, 9, 12, 17, 21, 23, 24, 24, 24, 24}        'VIb'(1,0)
                Dim Vv0() As Double = {19, 19, 20, 23, 25, 26, 27, 28, 29, 30}     'VIIv'(1,0)

                V1 = funcLine(WindSpeed, Vb0)
                V2 = funcLine(WindSpeed, Vv0)
            Else

                Dim Vb0() As Double = {8, 12, 14, 15, 15.5, 16, 16.5, 17, 17.5, 18}        'Vib(2,1)
                Dim Vv0() As Double = {18, 24, 27, 30, 31, 32, 33, 34, 34.5, 34.5}      'VIIv(2,1)

                V1 = funcLine(WindSpeed, Vb0)
                V2 = funcLine(WindSpeed, Vv0)
            End If

            kft = V1 + (OperateParameter.ClassDanger - 1) * (V2 - V1) / 4

        Else
            Dim Vb0() As Double = {8, 9, 12, 17, 21, 23, 24, 24, 24, 24}
            Dim Vv0() As Double = {19, 19, 20, 23, 25, 26, 27, 28, 29, 30}

            V1 = funcLine(WindSpeed, Vb0)
            V2 = funcLine(WindSpeed, Vv0)

            kft = V1 + (OperateParameter.ClassDanger - 1) * (V2 - V1) / 4
        End If

        Return kft
    End Function

    'методика вычисления (1) x,y => (2) x1,y1 на вычесленном расстоянии за один часо
    Private Function MethodGetNewPoint(ByVal pcenter As IPoint, ByVal pBorder As ILine, ByVal vv As Double) As IPoint
        ' The distance uses Timing.StepCalculate rather than the step offset, so each call
        ' advances exactly one step from the current contour.
        Dim dist As Double = Timing.StepCalculate.TotalHours * vv
        Dim ret As IPoint = New PointClass
        ' Cos and Sin of the ray angle keep the vertex on the ray from the centroid, at the old
        ' radius plus dist.
        ret.X = pcenter.X + Math.Cos(pBorder.Angle) * (pBorder.Length + dist)
        ret.Y = pcenter.Y + Math.Sin(pBorder.Angle) * (pBorder.Length + dist)
        Return ret
    End Function

    ' методика добавления точки в крайний контур
    Private Sub MethodAddNewPoint(ByVal Pnts As IPointCollection, ByVal pnt As IPoint, ByVal first As Boolean)
        If first Then
            ' When first is True, the collection's first point is appended again to close the
            ' ring, and pnt is ignored.
            Pnts.AddPoint(Pnts.Point(0))
        Else
            Pnts.AddPoint(pnt)
        End If
    End Sub

    ''' <summary>
    ''' Evaluates a3 v^3 + a2 v^2 + a1 v + a0 with the wind clamped to 0.1..8. For example, a speed
    ''' of 0 becomes 0.1 and a speed of 12 becomes 8.
    ''' </summary>
    Private Function funcPolinom(ByVal a3 As Double, ByVal a2 As Double, ByVal a1 As Double, ByVal a0 As Double, ByVal windSpeed As Double) As Double
        Dim v As Double = windSpeed

        If windSpeed <= 0 Then v = 0.1
        If windSpeed > 8 Then v = 8

        Return a3 * v ^ 3 + a2 * v ^ 2 + a1 * v + a0
    End Function

    ''' <summary>
    ''' Looks up a 10-entry table indexed by wind speed 0 to 9, interpolating linearly between
    ''' entries. Negative speeds read entry 0. For example, speed 2.5 with {5, 6, 25, 55, ...} stops
    ''' at x = 3 and returns 25 + (55 - 25) * 0.5 = 40.
    ''' </summary>
    Private Function funcLine(ByVal Speed As Double, ByVal yy() As Double) As Double

        Dim ret As Double = 0.0
        Dim xCur As Double
        If Speed < 0 Then
            xCur = 0
        Else
            xCur = Speed
        End If
        For x As Integer = 0 To 9
            If xCur = x Then
                ret = yy(x)
                Return ret
            ElseIf xCur < x Then
                Dim x1 As Double = x - 1
                Dim x2 As Double = x
                Dim y1 As Double = yy(x - 1)
                Dim y2 As Double = yy(x)
                Dim kft As Double = (y2 - y1) / (x2 - x1)
                ret = y1 + kft * (xCur - x1)
                Return ret
            End If
        Next

        ' This line is reached only when Speed is above 9, since every smaller value returns
        ' inside the loop, so the last entry is used.
        If ret = 0 Then ret = yy(9)

        Return ret
    End Function

#End Region ' Расчет - методики : 

End Class
