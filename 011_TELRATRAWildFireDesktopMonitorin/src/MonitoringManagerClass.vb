' Manages a wildfire monitoring geodatabase and three dialog-driven workflows: loading fire data
' from a chosen resource within zones taken from map layers or graphics, importing fire records
' from a map layer into the FirePoint and FirePolygon classes, and copying a date range of those
' records into a new file geodatabase for display. VerifyOrCreateGDB or OpenGDB must succeed
' first, because they set ClassFirePoint, ClassFirePolygon and IsReady, which import and
' visualization read. Each wizard creates its dialog once, fills it from the per-user settings
' file on first creation, and writes the user's choices back after OK. Results reach the caller as
' IMonitoringResult lists or a Boolean, and progress is reported through an IIndicator.
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.MonitoringResult
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Catalog
Imports ESRI.ArcGIS.CatalogUI

''' <summary>
''' Holds the open fire feature classes and the lazily created dialogs as instance state, so a
''' dialog keeps its last values across repeated calls on the same instance.
''' </summary>
Public Class MonitoringManagerClass : Implements TELRATRA.WildFire.Desktop.Interface.IMonitoringManager

#Region "Объявление переменных"
    ''' <summary>
    ''' Full path of the per-user settings file, set once by VerifyCatalog in the constructor and
    ''' handed to every ClassINI created here.
    ''' </summary>
    Private fileSetting As String 'Файл настроек

    'Ресурсы данных
    Private listResource As List(Of IResourceSource)

    ''' <summary>
    ''' Set False at the start of VerifyOrCreateGDB and OpenGDB and True only after both fire
    ''' classes pass verification; MasterVision refuses to run while it is False.
    ''' </summary>
    Private bIsReady As Boolean 'Готовность базы данных к работе

    'Загрузка данных
    Private diaSource As DialogSource
    ''' <summary>
    ''' Point class of the working database, filled by GDB_VerifyFirePoint, GDB_CreateFirePoint or
    ''' OpenGDB; it is the import target for point data and the source for visualization copies.
    ''' </summary>
    Private ClassFirePoint As IFeatureClass
    ''' <summary>
    ''' Polygon counterpart of ClassFirePoint, filled by the same three routes.
    ''' </summary>
    Private ClassFirePolygon As IFeatureClass

    'Импорт результатов мониторинга
    Private diaImport As DialogImport
    ''' <summary>
    ''' Cache behind SRWGS, created on first use and reused for every buffer afterwards.
    ''' </summary>
    Private esriSRWGS As ISpatialReference

    'Функция Визуализация
    Private diaVision As DialogVision

    'путь к результирующей базе данных
    Private catalogResult As String
    ''' <summary>
    ''' Together with catalogResult, the folder and database name chosen in MasterSaveGeodatabase;
    ''' CreateGDBResult creates the result geodatabase from these two values.
    ''' </summary>
    Private nameResult As String

    'Слои отображения геоданных
    Private fcPoint As IFeatureClass
    ''' <summary>
    ''' With fcPoint, the classes created in the result geodatabase by CreateFirePoint and
    ''' CreateFirePolygon; the copy routines write into them and GetNewMonitoringResult wraps them.
    ''' A type not selected in a run keeps the class from an earlier run.
    ''' </summary>
    Private fcPolygon As IFeatureClass
#End Region

#Region "Конструктор"
    ''' <summary>
    ''' Only prepares the settings path; no database is opened until VerifyOrCreateGDB or OpenGDB is
    ''' called.
    ''' </summary>
    Public Sub New()
        VerifyCatalog()
    End Sub

    ''' <summary>
    ''' Проверка каталога и определение файла настроек пользователя
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub VerifyCatalog()
        ' Settings live in %AppData%\TELRATRA\WILDFIRE\WildFire.user. The constructor creates
        ' the folders before any ClassINI reads or writes there.
        Dim catWildFire, catCompany As String
        Dim catAppData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)

        catCompany = catAppData & "\TELRATRA"
        If (System.IO.File.Exists(catCompany) = False) Then System.IO.Directory.CreateDirectory(catCompany)

        catWildFire = catCompany & "\WILDFIRE"
        If (System.IO.File.Exists(catWildFire) = False) Then System.IO.Directory.CreateDirectory(catWildFire)

        fileSetting = catWildFire & "\WildFire.user"
    End Sub
#End Region

#Region "Ресурс данных"
    ''' <summary>
    ''' Built on first read with two resources in fixed order, and the same list instance is
    ''' returned afterwards, so an index into it stays stable between calls.
    ''' </summary>
    Public ReadOnly Property ResourcesData As List(Of IResourceSource) Implements IMonitoringManager.ResourcesData
        Get
            If (listResource Is Nothing) Then
                listResource = New List(Of IResourceSource)
                listResource.Add(New ResourceFIRMSClass)
                listResource.Add(New ResourceMCHSClass)
            End If
            Return listResource
        End Get
    End Property

#End Region

#Region "Функция Мониторинг - Загрузка данных"
    ''' <summary>
    ''' Returns Nothing when the wizard is cancelled, when an area type other than NULL was chosen
    ''' but no polygon resulted, or when no resource is selected; otherwise the selected resource's
    ''' own MasterLoad produces the list. With area type NULL an empty zone list is passed through
    ''' to the resource.
    ''' </summary>
    Public Function MasterLoad(ByVal GIS As IGIS, ByVal Indicator As IIndicator) As System.Collections.Generic.List(Of IMonitoringResult) Implements IMonitoringManager.MasterLoad
        Dim list As System.Collections.Generic.List(Of IMonitoringResult) = Nothing

        'показываем мастер
        If (Me.MasterLoadWizard(GIS) = False) Then Return list

        'определяем зоны
        Dim gs As System.Collections.Generic.List(Of ESRI.ArcGIS.Geometry.IPolygon) = Me.DefineZones(GIS)
        ' Example: area type Layer with "use selection" on and nothing selected gives gs.Count 0,
        ' so the call ends here with Nothing; area type NULL skips this check although gs is
        ' empty.
        If (diaSource.TypeArea <> ETypeArea.NULL And gs.Count = 0) Then Return list

        'выгружаем данные по зоне
        Dim Res As IResourceSource = diaSource.SelectedResource
        If (Res Is Nothing) Then Return list
        list = Res.MasterLoad(gs, Indicator)

        Return list
    End Function

    ''' <summary>
    ''' Reads candidate layers and the current graphic polygon from the map on every call, so the
    ''' reused dialog is started with the map as it is now.
    ''' </summary>
    Private Function MasterLoadWizard(ByVal GIS As IGIS) As Boolean
        Dim bRes As Boolean = False

        'Получаем слои и графику с карты
        Dim ls As List(Of IFeatureLayer) = GIS.DefineLayers(True, False, False, False)
        Dim gp As IPolygon = GIS.DefineGraphic(True, False, False)

        'Инициализация диалогового окна
        If (diaSource Is Nothing) Then
            diaSource = New DialogSource
            diaSource.ResourcesData = Me.ResourcesData
            diaSource.Prepare()
            ' ResourcesData is assigned and Prepare called before MasterLoadBefore sets
            ' cbResource.SelectedIndex from the saved value.
            MasterLoadBefore()
        End If

        'запуск
        diaSource.Start(ls, gp)

        'показ формы
        If (diaSource.ShowDialog <> Windows.Forms.DialogResult.OK) Then Return bRes

        ' Choices are saved only after OK; a cancelled dialog leaves the settings file untouched.
        MasterLoadAfter()

        Return True
    End Function

    ''' <summary>
    ''' Формирование списка полигонов	для выгрузки данных
    ''' </summary>
    ''' <param name="GIS"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DefineZones(ByVal GIS As IGIS) As List(Of ESRI.ArcGIS.Geometry.IPolygon)
        Dim result As New List(Of ESRI.ArcGIS.Geometry.IPolygon)

        Select Case diaSource.TypeArea
            Case ETypeArea.Layer
                'выборка полигонов
                Dim fl As IFeatureLayer = diaSource.SelectedLayer
                ' No layer chosen: jump to the return with the empty list.
                If (fl Is Nothing) Then GoTo MyEnd

                'Получаем необходимые объекты классов
                Dim fsel As IFeatureSelection = fl
                Dim fc As IFeatureClass = fl.FeatureClass

                Dim curF As IFeatureCursor = Nothing
                Dim feature As IFeature = Nothing
                Try
                    'получаем фигуры для дальнейшей обработки
                    If (diaSource.IsUseSelect = True) Then
                        Dim ss As ISelectionSet = fsel.SelectionSet
                        ' ISelectionSet.Search hands the cursor back through its third, ByRef
                        ' argument, so curF is filled here rather than by assignment.
                        ss.Search(Nothing, False, curF)
                    Else
                        curF = fc.Search(Nothing, False)
                    End If

                    'добавление фигур в список
                    feature = curF.NextFeature()
                    Do Until feature Is Nothing
                        ' Shape is passed where an IPolygon is expected, so the layer must hold
                        ' polygon features.
                        result.Add(Me.CorrectPolygon(feature.Shape))
                        feature = curF.NextFeature()
                    Loop

                Finally
                    'освобождение памяти
                    If (Not feature Is Nothing) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(feature)
                    If (Not curF Is Nothing) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(curF)
                End Try

            Case ETypeArea.Graphic
                ' Takes the polygon held by the dialog, and only while its graphic option is
                ' checked.
                If (Me.diaSource.rbGraphic.Checked = True) Then result.Add(Me.diaSource.GraphicPolygon)
        End Select

' Target of the early exit when no layer is chosen.
MyEnd:
        Return result
    End Function

    ''' <summary>
    ''' Restores the last resource index and area type; with no saved values both read as 0.
    ''' </summary>
    Private Sub MasterLoadBefore()
        Dim ini As New ClassINI(Me.fileSetting)

        diaSource.cbResource.SelectedIndex = ini.ReadNumberKeyValue("WildFire_LoadWizard", "ResourceIndex", 0)
        Dim ETA As ETypeArea = ini.ReadNumberKeyValue("WildFire_LoadWizard", "TypeArea", 0)
        diaSource.rbLayer.Checked = (ETA = ETypeArea.Layer)
        diaSource.rbGraphic.Checked = (ETA = ETypeArea.Graphic)
        ' Each radio button gets its own comparison, so exactly one ends up checked when the
        ' stored value is one of the three area types.
        diaSource.rbNothing.Checked = (ETA = ETypeArea.NULL)

        'выгрузка
        ini = Nothing
    End Sub

    Private Sub MasterLoadAfter()
        Dim ini As New ClassINI(Me.fileSetting)
        ini.WriteNumberKeyValue("WildFire_LoadWizard", "ResourceIndex", diaSource.cbResource.SelectedIndex)
        ' The enum is stored as a number so MasterLoadBefore can convert it back to ETypeArea.
        ini.WriteNumberKeyValue("WildFire_LoadWizard", "TypeArea", diaSource.TypeArea)
        ini = Nothing
    End Sub

    ''' <summary>
    ''' Выбор максимальной по длине части фигуры
    ''' </summary>
    ''' <param name="geoms"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function VerifyCorrectBigArea(ByVal geoms As IGeometryCollection) As ESRI.ArcGIS.Geometry.IPolygon
        Dim L, L0 As Double
        Dim IndexMax As Integer = 0

        Dim i As Integer

        ' Parts are read through ICurve so that Length gives each ring's perimeter.
        L0 = CType(geoms.Geometry(0), ICurve).Length
        For i = 1 To geoms.GeometryCount - 1
            L = CType(geoms.Geometry(i), ICurve).Length
            If (L > L0) Then
                IndexMax = i
                L0 = L
            End If
        Next

        Dim geoms0 As IGeometryCollection = New PolygonClass
        geoms0.AddGeometry(geoms.Geometry(IndexMax))
        ' The spatial reference is set before Simplify, because Simplify uses the reference's
        ' tolerance when it makes the new polygon topologically correct.
        CType(geoms0, ESRI.ArcGIS.Geometry.IGeometry).SpatialReference = CType(geoms, ESRI.ArcGIS.Geometry.IGeometry).SpatialReference
        CType(geoms0, ESRI.ArcGIS.Geometry.ITopologicalOperator).Simplify()
        Return geoms0
    End Function

    ''' <summary>
    ''' Приведение мультиполигон к самой большой фигуре
    ''' </summary>
    ''' <param name="poly"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CorrectPolygon(ByVal poly As ESRI.ArcGIS.Geometry.IPolygon) As ESRI.ArcGIS.Geometry.IPolygon
        Dim Result As ESRI.ArcGIS.Geometry.IPolygon = poly
        Dim geoms As IGeometryCollection = poly

        'корректируем, если полигон состоит из нескольких
        If (geoms.GeometryCount = 1) Then Return Result

        Return Me.VerifyCorrectBigArea(geoms)
    End Function
