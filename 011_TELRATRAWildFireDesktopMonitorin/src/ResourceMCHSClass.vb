' Reads wildfire hotspot records from one sheet of an Excel workbook, keeps those that fall inside
' the given zone polygons, and writes them to a new point feature class, either a shapefile or a
' file geodatabase class. The workbook path and sheet name are kept in an INI settings file and
' edited through a dialog; the dialog is created once, filled before it is shown, and read back
' after OK. A selection run in ResourceMasterLoad follows a fixed order. The user first picks the
' output location, then the sheet is read into semicolon-joined lines, each line is decoded into a
' fire point, and the points get the SRGeo spatial reference. The points are then filtered by zone
' and stored. The output folder, layer name and output type chosen at the start are held in fields
' that the later feature class creation step reads.
Imports System.IO
Imports TELRATRA.WildFire.Desktop.Interface
Imports ESRI.ArcGIS.Catalog
Imports ESRI.ArcGIS.CatalogUI
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.DataSourcesGDB
Imports ESRI.ArcGIS.DataSourcesFile
Imports ESRI.ArcGIS.Geometry

Public Class ResourceMCHSClass
    Inherits ResourceClass

#Region "Свойства"
    ''' <summary>
    ''' Full path of the Excel workbook; ResourceCanRead checks that it exists and ReadFile opens
    ''' it.
    ''' </summary>
    Private sFileLink As String
    Public Property FileLink() As String
        Get
            Return sFileLink
        End Get
        Set(ByVal value As String)
            sFileLink = value
        End Set
    End Property

    ''' <summary>
    ''' Sheet to read; ReadFile strips single quotes and dollar signs before matching, so a name
    ''' stored as 'Лист1$' still finds the sheet Лист1.
    ''' </summary>
    Private sSheetName As String
    Public Property SheetName() As String
        Get
            Return sSheetName
        End Get
        Set(ByVal value As String)
            sSheetName = value
        End Set
    End Property
#End Region

#Region "Параметры по умолчанию"
    ''' <summary>
    ''' Settings form, created on the first setup by ResourceSetupInit and reused afterwards, so
    ''' ResourceSetupBefore and ResourceSetupAfter rely on it already existing.
    ''' </summary>
    Private diaMCHS As DialogMCHS
#End Region

#Region "Сохранение результата выборки"
    Private catalogResult As String 'Каталог сохранения
    Private nameResult As String 'Имя сохраняемого класса объектов
    ''' <summary>
    ''' Set by MasterSave and read by CreateDestinationPointData to choose the workspace factory; it
    ''' keeps its previous value if the chosen location matches none of the tested types.
    ''' </summary>
    Private LayerClassType As Integer ' 0 - shape, 1 - FGDB
#End Region

#Region "Переопределение методов ресурса"
    ''' <summary>
    ''' Проверка возможности чтения ресурса
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Function ResourceCanRead() As Boolean
        ' File.Exists returns False for an empty path, so the default empty FileLink leaves the
        ' resource unreadable until a file is set.
        Return File.Exists(FileLink)
    End Function

    ''' <summary>
    ''' Инициализация ресурса
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub ResourceNew()
        MyBase.ResourceNew()
        ResourceDefault()
        resourceName = "Данные МЧС"
        resourceFullName = "Данные центра мониторинга и прогнозирования МЧС России"
        bExistsSetting = True
    End Sub

    ''' <summary>
    ''' Установка параметров по умолчанию
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResourceDefault()

    End Sub

    ''' <summary>
    ''' Чтение настроек ресурса
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub ResourceSettingLoad()
        ' Missing keys fall back to an empty path and the sheet name Лист1; both keys live in the
        ' Data section that ResourceSettingSave writes.
        Dim oINI As New ClassINI(sFileSetting)
        Me.FileLink = oINI.ReadStringKeyValue("Data", "FileLink", "")
        Me.SheetName = oINI.ReadStringKeyValue("Data", "SheetName", "Лист1")
        oINI = Nothing
    End Sub

    ''' <summary>
    ''' Запись настроек ресурса
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub ResourceSettingSave()
        Dim oINI As New ClassINI(sFileSetting)
        oINI.WriteStringKeyValue("Data", "FileLink", Me.FileLink)
        oINI.WriteStringKeyValue("Data", "SheetName", Me.SheetName)
        oINI = Nothing
    End Sub

    ''' <summary>
    ''' Вовзращает описание ресурса
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ResourceDescription() As String
        Dim sStr As String = ""
        sStr &= "Файл данных: " & Me.FileLink & vbCrLf
        sStr &= "Лист: " & Me.SheetName
        Return sStr
    End Function
