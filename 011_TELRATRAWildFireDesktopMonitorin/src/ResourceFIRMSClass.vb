' Downloads the zipped FIRMS active-fire shapefile for one day or one week, keeps the hotspots
' that fall inside the given zones, and writes them to a new point feature class in a location the
' user picks. Optionally, it also groups nearby hotspots into buffered polygons and writes them to
' a second class. Settings are held in properties backed by private fields; they are filled from
' defaults, loaded from and saved to an INI file, summarised in a description text and exchanged
' with a DialogFIRMS setup dialog. ResourceMasterLoad drives a run: MasterSave fills the
' output-location fields that both CreateDestination functions later read, and DownloadFile and
' ExtractFile share one temporary base path that serves as the zip name and as the extraction
' folder. Hotspot points are stored in SRGeo, while grouping and polygons work in SRWGS after
' projection.
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.MonitoringResult
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.DataSourcesFile
Imports ESRI.ArcGIS.DataSourcesGDB
Imports System.Net
Imports Ionic.Zip
Imports ESRI.ArcGIS.Catalog
Imports ESRI.ArcGIS.CatalogUI

Public Class ResourceFIRMSClass
    Inherits ResourceClass
#Region "Класс пространственных данных, полученных из сервиса"

    ''' <summary>
    ''' True makes FireLink and FireFile return the day pair; False makes them return the week pair.
    ''' </summary>
    Public Property IsPeriodDay() As Boolean
        Get
            Return bIsPeriodDay
        End Get
        Set(ByVal value As Boolean)
            bIsPeriodDay = value
        End Set
    End Property
    Public Property DayLink() As String
        Get
            Return sDayLink
        End Get
        Set(ByVal value As String)
            sDayLink = value
        End Set
    End Property
    Public Property DayFile() As String
        Get
            Return sDayFile
        End Get
        Set(ByVal value As String)
            sDayFile = value
        End Set
    End Property
    Public Property WeekLink() As String
        Get
            Return sWeekLink
        End Get
        Set(ByVal value As String)
            sWeekLink = value
        End Set
    End Property
    Public Property WeekFile() As String
        Get
            Return sWeekFile
        End Get
        Set(ByVal value As String)
            sWeekFile = value
        End Set
    End Property
    ''' <summary>
    ''' Turns on polygon grouping, and also adds the "_point" and "_polygon" suffixes to the output
    ''' class names.
    ''' </summary>
    Public Property IsArea() As Boolean
        Get
            Return bIsArea
        End Get
        Set(ByVal value As Boolean)
            bIsArea = value
        End Set
    End Property
    ''' <summary>
    ''' When set, a hotspot can join a group only if its ACQ_DATE equals the date of the group's
    ''' seed point.
    ''' </summary>
    Public Property IsUnionDate() As Boolean
        Get
            Return bIsUnionDate
        End Get
        Set(ByVal value As Boolean)
            bIsUnionDate = value
        End Set
    End Property
    ''' <summary>
    ''' Minimum group size, but UnionFires_DefineGeometry checks it only for groups of one or two
    ''' points. With 2, a lone point is dropped, a pair becomes a line, and three or more become a
    ''' hull.
    ''' </summary>
    Public Property PointCount() As Integer
        Get
            Return iPointCount
        End Get
        Set(ByVal value As Integer)
            iPointCount = value
        End Set
    End Property
    ''' <summary>
    ''' Passed to IsNear on SRWGS-projected points, so it is in SRWGS units; the description text
    ''' labels it as metres.
    ''' </summary>
    Public Property DistanceUnion() As Double
        Get
            Return dDistanceUnion
        End Get
        Set(ByVal value As Double)
            dDistanceUnion = value
        End Set
    End Property
    Public Property DistanceBuffer() As Double
        Get
            Return dDistanceBuffer
        End Get
        Set(ByVal value As Double)
            dDistanceBuffer = value
        End Set
    End Property
    ''' <summary>
    ''' Computed on each read from IsPeriodDay; it has no storage of its own. For example, with
    ''' IsPeriodDay False it returns WeekLink.
    ''' </summary>
    Public ReadOnly Property FireLink() As String
        Get
            If IsPeriodDay Then
                Return DayLink
            Else
                Return WeekLink
            End If
        End Get
    End Property
    ''' <summary>
    ''' Name of the shapefile expected inside the extracted archive; it may include the ".shp"
    ''' extension, which DefineSourceClass strips.
    ''' </summary>
    Public ReadOnly Property FireFile() As String
        Get
            If IsPeriodDay Then
                Return DayFile
            Else
                Return WeekFile
            End If
        End Get
    End Property

    Private bIsPeriodDay As Boolean
    Private sDayLink As String, sDayFile As String, sWeekLink As String, sWeekFile As String
    Private bIsArea As Boolean, bIsUnionDate As Boolean, iPointCount As Integer
    Private dDistanceUnion As Double, dDistanceBuffer As Double