#End Region

#Region "Функции Мониторинг - База данных"
    Public ReadOnly Property IsReady As Boolean Implements IMonitoringManager.IsReady
        Get
            Return bIsReady
        End Get
    End Property

    ''' <summary>
    ''' Opens the geodatabase at the path if it exists as a folder, otherwise creates it, then makes
    ''' sure both fire classes exist with the required fields, creating any that are missing.
    ''' Returns False and leaves IsReady False for a blank path, a workspace that can be neither
    ''' opened nor created, or any exception while the classes are checked or created.
    ''' </summary>
    Public Function VerifyOrCreateGDB(ByVal fileGDB As String) As Boolean Implements IMonitoringManager.VerifyOrCreateGDB
        Dim bRes As Boolean = False
        bIsReady = False

        ' Whitespace-only paths count as blank.
        If (Trim(fileGDB) = "") Then Return bRes

        'верификация и пересоздание при необходимости
        Dim ws As IFeatureWorkspace = Me.GDB_Verify(fileGDB)
        ' GDB_Verify returns Nothing both when the folder is missing and when opening it fails; in
        ' either case creation is tried next.
        If (ws Is Nothing) Then ws = Me.GDB_Create(fileGDB)
        If (ws Is Nothing) Then Return bRes

        'верификация слоев
        Try
            ' False covers both a missing class and one that fails VerifyClassPoint; either way
            ' GDB_CreateFirePoint is called, which also sets ClassFirePoint.
            If (Me.GDB_VerifyFirePoint(ws) = False) Then GDB_CreateFirePoint(ws)
            If (Me.GDB_VerifyFirePolygon(ws) = False) Then GDB_CreateFirePolygon(ws)
            bRes = True
            bIsReady = True
        Catch ex As Exception

        End Try

        Return bRes
    End Function

    ''' <summary>
    ''' Unlike VerifyOrCreateGDB this only opens: both classes must already exist and pass
    ''' verification. The class fields are cleared first, so after a failed open they never point at
    ''' a previously opened database.
    ''' </summary>
    Public Function OpenGDB(ByVal fileGDB As String) As Boolean Implements IMonitoringManager.OpenGDB
        Dim bRes As Boolean = False
        bIsReady = False

        Try
            Me.ClassFirePoint = Nothing
            Me.ClassFirePolygon = Nothing
            Dim wsf As IWorkspaceFactory = New ESRI.ArcGIS.DataSourcesGDB.FileGDBWorkspaceFactoryClass()
            Dim ws As IFeatureWorkspace = wsf.OpenFromFile(fileGDB, 0)

            Me.ClassFirePoint = ws.OpenFeatureClass("FirePoint")
            If (VerifyClassPoint() = False) Then Return bRes

            ' Openfeatureclass differs from OpenFeatureClass only in letter case, which VB
            ' ignores.
            Me.ClassFirePolygon = ws.Openfeatureclass("FirePolygon")
            If (VerifyClassPolygon() = False) Then Return bRes

            bIsReady = True
            bRes = True
        Catch ex As Exception

        End Try

        Return bRes
    End Function
#End Region

#Region "Функция Мониторинг - Импорт"
    ''' <summary>
    ''' Reads every fire from the chosen map layer into a MonitoringResultClass, then inserts or
    ''' updates records in the point or polygon class according to the dialog's mode, and shows how
    ''' many fires succeeded. Returns False only when the wizard is cancelled, finds no layers, or
    ''' no layer is selected; single-record failures do not change the result. If no mode button
    ''' matches, Result stays 0.
    ''' </summary>
    Public Function MasterImport(ByVal GIS As IGIS, ByVal Indicator As IIndicator) As Boolean Implements IMonitoringManager.MasterImport
        Dim bRes As Boolean = False

        'Выводим мастер на экран
        If (Me.MasterImportWizard(GIS) = False) Then Return bRes

        'Проверяем наличие слоя
        If (diaImport.SelectedLayer Is Nothing) Then Return bRes

        'создаем объект с результатами мониторинга
        Dim mr As IMonitoringResult = New MonitoringResultClass
        mr.OpenFromLayer(diaImport.SelectedLayer)
        ' ReadData runs after OpenFromLayer and before Fires is used for the progress count and
        ' the import loops.
        mr.ReadData()

        Indicator.ShowMessage("Импорт данных о пожарах")
        Indicator.Prepare(mr.Fires.Count)
        Indicator.StartProcess()

        Dim Result As Integer
        ' Example: Add mode with 120 fires, 3 of which throw on insert, shows "Импортировано
        ' записей: 117 из 120".
        If (diaImport.rbInfoAdd.IsChecked = True) Then Result = Me.ImportFire_Add(mr, Indicator)
        If (diaImport.rbInfoUpdate.IsChecked = True) Then
            If (diaImport.rbCompareNumber.IsChecked = True) Then Result = Me.ImportFire_UpdateNumber(mr, Indicator)
            If (diaImport.rbComparePlace.IsChecked = True) Then Result = Me.ImportFire_UpdatePlace(mr, Indicator)
        End If

        Indicator.StopProcess()
        MessageBox.Show("Импортировано записей: " + Result.ToString + " из " + mr.Fires.Count.ToString)

        bRes = True
        Return bRes
    End Function

