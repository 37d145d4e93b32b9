Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.DataSourcesGDB
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.Data

''' <summary>
''' Прогноз развития пожаров: калькулятор (мастер) -> пожары, метеоусловия, время, растительность,
''' рельеф -> новая база расчета -> выбранная модель -> результат (Nothing при отмене).
''' Каждый расчет пишется в свою файловую базу %AppData%\TELRATRA\WILDFIRE\Forecast\Forecast_дата.gdb,
''' т.к. имена классов и таблиц результата постоянны.
''' </summary>
Public Class FireManagerClass
    Implements IFireManager

    Private Const sSection As String = "WildFire_FireWizard"
    'Значения калькулятора, сохраняемые между запусками (имена свойств DialogCalculator)
    Private Shared ReadOnly sKeys() As String = {"ModelIndex", "IsFireLayer", "FireLayerConstArea", "FireLayerConstDate", "GraphicFireArea", "GraphicFireDate",
        "IsPeriodValue", "PeriodValue", "PeriodDate", "PeriodDateMax", "StepCalc", "StepSave", "StepSync", "TypeMeteo",
        "MeteoConstWindSpeed", "MeteoConstWindDirection", "MeteoConstTemperature", "MeteoConstHumidity",
        "MeteoSeveralWindSpeed", "MeteoSeveralWindDirection", "MeteoSeveralTemperature", "MeteoSeveralHumidity", "IsMeteoChangeSmooth",
        "MeteoLayerRadiusFind", "MeteoLayerWindSpeed", "MeteoLayerWindDirection", "MeteoLayerTemperature", "MeteoLayerHumidity",
        "IsMeteoLayerSmooth", "IsMeteoLayerDateChange", "VegetationUse", "ReliefUse"}
    Private listModels As New List(Of IFireModel)
    ''' <summary>
    ''' Created on the first call and then reused, so control values and the loaded settings carry
    ''' over between calls in one session.
    ''' </summary>
    Private diaCalc As DialogCalculator
    Private fileSetting As String = IO.Path.Combine(ModelFire.CatalogWildFire, "WildFire.user")

    ''' <summary>
    ''' The order of the models matters: the dialog's model combo lists them in this order, and
    ''' ModelIndex is persisted as a position in it.
    ''' </summary>
    Public Sub New()
        listModels.Add(New ModelVNIIGOCHSClass)
        listModels.Add(New ModelMogilevClass)
        listModels.Add(New ModelCellularAutomaClass)
    End Sub

    Public ReadOnly Property Models As List(Of IFireModel) Implements IFireManager.Models
        Get
            Return listModels
        End Get
    End Property

    ''' <summary>
    ''' Runs the calculator dialog, checks its input, builds the fires and their weather, sets the
    ''' model's timing and layers, and calculates into a new file geodatabase. It returns Nothing
    ''' when Prepare fails, the dialog is cancelled, a step is not positive or any fire lacks
    ''' weather.
    ''' </summary>
    Public Function MasterCalculate(ByVal mr As IMonitoringResult, ByVal AddState As Boolean, ByVal GIS As IGIS, ByVal Indicator As IIndicator) As IFireResult Implements IFireManager.MasterCalculate
        ' The order of setup matters. Init fills the model combo from Models, so Models must be
        ' set first. MasterLoadBefore then sets ModelIndex and other controls, which needs the
        ' combo already filled.
        If diaCalc Is Nothing Then
            diaCalc = New DialogCalculator
            diaCalc.Models = Models
            diaCalc.FileSetting = fileSetting
            diaCalc.Init()
            MasterLoadBefore()
        End If
        If Not diaCalc.Prepare(GIS, mr) Then Return Nothing
        Dim bOK As Boolean = diaCalc.ShowDialog = DialogResult.OK
        ' The settings are saved before the OK check, so values from a cancelled dialog are
        ' remembered too.
        MasterLoadAfter()
        If Not bOK Then Return Nothing
        ' шаг 0 зациклил бы расчет
        If diaCalc.StepCalc <= 0 Or diaCalc.StepSave <= 0 Then
            MessageBox.Show("Шаг расчета и шаг сохранения должны быть больше нуля. Расчет невозможен")
            Return Nothing
        End If

        ' The model instance from Models is reused. Each call overwrites its Fires, Timing,
        ' Vegetation and Relief.
        Dim model As ModelFire = diaCalc.SelectedModel
        model.Fires = ReadFires()
        If model.Fires.Exists(Function(f) f.Meteos.Count = 0) Then
            MessageBox.Show("Не заданы метеоусловия. Расчет невозможен")
            Return Nothing
        End If
        ' PeriodValue and PeriodDateMax are hours, and both steps are seconds. For example,
        ' StepCalc 5400 becomes a 1.5 hour calculation step.
        model.Timing = New TimingClass With {.IsPeriod = diaCalc.IsPeriodValue, .Period = TimeSpan.FromHours(diaCalc.PeriodValue),
            .StepCalculate = TimeSpan.FromSeconds(diaCalc.StepCalc), .StepSave = TimeSpan.FromSeconds(diaCalc.StepSave),
            .StopDate = diaCalc.PeriodDate, .StopDateMaxHour = TimeSpan.FromHours(diaCalc.PeriodDateMax)}
        ' A layer is passed only when its use flag is on and a layer is selected. Otherwise the
        ' model gets Nothing.
        model.Vegetation = If(diaCalc.VegetationUse And diaCalc.SelectedVegetationClass IsNot Nothing, diaCalc.SelectedVegetationClass.FeatureClass, Nothing)
        model.Relief = If(diaCalc.ReliefUse And diaCalc.SelectedReliefRaster IsNot Nothing, diaCalc.SelectedReliefRaster.Raster, Nothing)
        ' Every calculation gets its own new workspace from NewWorkspace.
        Return model.Calculate(NewWorkspace(), AddState, Indicator)
    End Function