#End Region

#Region "Переопределение методов настройки ресурса"
    ''' <summary>
    ''' Инициализация  
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub ResourceSetupInit()
        ' The form is created only once, so later setup calls keep the same instance.
        If diaMCHS Is Nothing Then diaMCHS = New DialogMCHS
    End Sub

    ''' <summary>
    ''' Передача значений перед отображением
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub ResourceSetupBefore()
        diaMCHS.edFile.Text = Me.FileLink
        diaMCHS.DefineSheet(Me.FileLink, Me.SheetName)
    End Sub

    ''' <summary>
    ''' Отображение формы настройки
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ResourceSetupOK() As Boolean
        ' Returns True only for OK; any other dialog result counts as cancelled.
        Return diaMCHS.ShowDialog = Windows.Forms.DialogResult.OK
    End Function

    ''' <summary>
    ''' Чтение значений после отображения
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub ResourceSetupAfter()
        Me.FileLink = diaMCHS.edFile.Text
        ' Takes the text of the selected sheet-list item, so a sheet has to be selected when the
        ' dialog closes with OK; the path is taken from the edit box as typed.
        Me.SheetName = diaMCHS.cbSheet.SelectedItem.Text
    End Sub
#End Region

#Region "Переопределение методов выборки"
    ''' <summary>
    ''' Чтение мастер-данных ресурса
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Function ResourceMasterLoad(ByVal Zones As System.Collections.Generic.List(Of ESRI.ArcGIS.Geometry.IPolygon), ByVal Indicator As IIndicator) As System.Collections.Generic.List(Of TELRATRA.WildFire.Desktop.Interface.IMonitoringResult)
        SetLog(-1, "", False, "")


        'Объявления результирующего списка
        Dim Result As List(Of IMonitoringResult) = Nothing

        ' The output location is chosen before any reading, so cancelling the save dialog ends the
        ' run before Excel is started; each early Exit Function returns Nothing instead of a list.
        If MasterSave() = False Then Exit Function
        Indicator.ShowMessage("Чтение файла")
        Dim Datas As New List(Of String) 'Список считанных строк
        ' Datas is filled in place by ReadFile; False means Excel failed, or the sheet or the
        ' КООРДИНАТЫ header was not found.
        If ReadFile(Datas) = False Then Exit Function

        Indicator.ShowMessage("Преобразование данных")
        Dim FiresMCHS As New List(Of FirePointMCHSClass)
        If DecodeData(Datas, FiresMCHS) = False Then Exit Function
        ' The spatial reference must be assigned before SelectFires, which compares it with each
        ' zone's reference.
        SpatialFire(FiresMCHS)

        Indicator.ShowMessage("Выборка данных")
        ' Filters FiresMCHS in place; with no zones every decoded point is kept.
        SelectFires(Zones, FiresMCHS, Indicator)

        'Создание класса
        Dim fcData As IFeatureClass = CreateDestinationPointData()

        ' fcData is Nothing when creation failed; that error has already been logged inside
        ' CreateDestinationPointData.
        Indicator.ShowMessage("Запись точечных данных")
        SavePointFires(FiresMCHS, fcData, Indicator)

        'Объявление рененра  
        Dim Render As IMonitoringResult


        'Создание глобального результата
        Result = New List(Of IMonitoringResult)

        'Создание рененра и заполные его свйоствами
        Render = New TELRATRA.WildFire.Desktop.MonitoringResult.MonitoringResultClass
        Render.ClassFire = fcData
        Render.IsPoint = True
        ' The layer name carries the run date in day-month-year form with dashes; this single
        ' result entry holds all stored points.
        Render.Name = "Термоточки " & Format(Now, "dd-MM-yyyy")
        Result.Add(Render)

        'Сообщение об успешном завершении
        Indicator.StopProcess()

        Return Result

    End Function

#End Region