#Region "Вспомогательные подпрограммы"
    ''' <summary>
    ''' Показ мастера
    ''' </summary>
    ''' <param name="GIS"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MasterImportWizard(ByVal GIS As IGIS) As Boolean
        Dim bRes As Boolean = False

        'Получаем слои и графику с карты
        Dim ls As List(Of IFeatureLayer) = GIS.DefineMonitoringLayers()
        If (ls Is Nothing OrElse ls.Count = 0) Then
            MessageBox.Show("Отсутствуют слои для импорта")
            Return bRes
        End If

        'Инициализация диалогового окна
        If (diaImport Is Nothing) Then
            diaImport = New DialogImport
            MasterImportBefore()
        End If

        'запуск и выдача мастера на экран
        diaImport.Prepare(ls)
        If (diaImport.ShowDialog <> Windows.Forms.DialogResult.OK) Then Return bRes

        MasterImportAfter()

        bRes = True
        Return bRes
    End Function

    ''' <summary>
    ''' Maps stored integers onto radio groups: Info 0 add, 1 update; Compare 0 by number, 1 by
    ''' place; Point 0 update geometry, 1 keep; Polygon 0 union, 1 replace, 2 keep. Without saved
    ''' values: add, compare by number, distance 2, hour window 48, update point geometry, union
    ''' polygons. A stored value outside a group's range leaves every button of that group
    ''' unchecked.
    ''' </summary>
    Private Sub MasterImportBefore()
        Dim ini As New ClassINI(Me.fileSetting)

        Dim ind As Integer = ini.ReadNumberKeyValue("WildFire_ImportWizard", "Info", 0)
        diaImport.rbInfoAdd.IsChecked = (ind = 0)
        diaImport.rbInfoUpdate.IsChecked = (ind = 1)
        diaImport.seCompareDistance.Value = ini.ReadNumberKeyValue("WildFire_ImportWizard", "CompareDistance", 2)
        diaImport.seCompareHour.Value = ini.ReadNumberKeyValue("WildFire_ImportWizard", "CompareHour", 48)
        ind = ini.ReadNumberKeyValue("WildFire_ImportWizard", "Compare", 0)
        diaImport.rbCompareNumber.IsChecked = (ind = 0)
        diaImport.rbComparePlace.IsChecked = (ind = 1)

        Dim indP As Integer = ini.ReadNumberKeyValue("WildFire_ImportWizard", "Point", 0)
        diaImport.rbPointUpdate.IsChecked = (indP = 0)
        diaImport.rbPointNothing.IsChecked = (indP = 1)

        Dim indPl As Integer = ini.ReadNumberKeyValue("WildFire_ImportWizard", "Polygon", 0)
        diaImport.rbPolygonUnion.IsChecked = (indPl = 0)
        diaImport.rbPolygonUpdate.IsChecked = (indPl = 1)
        diaImport.rbPolygonNothing.IsChecked = (indPl = 2)

        ini = Nothing
    End Sub

    ''' <summary>
    ''' Writes the same codes MasterImportBefore reads; a group with no checked button keeps its
    ''' earlier saved value, since nothing is written for it.
    ''' </summary>
    Private Sub MasterImportAfter()
        Dim ini As New ClassINI(Me.fileSetting)

        If (diaImport.rbInfoAdd.IsChecked = True) Then ini.WriteNumberKeyValue("WildFire_ImportWizard", "Info", 0)
        If (diaImport.rbInfoUpdate.IsChecked = True) Then ini.WriteNumberKeyValue("WildFire_ImportWizard", "Info", 1)
        ini.WriteNumberKeyValue("WildFire_ImportWizard", "CompareDistance", Convert.ToDouble(diaImport.seCompareDistance.Value))
        ini.WriteNumberKeyValue("WildFire_ImportWizard", "CompareHour", Convert.ToDouble(diaImport.seCompareHour.Value))
        If (diaImport.rbCompareNumber.IsChecked = True) Then ini.WriteNumberKeyValue("WildFire_ImportWizard", "Compare", 0)
        If (diaImport.rbComparePlace.IsChecked = True) Then ini.WriteNumberKeyValue("WildFire_ImportWizard", "Compare", 1)

        If (diaImport.rbPointUpdate.IsChecked = True) Then ini.WriteNumberKeyValue("WildFire_ImportWizard", "Point", 0)
        If (diaImport.rbPointNothing.IsChecked = True) Then ini.WriteNumberKeyValue("WildFire_ImportWizard", "Point", 1)

        If (diaImport.rbPolygonUnion.IsChecked = True) Then ini.WriteNumberKeyValue("WildFire_ImportWizard", "Polygon", 0)
        If (diaImport.rbPolygonUpdate.IsChecked = True) Then ini.WriteNumberKeyValue("WildFire_ImportWizard", "Polygon", 1)
        If (diaImport.rbPolygonNothing.IsChecked = True) Then ini.WriteNumberKeyValue("WildFire_ImportWizard", "Polygon", 2)

        ini = Nothing
    End Sub

    ''' <summary>
    ''' The target class follows the import's geometry type; each fire is inserted as a new record
    ''' with no duplicate check, and a failing fire is skipped without stopping the rest. The
    ''' indicator advances once per fire whether or not it succeeded.
    ''' </summary>
    Private Function ImportFire_Add(ByVal mr As IMonitoringResult, ByVal Indicator As IIndicator) As Integer
        Dim cd As IFeatureClass
        If (mr.IsPoint = True) Then
            cd = ClassFirePoint
        Else
            cd = ClassFirePolygon
        End If

        Dim Count As Integer = 0
        For Each f As IFire In mr.Fires
            Try
                ImportFire_AddRecord(cd, f)
                Count += 1
            Catch ex As Exception

            End Try
            Indicator.StepIndicator()
        Next

        Return Count
    End Function

    ''' <summary>
    ''' Matches existing records by exact FireNumber: no match inserts a new record; otherwise the
    ''' first matching record is updated, points keeping or replacing geometry by rbPointUpdate and
    ''' polygons following UpdatePolygon. Count grows for inserts and updates alike.
    ''' </summary>
    Private Function ImportFire_UpdateNumber(ByVal mr As IMonitoringResult, ByVal Indicator As IIndicator) As Integer
        Dim cd As IFeatureClass
        If (mr.IsPoint = True) Then
            cd = ClassFirePoint
        Else
            cd = ClassFirePolygon
        End If

        Dim Count As Integer = 0
        Dim filt As IQueryFilter = New QueryFilter
        For Each f As IFire In mr.Fires
            Try
                ' Single quotes are doubled so a number such as 12'A becomes FireNumber='12''A'
                ' and stays a valid SQL string literal.
                filt.WhereClause = "FireNumber='" + Replace(f.FireNumber, "'", "''") + "'"
                ' The continuation lines form one If / Else If / Else: insert when nothing
                ' matches, else point update, else polygon update.
                If (cd.FeatureCount(filt) = 0) Then ImportFire_AddRecord(cd, f) _
                Else If (mr.IsPoint = True) Then ImportFire_UpdatePointRecord(cd, filt, f, diaImport.rbPointUpdate.IsChecked) _
                Else ImportFire_UpdatePolygonRecord(cd, filt, f, diaImport.UpdatePolygon)

                Count += 1
            Catch ex As Exception

            End Try

            Indicator.StepIndicator()
        Next

        Return Count
    End Function

    ''' <summary>
    ''' Matches by place and time: candidates are records whose geometry intersects a buffer of
    ''' LimitDistance around the fire and whose DateFirst lies within LimitHour hours before the
    ''' fire date. No candidate inserts a new record; otherwise the candidate nearest to the fire is
    ''' updated.
    ''' </summary>
    Private Function ImportFire_UpdatePlace(ByVal mr As IMonitoringResult, ByVal Indicator As IIndicator) As Integer
        Dim cd As IFeatureClass
        If (mr.IsPoint = True) Then
            cd = ClassFirePoint
        Else
            cd = ClassFirePolygon
        End If

        Dim Count As Integer = 0
        Dim Filt As ISpatialFilter = New SpatialFilter
        Dim SRef As ISpatialReference = CType(cd, IGeoDataset).SpatialReference

        'выполняется перебор объектов из импорта
        Filt.SpatialRel = esriSpatialRelEnum.esriSpatialRelIntersects
        For Each f As IFire In mr.Fires
            Try
                Filt.Geometry = ImportFire_GetBuffer(f.Shape)
                ' With LimitHour 48 the window runs from 48 hours before FireDate up to FireDate
                ' itself, both ends inclusive, so a record first seen after the new fire's date is
                ' not matched.
                Filt.WhereClause = "DateFirst >= date '" & Format(f.FireDate.AddHours(-(diaImport.LimitHour)), "yyyy-MM-dd HH:mm:ss") & "' AND DateFirst <= date '" & Format(f.FireDate, "yyyy-MM-dd HH:mm:ss") & "'"
                If (cd.FeatureCount(Filt) = 0) Then ImportFire_AddRecord(cd, f) _
                Else If (mr.IsPoint = True) Then ImportFire_UpdatePointRecordNear(cd, Filt, f, diaImport.rbPointUpdate.IsChecked) _
                Else ImportFire_UpdatePolygonRecordNear(cd, Filt, f, diaImport.UpdatePolygon)

                Count += 1
            Catch ex As Exception

            End Try
            Indicator.StepIndicator()
        Next

        Return Count
    End Function

    ''' <summary>
    ''' Fields are written by position, matching the order AddGroupField creates: OBJECTID 0, SHAPE
    ''' 1, FireNumber 2, InfoSource 3, Latitude 4, Longitude 5, DateFirst 6, DateLast 7, Active 8. A
    ''' new record gets the fire date as both first and last observation and Active 1.
    ''' </summary>
    Private Sub ImportFire_AddRecord(ByVal classDest As IFeatureClass, ByVal f As IFire)
        Dim td As IFeature = classDest.CreateFeature()

        'записываем основные данные
        td.Shape = f.Shape
        td.Value(2) = f.FireNumber
        td.Value(3) = f.Source
        td.Value(4) = f.Latitude
        td.Value(5) = f.Longitude
        td.Value(6) = f.FireDate
        td.Value(7) = f.FireDate
        td.Value(8) = 1

        'записываем
        td.Store()
    End Sub

    ''' <summary>
    ''' Updates only the first record the update cursor returns; DateFirst is overwritten with the
    ''' fire date, DateLast with the current time, and Active is set back to 1. The cursor is
    ''' released explicitly because a COM cursor holds database resources until freed.
    ''' </summary>
    Private Sub ImportFire_UpdatePointRecord(ByVal classDest As IFeatureClass, ByVal filt As IQueryFilter, ByVal f As IFire, ByVal changeGeometry As Boolean)
        Dim cur As IFeatureCursor = classDest.Update(filt, False)
        Dim td As IFeature = cur.NextFeature()

        If (td Is Nothing = False) Then
            If (changeGeometry = True) Then td.Shape = f.Shape
            td.Value(2) = f.FireNumber
            td.Value(3) = f.Source
            td.Value(4) = f.Latitude
            td.Value(5) = f.Longitude
            td.Value(6) = f.FireDate
            td.Value(7) = Now
            td.Value(8) = 1
            td.Store()
        End If
        System.Runtime.InteropServices.Marshal.FinalReleaseComObject(cur)
    End Sub

    ''' <summary>
    ''' Updates the candidate nearest to the fire, fetched by OID; here DateFirst is left as stored
    ''' and DateLast becomes the fire date, unlike ImportFire_UpdatePointRecord, which resets
    ''' DateFirst. Nothing changes when ImportFire_GetNearest finds no candidate.
    ''' </summary>
    Private Sub ImportFire_UpdatePointRecordNear(ByVal classDest As IFeatureClass, ByVal filt As IQueryFilter, ByVal f As IFire, ByVal changeGeometry As Boolean)
        Dim OID As Integer = -1
        OID = Me.ImportFire_GetNearest(classDest, filt, f)
        If (OID = -1) Then Exit Sub

        Dim td As IFeature = classDest.GetFeature(OID)
        If (changeGeometry = True) Then td.Shape = f.Shape
        td.Value(2) = f.FireNumber
        td.Value(3) = f.Source
        td.Value(4) = f.Latitude
        td.Value(5) = f.Longitude
        td.Value(7) = f.FireDate
        td.Value(8) = 1

        td.Store()
    End Sub

    ''' <summary>
    ''' typeUpdate 0 unions the stored shape with the new one, 1 replaces it, 2 or any other value
    ''' keeps it; attributes are written in every case, with DateFirst set to the fire date and
    ''' DateLast to the current time.
    ''' </summary>
    Private Sub ImportFire_UpdatePolygonRecord(ByVal classDest As IFeatureClass, ByVal filt As IQueryFilter, ByVal f As IFire, ByVal typeUpdate As Short)
        Dim cur As IFeatureCursor = classDest.Update(filt, False)
        Dim td As IFeature = cur.NextFeature()

        If (td Is Nothing = False) Then
            Select Case typeUpdate
                Case 0 'объединение 
                    Dim Pl As IPolygon = td.Shape
                    ' Union returns a new geometry, which is assigned back to the feature before
                    ' Store.
                    td.Shape = CType(Pl, ITopologicalOperator).Union(f.Shape)
                Case 1 'заменить
                    td.Shape = f.Shape
                Case 2 'не менять

            End Select

            td.Value(2) = f.FireNumber
            td.Value(3) = f.Source
            td.Value(4) = f.Latitude
            td.Value(5) = f.Longitude
            td.Value(6) = f.FireDate
            td.Value(7) = Now
            td.Value(8) = 1
            td.Store()
        End If
        System.Runtime.InteropServices.Marshal.FinalReleaseComObject(cur)
    End Sub

    ''' <summary>
    ''' Same shape and attribute rules as ImportFire_UpdatePolygonRecord, applied to the nearest
    ''' candidate from ImportFire_GetNearest instead of the first filter match.
    ''' </summary>
    Private Sub ImportFire_UpdatePolygonRecordNear(ByVal classDest As IFeatureClass, ByVal filt As IQueryFilter, ByVal f As IFire, ByVal typeUpdate As Short)
        Dim OID As Integer = -1
        OID = Me.ImportFire_GetNearest(classDest, filt, f)
        If (OID = -1) Then Exit Sub

        Dim td As IFeature = classDest.GetFeature(OID)
        Select Case typeUpdate
            Case 0 'объединение 
                Dim Pl As IPolygon = td.Shape
                td.Shape = CType(Pl, ITopologicalOperator).Union(f.Shape)
            Case 1 'заменить
                td.Shape = f.Shape
            Case 2 'не менять

        End Select
        td.Value(2) = f.FireNumber
        td.Value(3) = f.Source
        td.Value(4) = f.Latitude
        td.Value(5) = f.Longitude
        td.Value(6) = f.FireDate
        td.Value(7) = Now
        td.Value(8) = 1

        td.Store()
    End Sub

    ''' <summary>
    ''' Builds the search area for place matching: the shape is buffered by LimitDistance in the
    ''' projected system from SRWGS, so the distance is in that system's linear unit rather than in
    ''' degrees. The input is cloned before projecting so the fire's own shape is not moved; a shape
    ''' already in that system, compared by name, is buffered directly.
    ''' </summary>
    Private Function ImportFire_GetBuffer(ByVal fireShape As IGeometry) As IGeometry
        'Проецируем объект в проекцию WGS
        Dim Sref As ISpatialReference = fireShape.SpatialReference
        Dim gb As IGeometry
        If (Sref.Name <> SRWGS.Name) Then
            gb = CType(fireShape, IClone).Clone
            gb.Project(SRWGS)
        Else
            gb = fireShape
        End If

        '  Получаем буфер
        Dim p As IPolygon = CType(gb, ITopologicalOperator).Buffer(diaImport.LimitDistance)

        ' The buffer goes back into the fire's own coordinate system before it is used as the
        ' filter geometry.
        If (Sref.Name <> SRWGS.Name) Then p.Project(Sref)

        Return p
    End Function

    ''' <summary>
    ''' Returns the OID of the filtered record closest to the fire shape, or -1 when there is none.
    ''' The starting threshold LimitDistance + 1 means that with LimitDistance 2 a record at
    ''' distance 2.5 still qualifies while one at 3 does not.
    ''' </summary>
    Private Function ImportFire_GetNearest(ByVal classDest As IFeatureClass, ByVal filt As IQueryFilter, ByVal f As IFire) As Integer
        Dim cur As IFeatureCursor = classDest.Update(filt, False)
        Dim d As Double
        Dim dm As Double = diaImport.LimitDistance + 1
        Dim fi As IFeature
        Dim g As IGeometry
        Dim OID As Integer = -1

        fi = cur.NextFeature()
        Do Until fi Is Nothing
            g = fi.Shape
            d = CType(g, IProximityOperator).ReturnDistance(f.Shape)
            If (d < dm) Then
                dm = d
                OID = fi.OID
            End If
            fi = cur.NextFeature()
        Loop

        System.Runtime.InteropServices.Marshal.FinalReleaseComObject(cur)

        Return OID
    End Function

    ''' <summary>
    ''' Created once from the spatial reference factory and cached in esriSRWGS;
    ''' ImportFire_GetBuffer relies on it for both projection and buffering.
    ''' </summary>
    Private ReadOnly Property SRWGS As ISpatialReference
        Get
            If (esriSRWGS Is Nothing) Then
                Dim SrfFactory As ISpatialReferenceFactory = New SpatialReferenceEnvironment
                esriSRWGS = SrfFactory.CreateProjectedCoordinateSystem(3395)
            End If
            Return esriSRWGS
        End Get
    End Property