#End Region
#Region "Инициализация ресурса"

    ''' <summary>
    ''' Probes FireLink by requesting a response and closing it at once. Any exception, such as an
    ''' HTTP error or no network, gives False and downloads nothing.
    ''' </summary>
    Protected Overrides Function ResourceCanRead() As Boolean
        ' Проверка возможности чтения данных из представленного ресурса
        Dim uriData As System.Uri = New System.Uri(FireLink)
        Dim req As WebRequest = WebRequest.Create(uriData)
        Dim resp As WebResponse = Nothing

        Try
            resp = req.GetResponse()
            resp.Close()
            req = Nothing
            Return True
        Catch ex As System.Exception
            If Not resp Is Nothing Then resp.Close()
            req = Nothing
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Order matters: the base initialisation runs first, then ResourceDefault overwrites the
    ''' FIRMS-specific properties with their defaults.
    ''' </summary>
    Protected Overrides Sub ResourceNew()
        ' Создание нового ресурса
        MyBase.ResourceNew()
        ResourceDefault()
        resourceName = "Сервис FIRMS"
        resourceFullName = "Сервис Fire Information for Resource Management System"
        bExistsSetting = True
    End Sub
    Private Sub ResourceDefault()
        ' Значения по умолчанию
        IsPeriodDay = True
        DayLink = "http://firms.modaps.eosdis.nasa.gov/active_fire/shapes/zips/Russia_and_Asia_24h.zip"
        DayFile = "Russia_and_Asia_24h.shp"
        WeekLink = "http://firms.modaps.eosdis.nasa.gov/active_fire/shapes/zips/Russia_and_Asia_7d.zip"
        WeekFile = "Russia_and_Asia_7d.shp"
        IsArea = False
        IsUnionDate = False
        PointCount = 0
        DistanceUnion = 3000
        DistanceBuffer = 500
    End Sub
    ''' <summary>
    ''' Reads the same ten "Data" keys that ResourceSettingSave writes, each with the same fallback
    ''' value ResourceDefault uses. Key names here and in the save routine must be kept in step.
    ''' </summary>
    Protected Overrides Sub ResourceSettingLoad()
        ' Чтение настроек ресурса
        Dim cINI As New ClassINI(sFileSetting)

        IsPeriodDay = cINI.ReadBooleanKeyValue("Data", "IsPeriodDay", True)
        DayLink = cINI.ReadStringKeyValue("Data", "DayLink", "http://firms.modaps.eosdis.nasa.gov/active_fire/shapes/zips/Russia_and_Asia_24h.zip")
        DayFile = cINI.ReadStringKeyValue("Data", "DayFile", "Russia_and_Asia_24h.shp")
        WeekLink = cINI.ReadStringKeyValue("Data", "WeekLink", "http://firms.modaps.eosdis.nasa.gov/active_fire/shapes/zips/Russia_and_Asia_7d.zip")
        WeekFile = cINI.ReadStringKeyValue("Data", "WeekFile", "Russia_and_Asia_7d.shp")
        IsArea = cINI.ReadBooleanKeyValue("Data", "IsArea", False)
        IsUnionDate = cINI.ReadBooleanKeyValue("Data", "IsUnionDate", False)
        ' CInt rounds a fractional stored value, using banker's rounding, so 2.5 becomes 2.
        PointCount = CInt(cINI.ReadNumberKeyValue("Data", "PointCount", 0))
        DistanceUnion = cINI.ReadNumberKeyValue("Data", "DistanceUnion", 3000)
        DistanceBuffer = cINI.ReadNumberKeyValue("Data", "DistanceBuffer", 500)

        cINI = Nothing
    End Sub
    Protected Overrides Sub ResourceSettingSave()
        ' Сохранение настроек ресурса
        Dim cINI As New ClassINI(sFileSetting)

        cINI.WriteBooleanKeyValue("Data", "IsPeriodDay", IsPeriodDay)
        cINI.WriteStringKeyValue("Data", "DayLink", DayLink)
        cINI.WriteStringKeyValue("Data", "DayFile", DayFile)
        cINI.WriteStringKeyValue("Data", "WeekLink", WeekLink)
        cINI.WriteStringKeyValue("Data", "WeekFile", WeekFile)
        cINI.WriteBooleanKeyValue("Data", "IsArea", IsArea)
        cINI.WriteBooleanKeyValue("Data", "IsUnionDate", IsUnionDate)
        cINI.WriteNumberKeyValue("Data", "PointCount", PointCount)
        cINI.WriteNumberKeyValue("Data", "DistanceUnion", DistanceUnion)
        cINI.WriteNumberKeyValue("Data", "DistanceBuffer", DistanceBuffer)

        cINI = Nothing
    End Sub
    ''' <summary>
    ''' Builds a multi-line summary of the active period, archive link and layer name. The polygon
    ''' parameters are listed only when IsArea is set.
    ''' </summary>
    Protected Overrides Function ResourceDescription() As String
        ' Описание ресурса
        Dim sDescript As String = ""

        If Me.IsPeriodDay Then
            sDescript += "Данные берутся за сутки" + vbNewLine
            sDescript += "Ссылка на архив: " + Me.DayLink + vbNewLine
            sDescript += "Название слоя: " + Me.DayFile + vbNewLine
        Else
            sDescript += "Данные берутся за неделю" + vbNewLine
            sDescript += "Ссылка на архив: " + Me.WeekLink + vbNewLine
            sDescript += "Название слоя: " + Me.WeekFile + vbNewLine
        End If

        If Me.IsArea Then
            sDescript += "Дополнительно формируется полигональный слой "
            If Me.IsUnionDate Then sDescript += "с учетом даты" + vbNewLine Else sDescript += "без учета даты" + vbNewLine
            sDescript += "Минимальное число точек: " + Me.PointCount.ToString + vbNewLine
            sDescript += "Максимальное расстояние: " + Me.DistanceUnion.ToString + " м." + vbNewLine
            sDescript += "Размер буферного расстояния: " + Me.DistanceBuffer.ToString + " м."
        Else
            sDescript += "Полигональный слой не формируется"
        End If

        Return sDescript
    End Function

    ''' <summary>
    ''' Creates the dialog once and reuses it. ResourceSetupBefore and ResourceSetupAfter
    ''' dereference diaFIRMS without a check, so this must run before them.
    ''' </summary>
    Protected Overrides Sub ResourceSetupInit()
        If diaFIRMS Is Nothing Then diaFIRMS = New DialogFIRMS
    End Sub
    ''' <summary>
    ''' Repopulates every control from the properties, because the reused dialog still holds the
    ''' values from its last use.
    ''' </summary>
    Protected Overrides Sub ResourceSetupBefore()
        diaFIRMS.rbPeriodDay.IsChecked = Me.IsPeriodDay
        diaFIRMS.rbPeriodWeek.IsChecked = Not Me.IsPeriodDay
        diaFIRMS.DayLink = Me.DayLink
        diaFIRMS.DayFile = Me.DayFile
        diaFIRMS.WeekLink = Me.WeekLink
        diaFIRMS.WeekFile = Me.WeekFile
        diaFIRMS.ckAreaAdd.Checked = Me.IsArea
        diaFIRMS.ckUnionDate.Checked = Me.IsUnionDate
        diaFIRMS.sePointCount.Value = PointCount
        diaFIRMS.seDistanceBuffer.Value = DistanceBuffer
        diaFIRMS.seDistanceUnion.Value = DistanceUnion
    End Sub
    ''' <summary>
    ''' Shows the dialog modally; only an OK result counts as acceptance.
    ''' </summary>
    Protected Overrides Function ResourceSetupOK() As Boolean
        Return diaFIRMS.ShowDialog = Windows.Forms.DialogResult.OK
    End Function
    ''' <summary>
    ''' The period is taken from rbPeriodDay alone; rbPeriodWeek is assumed to be its opposite. The
    ''' spin-edit values are converted back with CInt and CDbl.
    ''' </summary>
    Protected Overrides Sub ResourceSetupAfter()
        Me.IsPeriodDay = diaFIRMS.rbPeriodDay.IsChecked
        Me.DayLink = diaFIRMS.DayLink
        Me.DayFile = diaFIRMS.DayFile
        Me.WeekLink = diaFIRMS.WeekLink
        Me.WeekFile = diaFIRMS.WeekFile
        Me.IsArea = diaFIRMS.ckAreaAdd.Checked
        Me.IsUnionDate = diaFIRMS.ckUnionDate.Checked
        PointCount = CInt(diaFIRMS.sePointCount.Value)
        DistanceBuffer = CDbl(diaFIRMS.seDistanceBuffer.Value)
        DistanceUnion = CDbl(diaFIRMS.seDistanceUnion.Value)
    End Sub

    Private diaFIRMS As DialogFIRMS

#End Region
#Region "Загрузка обновлений"

    ''' <summary>
    ''' On any failed step the function leaves early without assigning a result, so it returns
    ''' Nothing. On success it returns one point result, plus one polygon result when IsArea is set.
    ''' </summary>
    Protected Overrides Function ResourceMasterLoad(ByVal Zones As System.Collections.Generic.List(Of ESRI.ArcGIS.Geometry.IPolygon), ByVal Indicator As TELRATRA.WildFire.Desktop.Interface.IIndicator) As System.Collections.Generic.List(Of TELRATRA.WildFire.Desktop.Interface.IMonitoringResult)
        Dim ResultList As List(Of IMonitoringResult) = Nothing, monResult As IMonitoringResult, fcPointData As IFeatureClass, fcPolygonData As IFeatureClass, clsFiresPoint As List(Of IFeature), clsFiresPolygon As List(Of FireUnion)
        ' Called with code -1 before any step runs; the failing helpers later log with their own
        ' codes, 100 through 140.
        SetLog(-1, "", False, "")

        ' Выбор файла сохранения результатов
        If Not MasterSave() Then Exit Function

        ' Выборка файла с сервера
        Indicator.ShowMessage("Загрузка архива")
        Dim tmpZip As String = ""
        ' DownloadFile sets tmpZip through ByRef, and ExtractFile and DefineSourceClass derive
        ' their paths from that same base name.
        If Not DownloadFile(tmpZip) Then Exit Function

        ' Cохранение файла на компьютере и распаковка
        Indicator.ShowMessage("Извлечение архива")
        If Not ExtractFile(tmpZip) Then Exit Function

        ' Получение класса объектов
        Dim fcSource As IFeatureClass = DefineSourceClass(tmpZip)
        If fcSource Is Nothing Then Exit Function

        ' Формируем классобъекты в файловой геобазе
        fcPointData = CreateDestinationPointData()
        If fcPointData Is Nothing Then Exit Function

        ' Выбираем объекты отвечающие условию
        Indicator.ShowMessage("Выборка данных")
        ' The selected features feed both the point writer and the grouping step, so
        ' SavePointFires and UnionFires read the same list.
        clsFiresPoint = SelectFies(Zones, fcSource, Indicator)

        ' Записываем точечные данные
        Indicator.ShowMessage("Запись точечных данных")
        ' Features that fail to convert are skipped inside SavePointFires, so fewer points than
        ' selected may be stored.
        SavePointFires(clsFiresPoint, fcPointData, Indicator)

        ' Если необходимо, то выполняем постобработку
        fcPolygonData = Nothing
        ' The polygon class is created only after grouping, and only when IsArea is set; otherwise
        ' fcPolygonData stays Nothing.
        If IsArea Then
            Indicator.ShowMessage("Постобработка данных")
            clsFiresPolygon = UnionFires(clsFiresPoint, Indicator)
            fcPolygonData = CreateDestinationPolygonData()
            If fcPolygonData Is Nothing Then Exit Function

            ' Записываем полигональные данные
            Indicator.ShowMessage("Запись полигональных данных")
            ' A run with no surviving groups still creates the empty polygon class and still
            ' returns it as a result.
            If clsFiresPolygon.Count > 0 Then SavePolygonFires(clsFiresPolygon, fcPolygonData, Indicator)
        End If

        ' Формирование результатов
        ResultList = New List(Of IMonitoringResult)

        ' Точечые объекты
        monResult = New MonitoringResultClass
        monResult.ClassFire = fcPointData
        monResult.IsPoint = True
        ' The result name carries the run date in dd-MM-yyyy form, for example "Термоточки
        ' 05-03-2020".
        monResult.Name = "Термоточки " + Format(Now, "dd-MM-yyyy")
        ResultList.Add(monResult)

        ' Полигональные объекты
        If IsArea Then
            monResult = New MonitoringResultClass
            monResult.ClassFire = fcPolygonData
            monResult.IsPoint = False
            monResult.Name = "Термополигоны " + Format(Now, "dd-MM-yyyy")
            ResultList.Add(monResult)
        End If

        ' Завершение
        Indicator.StopProcess()
        Return ResultList
    End Function

    ''' <summary>
    ''' Set by MasterSave and read by both CreateDestination functions. LayerClassType is 0 for a
    ''' shapefile folder and 1 for a geodatabase, and it keeps its previous value if the chosen
    ''' location matches neither type.
    ''' </summary>
    Private catalogResult As String, nameResult As String, LayerClassType As Integer
    Private Function MasterSave() As Boolean
        ' Выбор файла сохранения результатов
        Dim bQuestion As Boolean = False
        Dim dlgSaveOut As IGxDialog = New GxDialogClass
        Dim objFilter As IGxObjectFilter = New GxFilterFeatureClassesClass
        dlgSaveOut.ObjectFilter = objFilter
        dlgSaveOut.Title = "Выберите каталог и введите название слоя"
        ' Returns False when the user cancels, which makes ResourceMasterLoad stop before anything
        ' is downloaded.
        If dlgSaveOut.DoModalSave(0) Then
            Dim outItem As IGxObject = dlgSaveOut.FinalLocation
            If TypeOf outItem Is GxShapefileDataset Then LayerClassType = 0
            If TypeOf outItem Is GxFolder Then LayerClassType = 0
            If TypeOf outItem Is GxDatabase Then LayerClassType = 1
            ' FullName is the workspace path that is later opened with the factory matching
            ' LayerClassType; the name typed by the user becomes the class name.
            catalogResult = outItem.FullName
            nameResult = dlgSaveOut.Name
            bQuestion = True
        End If
        dlgSaveOut = Nothing : objFilter = Nothing
        Return bQuestion
    End Function
    ''' <summary>
    ''' On failure the error is logged with code 100 and False is returned. tempZip is still set
    ''' even then.
    ''' </summary>
    Private Function DownloadFile(ByRef tempZip As String) As Boolean
        ' Выборка файла с сервера
        DownloadFile = False
        Dim strPath As String = System.IO.Path.GetTempPath()
        ' The base path has no extension: the archive is saved as base + ".zip", and ExtractFile
        ' uses the bare base path as the folder to extract into.
        tempZip = strPath & "a" + Format(Now, "yyyy-MM-dd-HH-mm-ss")

        Try
            Dim myWebClient As New System.Net.WebClient
            myWebClient.DownloadFile(Me.FireLink, tempZip & ".zip")
            myWebClient.Dispose()

            DownloadFile = True
        Catch ex As System.Exception
            SetLog(100, ex.Message, True, "Download file")
        End Try
    End Function
    ''' <summary>
    ''' Checks every archive entry before extracting anything, so a single bad entry stops the whole
    ''' extraction. The error is logged with code 110.
    ''' </summary>
    Private Function ExtractFile(ByVal tempZip As String) As Boolean
        ' Cохранение файла на компьютере и распаковка
        ExtractFile = False

        Try
            Dim zip As New ZipFile(tempZip & ".zip")
            ' A trailing separator is appended so a prefix test cannot match a sibling folder. For
            ' example, an entry resolving to base + "x\f.shp" does not start with base + "\".
            Dim sBaseDir As String = System.IO.Path.GetFullPath(tempZip).TrimEnd(System.IO.Path.DirectorySeparatorChar) & System.IO.Path.DirectorySeparatorChar
            For Each entry As ZipEntry In zip
                ' GetFullPath resolves ".." segments, so an entry named "..\f.shp" lands in the
                ' temp directory itself and fails the check.
                Dim sTarget As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(tempZip, entry.FileName))
                If Not sTarget.StartsWith(sBaseDir, StringComparison.OrdinalIgnoreCase) Then
                    ' The zip is disposed here because the Catch below does not dispose it.
                    zip.Dispose()
                    Throw New System.IO.IOException("Недопустимый путь в архиве: " + entry.FileName)
                End If
            Next
            zip.ExtractAll(tempZip)
            zip.Dispose()

            ExtractFile = True
        Catch ex As System.Exception
            SetLog(110, ex.Message, True, "Extract file")
        End Try
    End Function
    ''' <summary>
    ''' Opens the extraction folder as a shapefile workspace. It returns Nothing, after logging code
    ''' 120, if FireFile is not in that folder.
    ''' </summary>
    Private Function DefineSourceClass(ByVal tempZip As String) As IFeatureClass
        ' Получение класса объектов
        DefineSourceClass = Nothing
        Dim FileFactory As IWorkspaceFactory = New ShapefileWorkspaceFactoryClass, ws As IWorkspace2
        Dim fws As IFeatureWorkspace = CType(FileFactory.OpenFromFile(tempZip, 0), IFeatureWorkspace)
        ws = CType(fws, IWorkspace2)
        ' The existence check uses FireFile as configured, while OpenFeatureClass below is given
        ' the name without the extension.
        If Not ws.NameExists(esriDatasetType.esriDTFeatureClass, Me.FireFile) Then
            SetLog(120, "Не найден shape файл '" + Me.FireFile + "' в извлеченном архиве", True, "Define source class")
            Exit Function
        End If

        Dim sShapeName As String = Me.FireFile

        ' For example, "fires_24h.shp" becomes "fires_24h". A name without the ".shp" ending is
        ' used unchanged.
        If Microsoft.VisualBasic.Right(FireFile, 4) = ".shp" Then
            sShapeName = Microsoft.VisualBasic.Left(sShapeName, Microsoft.VisualBasic.Len(sShapeName) - 4)
        End If

        DefineSourceClass = fws.OpenFeatureClass(sShapeName)
    End Function
    ''' <summary>
    ''' Builds the point schema in SRGeo, with an OID, a shape and eight attribute fields, then
    ''' creates it in the workspace chosen by MasterSave. Any failure is logged with code 130 and
    ''' Nothing is returned.
    ''' </summary>
    Private Function CreateDestinationPointData() As IFeatureClass
        ' Создание результирующего класса объектов
        CreateDestinationPointData = Nothing

        Try
            Dim fieldsEdit As IFieldsEdit = New Fields
            Dim ws As IFeatureWorkspace
            Dim classGUID As IUID

            fieldsEdit.AddField(Field_AddOID())
            fieldsEdit.AddField(Field_AddShape(esriGeometryType.esriGeometryPoint, SRGeo))

            ' номер пожара
            fieldsEdit.AddField(Field_New("FireNumber", "№ пожара", esriFieldType.esriFieldTypeString, 10, ""))
            ' мониторинг источник
            fieldsEdit.AddField(Field_New("Source", "Источник", esriFieldType.esriFieldTypeString, 20, ""))
            ' Широта 
            fieldsEdit.AddField(Field_New("Latitude", "Широта", esriFieldType.esriFieldTypeDouble, 0, 0))
            ' Долгота 
            fieldsEdit.AddField(Field_New("Longitude", "Долгота", esriFieldType.esriFieldTypeDouble, 0, 0))
            ' Температура 
            fieldsEdit.AddField(Field_New("Temperat", "Температура, 'C", esriFieldType.esriFieldTypeDouble, 0, 0))
            ' Дата 
            fieldsEdit.AddField(Field_New("FireDate", "Дата/время", esriFieldType.esriFieldTypeDate, 0, 0))
            ' Спутник 
            fieldsEdit.AddField(Field_New("Satellite", "Спутник", esriFieldType.esriFieldTypeString, 20, ""))
            ' Вероятность 
            fieldsEdit.AddField(Field_New("Confidence", "Вероятность, %", esriFieldType.esriFieldTypeDouble, 0, 0))

            classGUID = New UID
            classGUID.Value = "esriGeoDatabase.Feature"

            ' Открываем рабочую область
            Dim wsf As IWorkspaceFactory = Nothing
            ' Only 0 and 1 are ever assigned to LayerClassType, so exactly one factory is chosen.
            If Me.LayerClassType = 0 Then wsf = New ShapefileWorkspaceFactoryClass
            If Me.LayerClassType = 1 Then wsf = New FileGDBWorkspaceFactoryClass
            ws = CType(wsf.OpenFromFile(Me.catalogResult, 0), IFeatureWorkspace)

            Dim sName As String
            ' For example, if the user enters "fires" with IsArea set, the point class becomes
            ' "fires_point" and the polygon class "fires_polygon".
            If Me.IsArea Then sName = Me.nameResult + "_point" Else sName = Me.nameResult
            CreateDestinationPointData = ws.CreateFeatureClass(sName, CType(fieldsEdit, IFields), classGUID, Nothing, esriFeatureType.esriFTSimple, "SHAPE", "")

            fieldsEdit = Nothing : classGUID = Nothing
        Catch ex As System.Exception
            SetLog(130, ex.Message, True, "Create destination point data")
        End Try
    End Function
    ''' <summary>
    ''' Builds the polygon schema in SRWGS, because grouped geometries are built from points
    ''' projected into SRWGS. Failures are logged with code 140.
    ''' </summary>
    Private Function CreateDestinationPolygonData() As IFeatureClass
        ' Создание результирующего класса объектов
        CreateDestinationPolygonData = Nothing

        Try
            Dim fieldsEdit As IFieldsEdit = New Fields
            Dim ws As IFeatureWorkspace
            Dim classGUID As IUID

            fieldsEdit.AddField(Field_AddOID())
            ' Unlike the point class, this class has no Temperat, Satellite or Confidence fields,
            ' but it adds a PointCount field holding the group size.
            fieldsEdit.AddField(Field_AddShape(esriGeometryType.esriGeometryPolygon, SRWGS))

            ' номер пожара
            fieldsEdit.AddField(Field_New("FireNumber", "№ пожара", esriFieldType.esriFieldTypeString, 10, ""))
            ' мониторинг источник
            fieldsEdit.AddField(Field_New("Source", "Источник", esriFieldType.esriFieldTypeString, 20, ""))
            ' Широта 
            fieldsEdit.AddField(Field_New("Latitude", "Широта", esriFieldType.esriFieldTypeDouble, 0, 0))
            ' Долгота 
            fieldsEdit.AddField(Field_New("Longitude", "Долгота", esriFieldType.esriFieldTypeDouble, 0, 0))
            ' Дата 
            fieldsEdit.AddField(Field_New("FireDate", "Дата/время", esriFieldType.esriFieldTypeDate, 0, 0))
            ' Количество точек 
            fieldsEdit.AddField(Field_New("PointCount", "Количество точек", esriFieldType.esriFieldTypeInteger, 0, 0))

            classGUID = New UID
            classGUID.Value = "esriGeoDatabase.Feature"

            ' Открываем рабочую область
            Dim wsf As IWorkspaceFactory = Nothing
            If Me.LayerClassType = 0 Then wsf = New ShapefileWorkspaceFactoryClass
            If Me.LayerClassType = 1 Then wsf = New FileGDBWorkspaceFactoryClass
            ws = CType(wsf.OpenFromFile(Me.catalogResult, 0), IFeatureWorkspace)

            Dim sName As String
            If Me.IsArea Then sName = Me.nameResult + "_polygon" Else sName = Me.nameResult
            CreateDestinationPolygonData = ws.CreateFeatureClass(sName, CType(fieldsEdit, IFields), classGUID, Nothing, esriFeatureType.esriFTSimple, "SHAPE", "")

            fieldsEdit = Nothing : classGUID = Nothing
        Catch ex As System.Exception
            SetLog(140, ex.Message, True, "Create destination data")
        End Try
    End Function

    ''' <summary>
    ''' Collects the source features that intersect any zone, or every feature when Zones is empty.
    ''' A feature inside two overlapping zones is added once per zone, so it appears twice.
    ''' </summary>
    Private Function SelectFies(ByVal Zones As List(Of IPolygon), ByVal fcSource As IFeatureClass, ByVal Indicator As TELRATRA.WildFire.Desktop.Interface.IIndicator) As List(Of IFeature)
        SelectFies = New List(Of IFeature)
        Dim fcf As IFeatureCursor = Nothing, fcf_feature As IFeature = Nothing, sp As ISpatialFilter = Nothing

        ' Выполняем выборку объектов
        If Zones.Count > 0 Then
            Indicator.Prepare(Zones.Count)
            ' A single filter object is reused; only its Geometry changes for each zone.
            sp = New SpatialFilter With {.GeometryField = "SHAPE", .SpatialRel = esriSpatialRelEnum.esriSpatialRelIntersects}
            For Each itemZone As IPolygon In Zones
                Try
                    sp.Geometry = itemZone
                    ' A non-recycling cursor is used because the features are kept in the returned
                    ' list; with a recycling cursor, one object would be reused for every row.
                    fcf = fcSource.Search(sp, False)
                    fcf_feature = fcf.NextFeature
                    Do Until fcf_feature Is Nothing
                        SelectFies.Add(fcf_feature)
                        fcf_feature = fcf.NextFeature
                    Loop
                Finally
                    If Not fcf_feature Is Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(fcf_feature)
                    If Not fcf Is Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(fcf)
                End Try
                Indicator.StepIndicator()
            Next
        Else
            ' With no zones, progress advances once per feature rather than once per zone.
            Indicator.Prepare(fcSource.FeatureCount(Nothing))
            Try
                fcf = fcSource.Search(Nothing, False)
                fcf_feature = fcf.NextFeature
                Do Until fcf_feature Is Nothing
                    SelectFies.Add(fcf_feature)
                    fcf_feature = fcf.NextFeature
                    Indicator.StepIndicator()
                Loop
            Catch ex As System.Exception
                If Not fcf_feature Is Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(fcf_feature)
                If Not fcf Is Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(fcf)
            End Try
        End If

        Indicator.StopProcess()
    End Function
    ''' <summary>
    ''' Copies each selected hotspot into fcData and converts its attributes. A row that throws is
    ''' skipped, but ind still advances, so FireNumber matches the row's position in Fires and may
    ''' leave gaps.
    ''' </summary>
    Private Sub SavePointFires(ByVal Fires As List(Of IFeature), ByVal fcData As IFeatureClass, ByVal Indicator As TELRATRA.WildFire.Desktop.Interface.IIndicator)
        Indicator.Prepare(Fires.Count)

        Dim dt As Date, br As Double, fcFeature As IFeature, h As Integer, m As Integer, ind As Integer = 1
        Dim p As IPoint
        For Each itemFire As IFeature In Fires
            Try
                ' создаем новый объект
                fcFeature = fcData.CreateFeature

                ' Заполнение атрибутивных данных
                p = itemFire.Shape : p.SpatialReference = SRGeo : fcFeature.Shape = p
                fcFeature.Value(fcFeature.Fields.FindField("FireNumber")) = ind.ToString
                fcFeature.Value(fcFeature.Fields.FindField("Source")) = Me.Name
                fcFeature.Value(fcFeature.Fields.FindField("Latitude")) = itemFire.Value(itemFire.Fields.FindField("LATITUDE"))
                fcFeature.Value(fcFeature.Fields.FindField("Longitude")) = itemFire.Value(itemFire.Fields.FindField("LONGITUDE"))
                br = CDbl(itemFire.Value(itemFire.Fields.FindField("BRIGHTNESS")))
                ' BRIGHTNESS is in kelvin; subtracting 273.15 gives Celsius, so 320 becomes 46.85.
                br -= 273.15
                fcFeature.Value(fcFeature.Fields.FindField("Temperat")) = br
                dt = CDate(itemFire.Value(itemFire.Fields.FindField("ACQ_DATE")))
                Dim sTime As String = CStr(itemFire.Value(itemFire.Fields.FindField("ACQ_TIME")))
                ' ACQ_TIME is HHMM: the minutes are the last two characters and the hour the ones
                ' before, so "1230" gives 12:30. A non-numeric value throws and the whole hotspot is
                ' skipped.
                h = CInt(Microsoft.VisualBasic.Left(sTime, Len(sTime) - 2))
                m = CInt(Microsoft.VisualBasic.Right(sTime, 2))
                ' Only the calendar part of ACQ_DATE is kept; hour and minute come from ACQ_TIME,
                ' with seconds set to zero.
                fcFeature.Value(fcFeature.Fields.FindField("FireDate")) = New Date(dt.Year, dt.Month, dt.Day, h, m, 0)
                sTime = CStr(itemFire.Value(itemFire.Fields.FindField("Satellite")))
                ' Single-letter satellite codes "T" and "A" are expanded; any other value is
                ' stored as read.
                If sTime = "T" Then sTime = "Terra"
                If sTime = "A" Then sTime = "Aqua"
                fcFeature.Value(fcFeature.Fields.FindField("Satellite")) = sTime
                fcFeature.Value(fcFeature.Fields.FindField("Confidence")) = itemFire.Value(itemFire.Fields.FindField("CONFIDENCE"))

                ' Сохраняем новый объект
                fcFeature.Store()
            Catch ex As System.Exception
                ' Пропуск текущего объекта
            End Try

            ind += 1
            Indicator.StepIndicator()
        Next

        Indicator.StopProcess()
    End Sub
    ''' <summary>
    ''' Greedy grouping: the first remaining point is the seed, UnionFires_Estimate adds points near
    ''' the growing group, the group becomes a geometry, and used points are removed. The loop
    ''' always ends, because the seed is marked used and so each pass removes at least one point.
    ''' </summary>
    Private Function UnionFires(ByVal Fires As List(Of IFeature), ByVal Indicator As TELRATRA.WildFire.Desktop.Interface.IIndicator) As List(Of FireUnion)
        ' Постобработка данных
        Dim clsFiresPoint As List(Of FirePointFIRMSClass) = Union_FirePoints(Fires)
        UnionFires = New List(Of FireUnion)
        Dim pMultiPoint As IPointCollection, fireGeom As IGeometry, fireItem As FireUnion, dt As Date

        If clsFiresPoint.Count > 0 Then
            Do
                ' Объединение точечных данных
                pMultiPoint = New Multipoint
                clsFiresPoint.Item(0).IsUse = True
                pMultiPoint.AddPoint(clsFiresPoint.Item(0).Point)
                ' The group's date is the seed's date, whatever dates the added points carry when
                ' IsUnionDate is off.
                dt = clsFiresPoint.Item(0).DT
                UnionFires_Estimate(clsFiresPoint, pMultiPoint, dt)

                ' Преобразование точечных данных
                fireGeom = UnionFires_DefineGeometry(pMultiPoint)

                ' Сохранение результатов
                If Not fireGeom Is Nothing Then
                    ' A group whose geometry is Nothing (too few points for PointCount) is not
                    ' recorded, yet its points are still removed below, so they never join another
                    ' group.
                    fireItem = New FireUnion : fireItem.DT = dt : fireItem.Geometry = fireGeom : fireItem.PointCount = pMultiPoint.PointCount
                    UnionFires.Add(fireItem)
                End If

                ' Удаление обработанных данных
                UnionFires_RemoveUse(clsFiresPoint)
            Loop Until clsFiresPoint.Count = 0
        End If
    End Function
    ''' <summary>
    ''' Each group is buffered by DistanceBuffer into a polygon. Its Latitude and Longitude come
    ''' from the centroid of that buffer, projected back into SRGeo. A group that throws is skipped,
    ''' but its FireNumber is still consumed.
    ''' </summary>
    Private Sub SavePolygonFires(ByVal Unions As List(Of FireUnion), ByVal fcData As IFeatureClass, ByVal Indicator As TELRATRA.WildFire.Desktop.Interface.IIndicator)
        Indicator.Prepare(Unions.Count)
        Dim ind As Integer = 1, pnt As IPoint, fcFeature As IFeature
        For Each itemUnion As FireUnion In Unions
            Try
                ' Вычисление центроида
                pnt = CType(CType(itemUnion.Geometry, ITopologicalOperator).Buffer(Me.DistanceBuffer), IArea).Centroid : pnt.SpatialReference = SRWGS : pnt.Project(SRGeo)

                ' создаем новый объект
                fcFeature = fcData.CreateFeature

                ' Заполнение атрибутивных данных
                fcFeature.Shape = CType(itemUnion.Geometry, ITopologicalOperator).Buffer(Me.DistanceBuffer)
                fcFeature.Value(fcFeature.Fields.FindField("FireNumber")) = ind.ToString
                fcFeature.Value(fcFeature.Fields.FindField("Source")) = Me.Name
                ' The buffer step is what makes a centroid possible for one-point or line groups,
                ' which have no area. For a single point, the centroid is the point itself.
                fcFeature.Value(fcFeature.Fields.FindField("Latitude")) = pnt.Y
                fcFeature.Value(fcFeature.Fields.FindField("Longitude")) = pnt.X
                fcFeature.Value(fcFeature.Fields.FindField("FireDate")) = itemUnion.DT
                fcFeature.Value(fcFeature.Fields.FindField("PointCount")) = itemUnion.PointCount

                ' Сохраняем новый объект
                fcFeature.Store()
            Catch ex As System.Exception
                ' Пропуск объединенных данных
            End Try

            ind += 1
            Indicator.StepIndicator()
        Next

        Indicator.StopProcess()
    End Sub

    ''' <summary>
    ''' Wraps each hotspot as an unused entry: its point is tagged as SRGeo and projected into
    ''' SRWGS, so that union distances and buffers are measured in SRWGS units.
    ''' </summary>
    Private Function Union_FirePoints(ByVal Fires As List(Of IFeature)) As List(Of FirePointFIRMSClass)
        ' Формирование списка неиспользованных точек
        Union_FirePoints = New List(Of FirePointFIRMSClass)
        Dim point As IPoint, fp As FirePointFIRMSClass
        For Each fire As IFeature In Fires
            point = CType(fire.Shape, IPoint) : point.SpatialReference = SRGeo : point.Project(SRWGS)
            fp = New FirePointFIRMSClass : fp.IsUse = False : fp.DT = CDate(fire.Value(fire.Fields.FindField("ACQ_DATE"))) : fp.Point = point
            Union_FirePoints.Add(fp)
        Next
    End Function
    ''' <summary>
    ''' Makes one pass over the entries after the seed. Each point is compared once, against the
    ''' group as it stands at that moment, and IsNear measures to the nearest point already in the
    ''' multipoint.
    ''' </summary>
    Private Sub UnionFires_Estimate(ByVal FPs As List(Of FirePointFIRMSClass), ByVal mp As IPointCollection, ByVal d As Date)
        ' Выполняет проверку наличия необходимых данных
        Dim pnt As IPoint
        ' Starts at 1 because index 0 is the seed, which UnionFires has already added.
        For i As Integer = 1 To FPs.Count - 1
            ' Выбираем объект из списка 
            pnt = FPs.Item(i).Point

            If Me.IsUnionDate Then
                ' Если сформировали объединение, то проверяем его на смежность с текущей точкой. Если условие соблюдается, то обновляем значения расположения пожара
                If FPs.Item(i).DT = d Then
                    ' Worked example with DistanceUnion 3000: seed A, B 2000 from A, C 2500 from B
                    ' and 4500 from A. In list order B, C, both join. In order C, B, C is tested
                    ' before B has joined, fails, and later seeds its own group.
                    If CType(mp, IRelationalOperator2).IsNear(pnt, Me.DistanceUnion) Then
                        mp.AddPoint(pnt)
                        ' Entries already used by an earlier group are gone from the list, so
                        ' every entry tested here is still free.
                        FPs.Item(i).IsUse = True
                    End If
                End If
            Else
                ' Если сформировали объединение, то проверяем его на смежность с текущей точкой. Если условие соблюдается, то обновляем значения расположения пожара
                If CType(mp, IRelationalOperator2).IsNear(pnt, Me.DistanceUnion) Then
                    mp.AddPoint(pnt)
                    FPs.Item(i).IsUse = True
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Turns a group into a geometry from its point count: one point, a line for two, or a convex
    ''' hull for three or more. It returns Nothing when a one- or two-point group is smaller than
    ''' PointCount.
    ''' </summary>
    Private Function UnionFires_DefineGeometry(ByVal mp As IPointCollection) As IGeometry
        UnionFires_DefineGeometry = Nothing
        Dim fireLine As IPolyline
        Select Case mp.PointCount - 1
            ' Количество точек равно одной и меньше 
            Case 0
                If Me.PointCount <= 1 Then UnionFires_DefineGeometry = mp.Point(0)
            Case 1
                ' Количество точек равно двум и меньше
                If Me.PointCount <= 2 Then
                    fireLine = New Polyline
                    fireLine.FromPoint = mp.Point(0)
                    fireLine.ToPoint = mp.Point(1)
                    ' Simplify removes the degenerate case where both points coincide; the result
                    ' is an empty line that then buffers to nothing.
                    CType(fireLine, ITopologicalOperator).Simplify()
                    UnionFires_DefineGeometry = fireLine
                End If
            Case Else
                ' This case has no PointCount check, so with PointCount 5 a three-point group
                ' still becomes a hull.
                UnionFires_DefineGeometry = CType(mp, ITopologicalOperator).ConvexHull
        End Select
    End Function
    ''' <summary>
    ''' Removes every entry marked IsUse. The index advances only when nothing is removed, so the
    ''' entries that shift into place after a RemoveAt are still checked.
    ''' </summary>
    Private Sub UnionFires_RemoveUse(ByVal FPs As List(Of FirePointFIRMSClass))
        ' Удаляет использованные точки
        Dim i As Integer = 0
        Do While i < FPs.Count
            If FPs.Item(i).IsUse Then FPs.RemoveAt(i) Else i += 1
        Loop
    End Sub

#End Region

End Class