#Region "Вспомогательные функции ресурса"
    ''' <summary>
    ''' Выбор каталога в котором будет сохранен результат работы
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MasterSave() As Boolean
        ' Returns True only when the user confirms the save dialog; on cancel, catalogResult,
        ' nameResult and LayerClassType keep their previous values.
        Dim bResult As Boolean = False

        'Установка параметров диалога сохранения
        Dim dlg As IGxDialog = New GxDialogClass
        ' The feature class filter limits what the dialog offers and accepts to feature class
        ' locations.
        Dim dlgFilter As IGxObjectFilter = New GxFilterFeatureClassesClass
        dlg.ObjectFilter = dlgFilter
        dlg.Title = "Выберите каталог и введите название слоя"

        'Отображение диалога сохранения
        If dlg.DoModalSave(0) Then
            Dim objName As IGxObject
            objName = dlg.FinalLocation

            'Определения типа выходного объекта
            If TypeOf objName Is GxShapefileDataset Then LayerClassType = 0
            ' A plain folder or a shapefile dataset selects shapefile output, and a geodatabase
            ' selects a file geodatabase class; if several checks match, the last one wins.
            If TypeOf objName Is GxFolder Then LayerClassType = 0
            If TypeOf objName Is GxDatabase Then LayerClassType = 1

            ' FinalLocation gives the container path, while the layer name typed by the user is
            ' kept separately for CreateFeatureClass.
            catalogResult = objName.FullName
            nameResult = dlg.Name

            bResult = True
        End If

        'Очистка объектов
        dlg = Nothing
        dlgFilter = Nothing

        Return bResult
    End Function

    ''' <summary>
    ''' Чтение EXCEl файла
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadFile(ByVal Datas As List(Of String)) As Boolean
        ' Returns True only after the header was found and rows were copied; Datas can still be
        ' empty if the row just below the header has an empty first read cell.
        Dim bResult As Boolean = False

        ' A hidden Excel instance is started for each read and quit on each return path below.
        Dim appExcel As New Microsoft.Office.Interop.Excel.Application
        appExcel.Visible = False

        ' Quotes and dollar signs are removed so names in the 'Sheet$' form still match the plain
        ' sheet name.
        Dim sTempName As String = SheetName.Replace("'", "")
        sTempName = sTempName.Replace("$", "")

        Try
            Dim wbExcel As Microsoft.Office.Interop.Excel.Workbook = appExcel.Workbooks.Open(FileLink)

            'Ищем лист в книге
            Dim wsExcel As Microsoft.Office.Interop.Excel.Worksheet = Nothing
            ' RasSh counts sheets in step with the loop, so Sheets(RasSh) fetches the matching
            ' sheet by its 1-based index.
            Dim RasSh As Integer
            Dim shExcel As Microsoft.Office.Interop.Excel.Worksheet
            RasSh = 1
            For Each shExcel In wbExcel.Sheets
                If shExcel.Name = sTempName Then
                    wsExcel = wbExcel.Sheets(RasSh)
                    Exit For
                End If
                RasSh = RasSh + 1
            Next

            ' When the sheet is missing, Excel is closed and the function returns False.
            If wsExcel Is Nothing Then
                appExcel.Quit()
                appExcel = Nothing
                Exit Function
            End If


            'По очереди проходим по строкам листа, и вычитываем ячейки
            'Как только встречаем строку в которой первая ячейка попадает под шаблон, начинаем с этой строки
            Dim CellExcel As Microsoft.Office.Interop.Excel.Range
            Dim sValue As String
            Dim bFindStartRow As Boolean = False
            ' Start row and column of the КООРДИНАТЫ header; the search covers rows 1 to 20 and
            ' columns 1 to 10 and ignores case by upper-casing each cell value.
            Dim iStartRow As Integer
            Dim iStartCol As Integer
            Dim iRow As Integer, iCol As Integer

            'Проходим по строкам листа
            For iRow = 1 To 20

                'Проходим по ячейкам в строке
                For iCol = 1 To 10

                    'Вычитываем ячейку
                    CellExcel = wsExcel.Cells(iRow, iCol)
                    sValue = CellExcel.Value

                    'Проверяем первые 10 ячеек в строке на шаблон
                    If UCase(sValue) = "КООРДИНАТЫ" Then
                        'Если попали, запоминаем строку в которой находися шаблон
                        'и начинаем с нее искать записи
                        bFindStartRow = True
                        iStartRow = iRow
                        iStartCol = iCol
                        Exit For
                    End If

                Next

                'Если ячейка найдена, выходим из прохода по строкам
                If bFindStartRow = True Then Exit For
            Next


            'Если не найдено стартовая ячейка для считывания
            If bFindStartRow = False Then

                wbExcel = Nothing
                appExcel.Quit()
                appExcel = Nothing

                Exit Function
            End If

            'Стартовая строка
            iRow = iStartRow + 1

            'Цикл по строкам
            Dim sLine As String, sStr As String
            ' Data starts on the row after the header and stops at the first row whose first read
            ' cell is empty, or after row 100000.
            While iRow <= 100000

                sLine = ""

                ' Reads from one column left of the header through column 20, appending each value
                ' and a semicolon. For example, a header in column 3 gives columns 2 to 20, which
                ' is 19 values and 19 semicolons per line.
                For iCol = iStartCol - 1 To 20
                    CellExcel = wsExcel.Cells(iRow, iCol)
                    sStr = CellExcel.Value
                    sLine &= sStr & ";"
                Next

                ' An empty first cell makes the line start with a semicolon, which ends the data
                ' even if later columns hold values.
                If sLine(0) = ";" Then Exit While

                Datas.Add(sLine)
                iRow = iRow + 1
            End While

            'Очистка объектов
            CellExcel = Nothing
            wsExcel = Nothing
            wbExcel = Nothing

            appExcel.Quit()
            appExcel = Nothing

            bResult = True
        Catch ex As Exception
            ' Any Excel failure, such as a workbook that cannot be opened, quits Excel and returns
            ' False.
            If appExcel IsNot Nothing Then appExcel.Quit()
            appExcel = Nothing
        End Try

        Return bResult
    End Function

    ''' <summary>
    ''' Переводит строки в структуру точек
    ''' </summary>
    ''' <param name="Datas">Строки файла</param>
    ''' <param name="Fires">Террмоточки</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DecodeData(ByVal Datas As List(Of String), ByVal Fires As List(Of FirePointMCHSClass)) As Boolean
        ' Lines that DecodeLine rejects are dropped without notice; the function returns True
        ' whenever the loop finishes, even if no line was decoded.
        Dim bResult As Boolean = False
        'Проходим по строкам
        For Each Line As String In Datas
            Dim FirePoint As New FirePointMCHSClass
            If FirePoint.DecodeLine(Line) = True Then
                'Строка успешно считана, заносим его в список термоточек
                Fires.Add(FirePoint)
            End If
        Next
        bResult = True
        Return bResult
    End Function

    ''' <summary>
    ''' Приписка пространственных параметров к закодированным объекты
    ''' </summary>
    ''' <param name="Fires"></param>
    ''' <remarks></remarks>
    Private Sub SpatialFire(ByVal Fires As List(Of FirePointMCHSClass))
        For Each Fire As FirePointMCHSClass In Fires
            ' Assigns SRGeo as each point's coordinate system without projecting, so the decoded
            ' coordinates are taken as already being in SRGeo.
            Fire.Point.SpatialReference = SRGeo
        Next
    End Sub

    ''' <summary>
    ''' Отбирает только те термоточки, которые попадают в зону выборки
    ''' </summary>
    ''' <param name="Zones">Зона выборки</param>
    ''' <param name="Fires">Список термоточек</param>
    ''' <remarks></remarks>
    Private Sub SelectFires(ByVal Zones As List(Of ESRI.ArcGIS.Geometry.IPolygon), ByVal Fires As List(Of FirePointMCHSClass), ByVal Indicator As IIndicator)
        ' With an empty zone list nothing is removed and the indicator is not prepared.
        If Zones.Count > 0 Then

            Dim bContains As Boolean
            Dim iNum As Integer

            Dim FirePoint As IPoint
            Dim PolygonZone As IPolygon

            iNum = 0
            Indicator.Prepare(Fires.Count)
            ' Filters in place: the index advances only for kept points, because RemoveAt shifts
            ' the next point into the same slot. For A, B, C with only B outside, A is kept (index
            ' 1) and B is removed, so C moves to index 1. C is then kept (index 2) and the loop
            ' stops.
            While iNum <= Fires.Count - 1
                bContains = False

                For Each PolygonZone In Zones
                    FirePoint = Fires(iNum).Point

                    ' Reference systems are compared by name only; when the names differ, the
                    ' point is projected into the zone's system before the containment test.
                    If FirePoint.SpatialReference.Name <> PolygonZone.SpatialReference.Name Then
                        FirePoint.Project(PolygonZone.SpatialReference)
                    End If

                    'Проверяем принадлежность термоточки полигонам
                    If CType(PolygonZone, IRelationalOperator).Contains(FirePoint) Then
                        bContains = True
                        Exit For
                    End If
                Next

                If bContains = True Then
                    iNum = iNum + 1
                Else
                    Fires.RemoveAt(iNum)
                End If

                ' Stepped once per examined point, whether kept or removed, which matches the
                ' count given to Prepare.
                Indicator.StepIndicator()
            End While
            Indicator.StopProcess()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Создает классы точечных данных
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateDestinationPointData() As IFeatureClass
        ' Returns Nothing if any step fails; the error text is passed to SetLog with code 130.
        Dim fcOut As IFeatureClass = Nothing

        Try

            'Создание полей
            Dim fEdit As IFieldsEdit = New Fields

            'Добавление полей
            fEdit.AddField(Field_AddOID())
            fEdit.AddField(Field_AddShape(esriGeometryType.esriGeometryPoint, SRGeo))

            ' Every field name stays within 10 characters, the dBASE limit that binds shapefile
            ' output, so the same names work for both output types and SavePointFires can find
            ' them with FindField.
            fEdit.AddField(Field_New("FireNumber", "№ пожара", esriFieldType.esriFieldTypeString, 10, ""))
            fEdit.AddField(Field_New("Source", "Источник", esriFieldType.esriFieldTypeString, 20, ""))
            fEdit.AddField(Field_New("Latitude", "Широта", esriFieldType.esriFieldTypeDouble, 0, 0))
            fEdit.AddField(Field_New("Longitude", "Долгота", esriFieldType.esriFieldTypeDouble, 0, 0))
            fEdit.AddField(Field_New("Town", "Населенный пункт", esriFieldType.esriFieldTypeString, 50, ""))
            fEdit.AddField(Field_New("Azimut", "Азимут", esriFieldType.esriFieldTypeDouble, 0, 0))
            fEdit.AddField(Field_New("Distance", "Расстояние, км", esriFieldType.esriFieldTypeDouble, 0, 0))
            fEdit.AddField(Field_New("RForest", "Лесничество", esriFieldType.esriFieldTypeString, 100, ""))
            fEdit.AddField(Field_New("DateFirst", "Дата первого наблюдения", esriFieldType.esriFieldTypeDate, 0, Now))
            fEdit.AddField(Field_New("DateLast", "Дата последнего наблюдения", esriFieldType.esriFieldTypeDate, 0, Now))
            fEdit.AddField(Field_New("FireDate", "Дата пожара", esriFieldType.esriFieldTypeDate, 0, Now))
            fEdit.AddField(Field_New("RAreaGA", "Площадь регистрации, га", esriFieldType.esriFieldTypeDouble, 0, 0))
            fEdit.AddField(Field_New("RAreaM2", "Площадь регистрации, м2", esriFieldType.esriFieldTypeDouble, 0, 0))

            fEdit.AddField(Field_New("State", "Состояние", esriFieldType.esriFieldTypeString, 100, ""))
            fEdit.AddField(Field_New("DateState", "Дата состояния", esriFieldType.esriFieldTypeDate, 0, Now))
            fEdit.AddField(Field_New("AreaAll", "Площадь, пройденная огнем, всего, га", esriFieldType.esriFieldTypeDouble, 0, 0))
            fEdit.AddField(Field_New("AreaForest", "Площадь, пройденная огнем, лес, га", esriFieldType.esriFieldTypeDouble, 0, 0))
            fEdit.AddField(Field_New("AddAll", "Прирост площади, пройденной огнем, всего, га", esriFieldType.esriFieldTypeDouble, 0, 0))
            fEdit.AddField(Field_New("AddForest", "Прирост площади, пройденной огнем, лес, га", esriFieldType.esriFieldTypeDouble, 0, 0))
            fEdit.AddField(Field_New("Comment", "Примечание", esriFieldType.esriFieldTypeString, 100, ""))


            'Создание объекта
            Dim uid As IUID = New UID
            ' This class ID makes the new class hold plain features, matching the esriFTSimple
            ' type passed below.
            uid.Value = "esriGeoDatabase.Feature"

            'Создание выходного класса объектов
            Dim ObjWork As IWorkspaceFactory = Nothing

            ' LayerClassType picks the workspace factory, so catalogResult has to be a folder for
            ' shapefile output or a file geodatabase for FGDB output.
            If LayerClassType = 0 Then
                ObjWork = New ShapefileWorkspaceFactory
            End If
            If LayerClassType = 1 Then
                ObjWork = New FileGDBWorkspaceFactory
            End If

            'Создание класса объектов
            Dim FeatureWorkSpace As IFeatureWorkspace = ObjWork.OpenFromFile(catalogResult, 0)
            ' "SHAPE" has to match the name of the geometry field that Field_AddShape added to
            ' fEdit.
            fcOut = FeatureWorkSpace.CreateFeatureClass(nameResult, fEdit, uid, Nothing, _
             esriFeatureType.esriFTSimple, "SHAPE", "")

            'Очистка объектов
            fEdit = Nothing
            uid = Nothing
        Catch ex As Exception
            SetLog(130, ex.Message, True, "Create destination point data")
        End Try
        Return fcOut
    End Function

    ''' <summary>
    ''' Записывает термоточки в итоговый класс
    ''' </summary>
    ''' <param name="Fires"></param>
    ''' <param name="fcData"></param>
    ''' <remarks></remarks>
    Private Sub SavePointFires(ByVal Fires As List(Of FirePointMCHSClass), ByVal fcData As IFeatureClass, ByVal Indicator As IIndicator)

        ' Progress covers every fire, including those whose write fails.
        Indicator.Prepare(Fires.Count)

        'Вставка новых объектов выборки
        Dim fFeature As IFeature
        For Each Fire As FirePointMCHSClass In Fires
            ' Each fire is written inside its own Try, so a failing feature is skipped silently
            ' and the remaining fires are still stored.
            Try
                'Создание объекта
                fFeature = fcData.CreateFeature

                'Запись объекта
                fFeature.Shape = Fire.Point

                'Запись атрибутов
                fFeature.Value(fFeature.Fields.FindField("FireNumber")) = Fire.Number
                ' Source records this resource's name rather than a value read from the workbook.
                fFeature.Value(fFeature.Fields.FindField("Source")) = Me.Name
                fFeature.Value(fFeature.Fields.FindField("Latitude")) = Fire.Latitude
                fFeature.Value(fFeature.Fields.FindField("Longitude")) = Fire.Longitude
                fFeature.Value(fFeature.Fields.FindField("Town")) = Fire.Town
                fFeature.Value(fFeature.Fields.FindField("Azimut")) = Fire.Azimut
                fFeature.Value(fFeature.Fields.FindField("Distance")) = Fire.Distance
                fFeature.Value(fFeature.Fields.FindField("RForest")) = Fire.ForestRegion
                fFeature.Value(fFeature.Fields.FindField("DateFirst")) = Fire.DateFirst
                fFeature.Value(fFeature.Fields.FindField("DateLast")) = Fire.DateLast
                ' FireDate takes the last observation date, the same value stored in DateLast.
                fFeature.Value(fFeature.Fields.FindField("FireDate")) = Fire.DateLast
                fFeature.Value(fFeature.Fields.FindField("RAreaGA")) = Fire.RegisterArea
                ' The registered area in hectares is converted to square metres by multiplying by
                ' 100 × 100 = 10,000; for example, 2.5 ha gives 25,000 m².
                fFeature.Value(fFeature.Fields.FindField("RAreaM2")) = Fire.RegisterArea * 100 * 100

                fFeature.Value(fFeature.Fields.FindField("State")) = Fire.State
                fFeature.Value(fFeature.Fields.FindField("DateState")) = Fire.DateState
                fFeature.Value(fFeature.Fields.FindField("AreaAll")) = Fire.AreaAll
                fFeature.Value(fFeature.Fields.FindField("AreaForest")) = Fire.AreaForest
                fFeature.Value(fFeature.Fields.FindField("AddAll")) = Fire.AddAll
                fFeature.Value(fFeature.Fields.FindField("AddForest")) = Fire.AddForest
                fFeature.Value(fFeature.Fields.FindField("Comment")) = Fire.Comment

                'Сохранение объекта
                fFeature.Store()

            Catch ex As Exception

            End Try

            Indicator.StepIndicator()
        Next
        Indicator.StopProcess()
    End Sub
#End Region
End Class