#Region "Пожары и метеоусловия"
    ''' <summary>
    ''' Builds fires either from the selected layer's features (all of them, or only the selected
    ''' set) or from the single active graphic. Coordinates and weather are then filled in for each
    ''' fire.
    ''' </summary>
    Private Function ReadFires() As List(Of IFire)
        Dim list As New List(Of IFire)
        With diaCalc
            If .IsFireLayer Then
                Dim cur As ICursor = Nothing
                If .IsFireLayerSelect Then
                    ' Non-recycling cursors give a separate row object for each NextRow.
                    CType(.SelectedFireLayer, IFeatureSelection).SelectionSet.Search(Nothing, False, cur)
                Else
                    cur = .SelectedFireLayer.FeatureClass.Search(Nothing, False)
                End If
                Dim fea As IFeature = cur.NextRow
                Do While fea IsNot Nothing
                    Dim f As IFire = New FireClass
                    f.ReadFeature(fea)
                    ' The polygon test must come first, because IsFireLayerConstArea is also True
                    ' for polygon layers, whose only area item is the last one.
                    If .IsFireLayerPolygon Then
                        f.FireArea = ShapeArea(f.Shape)
                    ElseIf .IsFireLayerConstArea Then
                        f.FireArea = .FireLayerConstArea
                    Else
                        f.FireArea = fea.Value(fea.Fields.FindField(.FireLayerFieldArea.Name))
                    End If
                    f.FireDate = If(.IsFireLayerConstDate, .FireLayerConstDate, fea.Value(fea.Fields.FindField(.FireLayerFieldDate.Name)))
                    list.Add(f)
                    fea = cur.NextRow
                Loop
            Else
                ' The graphic becomes one fire with ID 1. The fire works on a copy of the
                ' graphic's geometry.
                Dim f As IFire = New FireClass With {.FireID = 1, .FireNumber = "1", .FireDate = diaCalc.GraphicFireDate}
                f.Shape = CType(.GraphicFire, IClone).Clone
                f.FireArea = If(TypeOf f.Shape Is IPolygon, ShapeArea(f.Shape), .GraphicFireArea)
                list.Add(f)
            End If
        End With
        For Each f In list
            ' без полей широты и долготы они вычисляются по фигуре
            If f.Latitude = -9999 Or f.Longitude = -9999 Then f.Latitude = 0 : f.Longitude = 0
            f.VerifyLatLon()
            ' This needs FireDate and Shape set first, because ReadMeteos uses both.
            ReadMeteos(f)
        Next
        Return list
    End Function

    ''' <summary>
    ''' Projects a copy, so the caller's geometry keeps its spatial reference. Geographic
    ''' coordinates go to World Mercator so the area is in square metres; projected shapes are
    ''' measured in their own units.
    ''' </summary>
    Private Function ShapeArea(ByVal g As IGeometry) As Double
        Dim c As IGeometry = CType(g, IClone).Clone
        If TypeOf c.SpatialReference Is IGeographicCoordinateSystem Then c.Project(SRMeter)
        Return CType(c, IArea).Area
    End Function

    ''' <summary>
    ''' A new spatial reference object is created on each access.
    ''' </summary>
    Private ReadOnly Property SRMeter As ISpatialReference
        Get
            Return New SpatialReferenceEnvironment().CreateProjectedCoordinateSystem(esriSRProjCSType.esriSRProjCS_WGS1984WorldMercator)
        End Get
    End Property

    'Метеоусловия пожара: постоянные, по таблице дат или по станциям точечного слоя в радиусе поиска
    Private Sub ReadMeteos(ByVal f As IFire)
        With diaCalc
            ' The cases follow TypeMeteo: 0 is constant weather for the fire date, 1 is the dated
            ' list, and any other value is the nearest stations of the point layer.
            Select Case .TypeMeteo
                Case 0
                    f.Meteos.Add(New MeteoClass(f.FireDate, .MeteoConstWindDirection, .MeteoConstWindSpeed, .MeteoConstTemperature, .MeteoConstHumidity))
                Case 1
                    ' Sorting by date keeps each fire's Meteos in time order, whatever order the
                    ' list was entered in.
                    For Each m In .MeteoChangeList.OrderBy(Function(x) x.MeteoDate)
                        f.Meteos.Add(New MeteoClass(m.MeteoDate, m.WindDirection, m.WindSpeed, m.Temperature, m.Humidity))
                    Next
                    f.IsMeteoSmooth = .IsMeteoChangeSmooth
                Case Else
                    Dim pt As IGeometry = CType(f.Shape, IClone).Clone
                    If TypeOf pt.SpatialReference Is IGeographicCoordinateSystem Then pt.Project(SRMeter)
                    Dim sf As ISpatialFilter = New SpatialFilterClass
                    ' The radius is in kilometres and the buffer is in metres of the projected
                    ' point. A radius of 50 gives a 50000 buffer.
                    sf.Geometry = CType(pt, ITopologicalOperator).Buffer(.MeteoLayerRadiusFind * 1000.0)
                    sf.SpatialRel = esriSpatialRelEnum.esriSpatialRelIntersects
                    sf.GeometryField = "SHAPE"
                    Dim found As New List(Of KeyValuePair(Of Double, IMeteo))
                    Dim cur As IFeatureCursor = .SelectedMeteoLayer.FeatureClass.Search(sf, False)
                    Dim fea As IFeature = cur.NextFeature
                    Do While fea IsNot Nothing
                        Dim s As IGeometry = fea.Shape
                        ' The station shape is projected into the fire's spatial reference so its
                        ' distance is comparable with the buffer units.
                        s.Project(pt.SpatialReference)
                        Dim V = Function(fld As IField) fea.Value(fea.Fields.FindField(fld.Name))
                        ' Each station record is keyed by its distance to the fire. Its date is
                        ' the layer's date field when dates change, otherwise the fire date.
                        found.Add(New KeyValuePair(Of Double, IMeteo)(CType(pt, IProximityOperator).ReturnDistance(s),
                            New MeteoClass(If(.IsMeteoLayerDateChange, V(.MeteoLayerFieldDate), f.FireDate), V(.MeteoLayerFieldWindDirection),
                                           V(.MeteoLayerFieldWindSpeed), V(.MeteoLayerFieldTemperature), V(.MeteoLayerFieldHumidity))))
                        fea = cur.NextFeature
                    Loop
                    ' ближайшая станция; по датам - ближайшая на каждую дату
                    Dim near = found.OrderBy(Function(p) p.Key).Select(Function(p) p.Value)
                    ' With no station in the radius, the dialog's MeteoLayer values are used as
                    ' one constant record.
                    If found.Count = 0 Then
                        f.Meteos.Add(New MeteoClass(f.FireDate, .MeteoLayerWindDirection, .MeteoLayerWindSpeed, .MeteoLayerTemperature, .MeteoLayerHumidity))
                    ElseIf .IsMeteoLayerDateChange Then
                        ' Records are ordered by distance first, so First in each date group is
                        ' the nearest station for that date. For example, A at 5 km and B at 12 km
                        ' both at 10:00 give A's record, and B alone at 13:00 gives B's. The
                        ' result is then put in date order.
                        f.Meteos.AddRange(near.GroupBy(Function(m) m.MeteoDate).Select(Function(g) g.First).OrderBy(Function(m) m.MeteoDate))
                        f.IsMeteoSmooth = .IsMeteoLayerSmooth
                    Else
                        f.Meteos.Add(near.First)
                    End If
            End Select
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Names the geodatabase by the current time to the second. A name that already exists gets _2,
    ''' then _3 and so on, so runs within the same second do not clash.
    ''' </summary>
    Private Function NewWorkspace() As IFeatureWorkspace
        Dim folder As String = IO.Path.Combine(ModelFire.CatalogWildFire, "Forecast")
        IO.Directory.CreateDirectory(folder)
        Dim name As String = "Forecast_" & Format(Now, "yyyyMMdd_HHmmss")
        Dim n As String = name
        Dim i As Integer = 1
        Do While IO.Directory.Exists(IO.Path.Combine(folder, n & ".gdb"))
            i += 1
            n = name & "_" & i
        Loop
        Dim wsf As IWorkspaceFactory = New FileGDBWorkspaceFactoryClass
        wsf.Create(folder, n & ".gdb", Nothing, 0)
        Return wsf.OpenFromFile(IO.Path.Combine(folder, n & ".gdb"), 0)
    End Function

#Region "Последние значения калькулятора"
    ''' <summary>
    ''' Defaults are assigned before reading: each stored value is read with the current value as
    ''' its fallback, so missing keys keep these defaults. The defaults are 24 h period, 72 h
    ''' maximum, 3600 s steps and a 50 km radius.
    ''' </summary>
    Private Sub MasterLoadBefore()
        Dim ini As New ClassINI(fileSetting)
        diaCalc.PeriodValue = 24
        diaCalc.PeriodDateMax = 72
        diaCalc.StepCalc = 3600
        diaCalc.StepSave = 3600
        diaCalc.MeteoLayerRadiusFind = 50
        diaCalc.FireLayerConstDate = Now.Date
        diaCalc.GraphicFireDate = Now.Date
        diaCalc.PeriodDate = Now.Date.AddDays(1)
        For Each k In sKeys
            ' Each key must be a readable and writable property of DialogCalculator. The runtime
            ' type of its current value chooses the boolean, date or number reader.
            Dim v As Object = CallByName(diaCalc, k, CallType.Get)
            If TypeOf v Is Boolean Then
                v = ini.ReadBooleanKeyValue(sSection, k, v)
            ElseIf TypeOf v Is Date Then
                v = ini.ReadDateKeyValue(sSection, k, v)
            Else
                v = ini.ReadNumberKeyValue(sSection, k, v)
            End If
            CallByName(diaCalc, k, CallType.Let, v)
        Next
        Dim list As New List(Of SMeteo)
        ' The dated weather list is stored as records split by "|", each with fields split by ";":
        ' date, wind speed, wind direction, temperature, humidity. This order differs from the
        ' MeteoClass constructor, which takes direction before speed.
        For Each r In ini.ReadStringKeyValue(sSection, "MeteoChange", "").Split({"|"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim a() As String = r.Split(";"c)
            ' Date.Parse uses the invariant culture and Val reads a period as decimal separator.
            ' This matches the "s" date format and Str output written by MasterLoadAfter, so the
            ' round trip does not depend on the system culture.
            list.Add(New SMeteo With {.MeteoDate = Date.Parse(a(0), Globalization.CultureInfo.InvariantCulture), .WindSpeed = Val(a(1)), .WindDirection = Val(a(2)), .Temperature = Val(a(3)), .Humidity = Val(a(4))})
        Next
        diaCalc.SetMeteoChangeList(list)
    End Sub

    ''' <summary>
    ''' Writes the same keys back using each value's runtime type, plus the dated weather list in
    ''' the format MasterLoadBefore reads.
    ''' </summary>
    Private Sub MasterLoadAfter()
        Dim ini As New ClassINI(fileSetting)
        For Each k In sKeys
            Dim v As Object = CallByName(diaCalc, k, CallType.Get)
            If TypeOf v Is Boolean Then
                ini.WriteBooleanKeyValue(sSection, k, v)
            ElseIf TypeOf v Is Date Then
                ini.WriteDateKeyValue(sSection, k, v)
            Else
                ini.WriteNumberKeyValue(sSection, k, v)
            End If
        Next
        ini.WriteStringKeyValue(sSection, "MeteoChange", String.Join("|", diaCalc.MeteoChangeList.Select(Function(m) String.Join(";",
            m.MeteoDate.ToString("s"), Str(m.WindSpeed), Str(m.WindDirection), Str(m.Temperature), Str(m.Humidity)))))
    End Sub
#End Region

End Class