#End Region
#End Region

#Region "Функция Мониторинг - Визуализация"
    ''' <summary>
    ''' Requires an open, verified database holding at least one fire record; after the dialog and a
    ''' save-location prompt it creates a new file geodatabase and copies the records in the date
    ''' range into it. Nothing means a precondition failed or the user cancelled, while an empty
    ''' list with a message means nothing fell in the range.
    ''' </summary>
    Public Function MasterVision(ByVal Indicator As IIndicator, ByVal Setting As SSetting) As List(Of IMonitoringResult) Implements IMonitoringManager.MasterVision
        Dim res As List(Of IMonitoringResult) = Nothing

        'проверка работоспособности
        If (Me.IsReady = False) Then Return res

        'проверяем наличие данных
        If (Me.IsExistsDataFire() = False) Then Return res

        'Показываем мастер
        If (Me.MasterVisionWizard(Setting) = False) Then Return res

        'открытие формы с вопросом о месте сохранения результатов мониторинга
        If (Me.MasterSaveGeodatabase() = False) Then Return res

        'Создаем новую БД
        CreateGDBResult()

        'копируем точечные и (или) полигональные данные
        Dim cnt As Integer
        Dim str As String
        res = New List(Of IMonitoringResult)
        If (diaVision.IsPoint = True) Then
            cnt = VisionCopyPointData(Indicator)
            ' A class that ends up empty is not returned, though it stays in the new geodatabase.
            If (cnt > 0) Then
                ' The layer name carries the chosen period in dd/MM/yy form.
                str = "Термоточки архив (" & Format(diaVision.DateStart, "dd/MM/yy") & " - " & Format(diaVision.DateFinal, "dd/MM/yy") & ")"
                res.Add(GetNewMonitoringResult(str, Me.fcPoint))
            End If
        End If
        If (diaVision.IsPolygon = True) Then
            cnt = VisionCopyPolygonData(Indicator)
            If (cnt > 0) Then
                str = "Термополигоны архив (" & Format(diaVision.DateStart, "dd/MM/yy") & " - " & Format(diaVision.DateFinal, "dd/MM/yy") & ")"
                res.Add(GetNewMonitoringResult(str, Me.fcPolygon))
            End If
        End If
        If (res.Count = 0) Then MessageBox.Show("Нет данных за этот период", "Сообщение", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return res
    End Function

#Region "Вспомогательные подпрограммы"
    ''' <summary>
    ''' Settings are restored only on first creation, while Prepare receives both current fire
    ''' classes on every call.
    ''' </summary>
    Private Function MasterVisionWizard(ByVal Setting As SSetting) As Boolean
        Dim bRes As Boolean = False

        If (Me.diaVision Is Nothing) Then
            Me.diaVision = New DialogVision
            Me.MasterVisionBefore()
        End If

        Me.diaVision.Prepare(Setting, Me.ClassFirePoint, Me.ClassFirePolygon)
        If (Me.diaVision.ShowDialog <> Windows.Forms.DialogResult.OK) Then Return bRes

        Me.MasterVisionAfter()

        Return True
    End Function

    ''' <summary>
    ''' Without saved values the period is the last seven days up to now, with points on and
    ''' polygons off.
    ''' </summary>
    Private Sub MasterVisionBefore()
        Dim ini As New ClassINI(Me.fileSetting)

        diaVision.dtpBegin.Value = ini.ReadDateKeyValue("WildFire_VisionWizard", "Begin", Now.AddDays(-7))
        diaVision.dtpEnd.Value = ini.ReadDateKeyValue("WildFire_VisionWizard", "End", Now)
        diaVision.ckPoint.Checked = ini.ReadBooleanKeyValue("WildFire_VisionWizard", "Point", True)
        diaVision.ckPolygon.Checked = ini.ReadBooleanKeyValue("WildFire_VisionWizard", "Polygon", False)

        ini = Nothing
    End Sub

    Private Sub MasterVisionAfter()
        Dim ini As New ClassINI(Me.fileSetting)
        ini.WriteDateKeyValue("WildFire_VisionWizard", "Begin", diaVision.dtpBegin.Value)
        ini.WriteDateKeyValue("WildFire_VisionWizard", "End", diaVision.dtpEnd.Value)
        ini.WriteBooleanKeyValue("WildFire_VisionWizard", "Point", diaVision.ckPoint.Checked)
        ini.WriteBooleanKeyValue("WildFire_VisionWizard", "Polygon", diaVision.ckPolygon.Checked)
        ini = Nothing
    End Sub

    ''' <summary>
    ''' Asks for a location and name for a new file geodatabase; FinalLocation gives the containing
    ''' folder and Name the new database name, both kept for CreateGDBResult. Cancel returns False
    ''' and leaves the previous values in place.
    ''' </summary>
    Private Function MasterSaveGeodatabase() As Boolean
        Dim bRes As Boolean = False

        'Диалог указания куда сохрнять результаты мониторинга
        Dim dia As IGxDialog = New GxDialogClass
        Dim disFlt As IGxObjectFilter = New GxFilterFileGeodatabases
        dia.ObjectFilter = disFlt
        dia.Title = "Укажите файловую базу геоданных для сохранения результатов"
        ' 0 is passed as the parent window handle.
        If dia.DoModalSave(0) Then
            Dim gxo As IGxObject = dia.FinalLocation
            catalogResult = gxo.FullName
            nameResult = dia.Name
            bRes = True
        End If

        dia = Nothing
        disFlt = Nothing

        Return bRes
    End Function

    ''' <summary>
    ''' Creates the geodatabase at catalogResult with the name nameResult, then the classes for the
    ''' selected types. Exceptions are not caught here and propagate out of MasterVision.
    ''' </summary>
    Private Sub CreateGDBResult()
        Dim WsFact As IWorkspaceFactory = Nothing
        WsFact = New ESRI.ArcGIS.DataSourcesGDB.FileGDBWorkspaceFactoryClass
        Dim PropSet As IPropertySet = New PropertySet

        Dim wsN As IName = WsFact.Create(catalogResult, nameResult, PropSet, 0)
        Dim ws As IFeatureWorkspace = wsN.Open()

        If diaVision.IsPoint = True Then Me.CreateFirePoint(ws)
        If diaVision.IsPolygon = True Then Me.CreateFirePolygon(ws)
    End Sub

    ''' <summary>
    ''' The result class copies the spatial reference of the source point class and uses the reduced
    ''' AddGroupField2 schema, so positions 2 to 6 in the copy loop line up with FireNumber, Source,
    ''' Latitude, Longitude and FireDate.
    ''' </summary>
    Private Sub CreateFirePoint(ByVal space As IFeatureWorkspace)
        Dim Fields As IFieldsEdit = New Fields

        Fields.AddField(Field_AddOID())
        Fields.AddField(Field_AddShape(esriGeometryType.esriGeometryPoint, CType(ClassFirePoint, IGeoDataset).SpatialReference))
        Me.AddGroupField2(Fields)

        Dim UidFeatureClass As UID = New UIDClass
        UidFeatureClass.Value = "esriGeoDatabase.Feature"

        Me.fcPoint = space.CreateFeatureClass("FirePoint", Fields, UidFeatureClass, Nothing, esriFeatureType.esriFTSimple, "SHAPE", "")
    End Sub

    ''' <summary>
    ''' Built like CreateFirePoint, with polygon geometry and the spatial reference read from
    ''' ClassFirePoint.
    ''' </summary>
    Private Sub CreateFirePolygon(ByVal space As IFeatureWorkspace)
        Dim Fields As IFieldsEdit = New Fields

        Fields.AddField(Field_AddOID())
        Fields.AddField(Field_AddShape(esriGeometryType.esriGeometryPolygon, CType(ClassFirePoint, IGeoDataset).SpatialReference))
        Me.AddGroupField2(Fields)

        Dim UidFeatureClass As UID = New UIDClass
        UidFeatureClass.Value = "esriGeoDatabase.Feature"

        Me.fcPolygon = space.CreateFeatureClass("FirePolygon", Fields, UidFeatureClass, Nothing, esriFeatureType.esriFTSimple, "SHAPE", "")
    End Sub

    ''' <summary>
    ''' Закачка точек с тематики о пожарах
    ''' </summary>
    ''' <param name="Indicator"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function VisionCopyPointData(ByVal Indicator As IIndicator) As Integer
        Dim fur As IQueryFilter = Nothing
        Dim fcr As IFeatureCursor = Nothing
        Dim fr As IFeature = Nothing
        Dim VisionCount As Integer = 0

        Try
            'Создаем курсор
            fur = New QueryFilter
            fur.WhereClause = "DateFirst >= date '" & Format(Me.diaVision.DateStart, "yyyy-MM-dd HH:mm:ss") & "' AND DateFirst <= date '" & Format(Me.diaVision.DateFinal, "yyyy-MM-dd HH:mm:ss") & "'"
            Indicator.ShowMessage("Копирование точечных данных...")
            ' The count uses the same filter, so the indicator's range matches the number of loop
            ' steps.
            Indicator.Prepare(ClassFirePoint.FeatureCount(fur))
            fcr = Me.ClassFirePoint.Search(fur, False)
            fr = fcr.NextFeature

            Dim fw As IFeature
            Do Until fr Is Nothing
                fw = fcPoint.CreateFeature
                fw.Shape = fr.Shape
                fw.Value(2) = fr.Value(2)
                fw.Value(3) = fr.Value(3)
                fw.Value(4) = fr.Value(4)
                fw.Value(5) = fr.Value(5)
                fw.Value(6) = fr.Value(6)
                fw.Store()
                fr = fcr.NextFeature
                VisionCount += 1
                Indicator.StepIndicator()
            Loop
            Indicator.StopProcess()

        Finally
            ' fr is Nothing after a complete loop, so these releases matter when a copy throws
            ' partway; the filter is a COM object and is released as well.
            If (Not fr Is Nothing) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(fr)
            If (Not fcr Is Nothing) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(fcr)
            If (Not fur Is Nothing) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(fur)
        End Try

        Return VisionCount
    End Function

    ''' <summary>
    ''' Same copy as VisionCopyPointData, from ClassFirePolygon into fcPolygon.
    ''' </summary>
    Private Function VisionCopyPolygonData(ByVal Indicator As IIndicator) As Integer
        Dim fur As IQueryFilter = Nothing
        Dim fcr As IFeatureCursor = Nothing
        Dim fr As IFeature = Nothing
        Dim VisionCount As Integer = 0

        Try
            'Создаем курсор
            fur = New QueryFilter
            fur.WhereClause = "DateFirst >= date '" & Format(Me.diaVision.DateStart, "yyyy-MM-dd HH:mm:ss") & "' AND DateFirst <= date '" & Format(Me.diaVision.DateFinal, "yyyy-MM-dd HH:mm:ss") & "'"
            Indicator.ShowMessage("Копирование полигональных данных...")
            Indicator.Prepare(Me.ClassFirePolygon.FeatureCount(fur))
            fcr = Me.ClassFirePolygon.Search(fur, False)
            fr = fcr.NextFeature

            Dim fw As IFeature
            Do Until fr Is Nothing
                fw = fcPolygon.CreateFeature
                fw.Shape = fr.Shape
                fw.Value(2) = fr.Value(2)
                fw.Value(3) = fr.Value(3)
                fw.Value(4) = fr.Value(4)
                fw.Value(5) = fr.Value(5)
                fw.Value(6) = fr.Value(6)
                fw.Store()
                fr = fcr.NextFeature
                VisionCount += 1
                Indicator.StepIndicator()
            Loop
            Indicator.StopProcess()

        Finally
            If (Not fr Is Nothing) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(fr)
            If (Not fcr Is Nothing) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(fcr)
            If (Not fur Is Nothing) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(fur)
        End Try

        Return VisionCount
    End Function

    ''' <summary>
    ''' Wraps a result class as a monitoring result; IsPoint is derived from the class's shape type,
    ''' and ReadData runs only after ClassFire, Name and IsPoint are set.
    ''' </summary>
    Private Function GetNewMonitoringResult(ByVal nameData As String, ByVal fcData As IFeatureClass) As IMonitoringResult
        Dim Mr As IMonitoringResult = New MonitoringResultClass
        Mr.ClassFire = fcData
        Mr.Name = nameData
        Mr.IsPoint = (fcData.ShapeType = ESRI.ArcGIS.Geometry.esriGeometryType.esriGeometryPoint)
        Mr.ReadData()

        Return Mr
    End Function
#End Region
#End Region

#Region "Общие"
    ''' <summary>
    ''' Counts all records of both classes, since a Nothing filter places no condition; Or evaluates
    ''' both counts even when the first is already positive.
    ''' </summary>
    Private Function IsExistsDataFire() As Boolean
        Dim bRes As Boolean = ClassFirePoint.FeatureCount(Nothing) > 0 Or ClassFirePolygon.FeatureCount(Nothing) > 0
        If (bRes = False) Then MessageBox.Show("В базе данных отсутствуют данные о пожарах")
        Return bRes
    End Function
#End Region

#Region "Создание новой базы"
    ''' <summary>
    ''' Splits the path into parent folder and file name because Create takes them separately; for
    ''' example, D:\Work\Fires.gdb gives folder D:\Work and name Fires.gdb. Returns Nothing when
    ''' creating or opening throws.
    ''' </summary>
    Private Function GDB_Create(ByVal filename As String) As IFeatureWorkspace
        Dim space As IFeatureWorkspace = Nothing
        Dim fold As String

        Dim file As String
        Dim wsF As IWorkspaceFactory = Nothing
        wsF = New ESRI.ArcGIS.DataSourcesGDB.FileGDBWorkspaceFactoryClass()

        Dim PropSet As IPropertySet = New PropertySet
        fold = System.IO.Path.GetDirectoryName(filename)
        file = System.IO.Path.GetFileName(filename)

        Try
            Dim n As IName = wsF.Create(fold, file, PropSet, 0)
            space = n.Open()
        Catch ex As Exception

        End Try

        Return space
    End Function

    ''' <summary>
    ''' A file geodatabase is a folder on disk, so a missing folder returns Nothing without trying
    ''' to open; an existing folder that cannot be opened also returns Nothing because the error is
    ''' swallowed.
    ''' </summary>
    Private Function GDB_Verify(ByVal filename As String) As IFeatureWorkspace
        Dim space As IFeatureWorkspace = Nothing

        Dim wsF As IWorkspaceFactory = Nothing
        wsF = New ESRI.ArcGIS.DataSourcesGDB.FileGDBWorkspaceFactoryClass

        If (System.IO.Directory.Exists(filename) = False) Then Return space

        Try
            space = wsF.OpenFromFile(filename, 0)
        Catch ex As Exception

        End Try

        Return space
    End Function

    ''' <summary>
    ''' Creates FirePoint with the full AddGroupField schema in the geographic system made from code
    ''' 4326 and assigns it to ClassFirePoint, so the class is usable without a separate open.
    ''' </summary>
    Private Sub GDB_CreateFirePoint(ByVal space As IFeatureWorkspace)

        '1. Создание системы координат
        Dim SRFact As ISpatialReferenceFactory3 = New SpatialReferenceEnvironment
        Dim SRWGS84 As IGeographicCoordinateSystem = SRFact.CreateGeographicCoordinateSystem(4326)
        Dim Fields As IFieldsEdit = New Fields
        Fields.AddField(Field_AddOID())
        Fields.AddField(Field_AddShape(esriGeometryType.esriGeometryPoint, SRWGS84))
        Me.AddGroupField(Fields)

        Dim UidFeatureClass As UID = New UIDClass
        UidFeatureClass.Value = "esriGeoDatabase.Feature"
        ClassFirePoint = space.CreateFeatureClass("FirePoint", Fields, UidFeatureClass, Nothing, esriFeatureType.esriFTSimple, "SHAPE", "")
    End Sub

    ''' <summary>
    ''' Polygon counterpart of GDB_CreateFirePoint, assigning ClassFirePolygon.
    ''' </summary>
    Private Sub GDB_CreateFirePolygon(ByVal space As IFeatureWorkspace)

        '1. Создание системы координат
        Dim SRFact As ISpatialReferenceFactory3 = New SpatialReferenceEnvironment
        Dim SRWGS84 As IGeographicCoordinateSystem = SRFact.CreateGeographicCoordinateSystem(4326)
        Dim Fields As IFieldsEdit = New Fields
        Fields.AddField(Field_AddOID())
        Fields.AddField(Field_AddShape(esriGeometryType.esriGeometryPolygon, SRWGS84))
        Me.AddGroupField(Fields)

        Dim UidFeatureClass As UID = New UIDClass
        UidFeatureClass.Value = "esriGeoDatabase.Feature"
        ClassFirePolygon = space.CreateFeatureClass("FirePolygon", Fields, UidFeatureClass, Nothing, esriFeatureType.esriFTSimple, "SHAPE", "")
    End Sub
#End Region

#Region "Верификация базы"
    ''' <summary>
    ''' NameExists is checked first, so a missing class returns False instead of raising from
    ''' OpenFeatureClass; an existing class is opened into ClassFirePoint even when it then fails
    ''' VerifyClassPoint.
    ''' </summary>
    Private Function GDB_VerifyFirePoint(ByVal space As IFeatureWorkspace) As Boolean
        Dim bRes As Boolean = False

        Dim ws2 As IWorkspace2 = space
        If (ws2.NameExists(esriDatasetType.esriDTFeatureClass, "FirePoint") = False) Then Return bRes

        ClassFirePoint = space.OpenFeatureClass("FirePoint")
        Return Me.VerifyClassPoint()
    End Function

    ''' <summary>
    ''' Same check as GDB_VerifyFirePoint for FirePolygon, leaving the opened class in
    ''' ClassFirePolygon.
    ''' </summary>
    Private Function GDB_VerifyFirePolygon(ByVal space As IFeatureWorkspace) As Boolean
        Dim bRes As Boolean = False

        Dim ws2 As IWorkspace2 = space
        If (ws2.NameExists(esriDatasetType.esriDTFeatureClass, "FirePolygon") = False) Then Return bRes

        Me.ClassFirePolygon = space.OpenFeatureClass("FirePolygon")
        Return Me.VerifyClassPolygon()
    End Function

    ''' <summary>
    ''' Passes only when the class has point geometry and each of the seven AddGroupField names is
    ''' found; field types and order are not checked.
    ''' </summary>
    Private Function VerifyClassPoint() As Boolean
        Dim bRes As Boolean = False
        If (ClassFirePoint Is Nothing) Then Return bRes

        If (Me.ClassFirePoint.ShapeType <> esriGeometryType.esriGeometryPoint) Then Return bRes
        Dim flds As IFields = Me.ClassFirePoint.Fields
        Dim lst() As String = {"FireNumber", "InfoSource", "Latitude", "Longitude", "DateFirst", "DateLast", "Active"}
        Dim str As String
        For Each str In lst
            If (flds.FindField(str) = -1) Then Return bRes
        Next

        bRes = True
        Return bRes
    End Function

    ''' <summary>
    ''' Same rule as VerifyClassPoint, requiring polygon geometry.
    ''' </summary>
    Private Function VerifyClassPolygon() As Boolean
        Dim bRes As Boolean = False
        If (ClassFirePolygon Is Nothing) Then Return bRes

        If (ClassFirePolygon.ShapeType <> esriGeometryType.esriGeometryPolygon) Then Return bRes
        Dim flds As IFields = ClassFirePolygon.Fields
        Dim lst() As String = {"FireNumber", "InfoSource", "Latitude", "Longitude", "DateFirst", "DateLast", "Active"}
        Dim str As String
        For Each str In lst
            If (flds.FindField(str) = -1) Then Return bRes
        Next

        bRes = True
        Return bRes
    End Function
#End Region

#Region "Вспогательные функции"
    Protected Function Field_AddOID() As IField
        Dim pField As IFieldEdit = New Field
        With pField
            .Name = "OBJECTID"
            .Type = esriFieldType.esriFieldTypeOID
            .AliasName = "Object ID"
            .IsNullable = False
        End With
        Return pField
    End Function

    ''' <summary>
    ''' A Nothing spatial reference falls back to the projected system created from code 3785; the
    ''' single spatial grid of size 10000 is in the chosen reference's units.
    ''' </summary>
    Protected Function Field_AddShape(ByVal typeShape As esriGeometryType, ByVal SpatRef As ISpatialReference) As IField
        Dim pField As IFieldEdit
        Dim pGeomDef As IGeometryDefEdit
        Dim shapeRef As ISpatialReference

        'система координат по умолчанию
        If (SpatRef Is Nothing) Then
            Dim srEnv As SpatialReferenceEnvironmentClass = New SpatialReferenceEnvironmentClass
            shapeRef = srEnv.CreateProjectedCoordinateSystem(3785)
        Else
            shapeRef = SpatRef
        End If

        pGeomDef = New GeometryDef
        With pGeomDef
            .AvgNumPoints = 100
            .GeometryType = typeShape
            .GridCount = 1
            .GridSize(0) = 10000
            .HasM = False
            .HasZ = False
            .SpatialReference = shapeRef
        End With

        pField = New Field
        With pField
            .Name = "SHAPE"
            .Type = esriFieldType.esriFieldTypeGeometry
            .GeometryDef = pGeomDef
            .IsNullable = True
            .Required = True
            .AliasName = "Shape"
        End With
        Return pField
    End Function

    ''' <summary>
    ''' Length is set only when positive, so numeric and date fields keep their default length; a
    ''' default value is set unless Nothing is passed.
    ''' </summary>
    Protected Function Field_New(ByVal nameF As String, ByVal aliasF As String, ByVal typeF As esriFieldType, Optional ByVal lengthF As Integer = 0, Optional ByVal defValue As Object = "") As IField
        Dim pField As IFieldEdit = New Field
        pField.Name = nameF
        pField.AliasName = aliasF
        pField.Type = typeF
        If (lengthF > 0) Then pField.Length = lengthF
        If (Not defValue Is Nothing) Then pField.DefaultValue = defValue
        Return pField
    End Function

    ''' <summary>
    ''' Schema of the working database's fire classes; after OBJECTID and SHAPE this order fixes
    ''' positions 2 to 8 that the import routines write through Value().
    ''' </summary>
    Protected Sub AddGroupField(ByVal pFieldsEdit As IFieldsEdit)
        pFieldsEdit.AddField(Field_New("FireNumber", "№ пожара", esriFieldType.esriFieldTypeString, 10))
        pFieldsEdit.AddField(Field_New("InfoSource", "Источник", esriFieldType.esriFieldTypeString, 20))
        pFieldsEdit.AddField(Field_New("Latitude", "Широта", esriFieldType.esriFieldTypeDouble, , 0))
        pFieldsEdit.AddField(Field_New("Longitude", "Долгота", esriFieldType.esriFieldTypeDouble, , 0))
        pFieldsEdit.AddField(Field_New("DateFirst", "Дата первого наблюдения", esriFieldType.esriFieldTypeDate, , 0))
        pFieldsEdit.AddField(Field_New("DateLast", "Дата последнего наблюдения", esriFieldType.esriFieldTypeDate, , 0))
        pFieldsEdit.AddField(Field_New("Active", "Состояние (0 - закрыт, 1 - активен)", esriFieldType.esriFieldTypeSmallInteger, , 0))
    End Sub

    ''' <summary>
    ''' Reduced schema for the visualization copies: five attributes at positions 2 to 6, with
    ''' Source and FireDate in place of InfoSource and DateFirst, and no DateLast or Active.
    ''' </summary>
    Protected Sub AddGroupField2(ByVal pFieldsEdit As IFieldsEdit)
        pFieldsEdit.AddField(Field_New("FireNumber", "№ пожара", esriFieldType.esriFieldTypeString, 10))
        pFieldsEdit.AddField(Field_New("Source", "Источник", esriFieldType.esriFieldTypeString, 20))
        pFieldsEdit.AddField(Field_New("Latitude", "Широта", esriFieldType.esriFieldTypeDouble, , 0))
        pFieldsEdit.AddField(Field_New("Longitude", "Долгота", esriFieldType.esriFieldTypeDouble, , 0))
        pFieldsEdit.AddField(Field_New("FireDate", "Дата пожара", esriFieldType.esriFieldTypeDate, , 0))
    End Sub
#End Region
End Class
