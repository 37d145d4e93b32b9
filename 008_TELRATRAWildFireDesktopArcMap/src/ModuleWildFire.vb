' Ties an ArcGIS desktop application to wildfire monitoring, fire-forecast and fire-danger
' managers through one SystemWildFire object that the module exposes as systemWF. Setting
' Application subscribes to the document's new/open events and to the current map's layer
' add/delete events, so map layers are mirrored into the WindowWildFire monitoring and forecast
' lists. The public Monitoring, Fire and Danger functions call each manager's Master method, then
' draw the result through the GIS object and list it in the window. Command readiness and the
' system and model switches come from an RSA-encrypted settings file that LoadWildfire reads on
' every Refresh; it fills sMon, sFor, m1–m3, bL and IsRefresh, which IsReady, IsRightSystem and
' IsRightModel report. The constructor builds the indicator, the managers and setup, then the GIS
' object, and finally calls Load, which fixes the file path and runs the first Refresh.
Imports System
Imports System.Environment
Imports System.IO
Imports System.Xml
Imports System.Security.Cryptography
Imports System.Management
Imports System.Text
Imports System.Windows.Forms
Imports TELRATRA.WildFire.Desktop.Interface
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI

Module ModuleWildFire

    'константа лицензии
    Public stateExtension As ESRI.ArcGIS.esriSystem.esriExtensionState

    'система
    Public systemWF As ModuleWildFire.SystemWildFire
    ''' <summary>
    ''' Set to True at the start of each LoadWildfire and turned False by the first check that
    ''' fails; every later check is guarded by it, so reading stops at the first failure.
    ''' </summary>
    Public Ne As Boolean


    'система интерфейса
    Partial Public Class SystemWildFire
        Implements IModule
        Implements IOpportunity
#Region "аттрибуты класса"
        'применение
        '  esriMap - основное рабочее пространство
        Private esriMap As IMap 'рабочее пространство
        ''' <summary>
        ''' Kept so the same document's NewDocument and OpenDocument handlers can be removed when
        ''' another application is assigned.
        ''' </summary>
        Private m_docEvents As ESRI.ArcGIS.ArcMapUI.IDocumentEvents_Event

        Private esriApplication As IApplication
#End Region
#Region "аттрибуты"
        'интерфейс к функционалу
        Private wfSetup As ISetup
        Private wfGIS As IGIS

#End Region
#Region "свойства интерфейса"
        Private wfIndicator As IIndicator
        Private wfMonitoring As IMonitoringManager
        Private wfFire As IFireManager
        Private wfDanger As IDangerManager

        '  Application - текущее приложение
        Public Property Application() As ESRI.ArcGIS.Framework.IApplication Implements IModule.Application
            Get
                Return esriApplication
            End Get
            Set(value As ESRI.ArcGIS.Framework.IApplication)
                ' события прежних документа и карты отключаются; новое приложение получают ГИС и индикатор
                RemoveActiveViewEvents(esriMap)
                ' Removing before re-adding keeps a second assignment from leaving the old
                ' document calling OnNewDocument as well.
                If Not m_docEvents Is Nothing Then
                    RemoveHandler m_docEvents.NewDocument, AddressOf OnNewDocument
                    RemoveHandler m_docEvents.OpenDocument, AddressOf OnNewDocument
                End If
                esriApplication = value
                m_docEvents = Nothing
                ' Assigning Nothing leaves all events detached; GIS and indicator keep whatever
                ' application they were given last.
                If value Is Nothing Then Exit Property
                ' GIS must know the application before DefineApplicationMap runs, because that
                ' method chooses the document type from GIS.TypeGIS and reads Application.Document
                ' through esriApplication set just above.
                wfGIS.Application = value
                wfIndicator.Application = value
                m_docEvents = value.Document
                AddHandler m_docEvents.NewDocument, AddressOf OnNewDocument
                AddHandler m_docEvents.OpenDocument, AddressOf OnNewDocument
                DefineApplicationMap()
                SetupActiveViewEvents(esriMap)
            End Set
        End Property


        ''' <summary>
        ''' Handles both new and opened documents: the map is taken again from the document, its
        ''' layer events are subscribed, and both window lists are redrawn.
        ''' </summary>
        Private Sub OnNewDocument()
            DefineApplicationMap()
            If Not esriMap Is Nothing Then
                SetupActiveViewEvents(esriMap)
            End If
            WindowWildFire.Monitoring_RefreshWindow()
            WindowWildFire.Fire_RefreshWindow()
        End Sub

        '  ActiveView - используемая карта проекта
        Public ReadOnly Property ActiveView() As ESRI.ArcGIS.Carto.IActiveView Implements IModule.ActiveView
            Get
                ' Each read takes the map again from the current document, so the returned view
                ' follows a change of focus map without an event.
                DefineApplicationMap()
                Return esriMap
            End Get
        End Property

        'настройки
        Public ReadOnly Property Setup() As ISetup Implements IModule.Setup
            Get
                Return wfSetup
            End Get
        End Property
        'описание КомпоненTаESRIArcGIS
        Public ReadOnly Property GIS() As IGIS Implements IModule.GIS
            Get
                Return wfGIS
            End Get
        End Property
        ' Indicator - индикаторы пожарной опасности
        Public ReadOnly Property Indicator() As IIndicator Implements IModule.Indicator
            Get
                Return wfIndicator
            End Get
        End Property
        'monitorin
        Public ReadOnly Property Monitoring() As IMonitoringManager Implements IModule.Monitoring
            Get
                Return wfMonitoring
            End Get
        End Property
        'fire
        Public ReadOnly Property Fire() As IFireManager Implements IModule.Fire
            Get
                Return wfFire
            End Get
        End Property
        'Danger
        Public ReadOnly Property Danger() As IDangerManager Implements IModule.Danger
            Get
                Return wfDanger
            End Get
        End Property
#End Region
#Region "свойства обеспечения"
        'обеспечение

        'возвращает право работы с системами мониторинга
        Public Function MonitoringFire() As Boolean Implements IModule.MonitoringFire
            ' The result is True whenever the manager returns a list, even an empty one; only
            ' Nothing gives False.
            MonitoringFire = False
            'спрашиваем у объекта мониторинга новые данные
            Dim mrs As List(Of IMonitoringResult)
            mrs = Monitoring.MasterLoad(GIS, Indicator)

            If Not mrs Is Nothing Then
                MonitoringAddResults(mrs)
                MonitoringFire = True
            End If
            ' Refresh re-reads the settings file, which resets IsRefresh and recomputes every
            ' readiness flag.
            If Rnd(100) < 20 Then
                Refresh()
            End If
        End Function
        Public Function MonitoringImport() As Boolean Implements IModule.MonitoringImport
            MonitoringImport = Monitoring.MasterImport(Me.GIS, Me.Indicator)
            If Rnd(100) < 10 Then
                Refresh()
            End If
        End Function
        Public Function MonitoringVision() As Boolean Implements IModule.MonitoringVision
            MonitoringVision = False
            'ветвь выполнения прогноза изменения слоёв по мине и направлению сканирования
            Dim mrs As List(Of IMonitoringResult)
            'спрашиваем у объекта мониторинга новые данные
            mrs = Monitoring.MasterVision(Me.Indicator, Me.Setup.Setting)
            If Not mrs Is Nothing Then
                MonitoringNewResults(mrs)
                MonitoringVision = True
            End If
            If Rnd(100) < 20 Then
                Refresh()
            End If
        End Function
        ''' <summary>
        ''' Results are read lazily, and only those with at least one fire go to the window and the
        ''' map; names of the others are gathered into one message. Example: A with 3 fires and B
        ''' with none shows A and then one box saying B found nothing.
        ''' </summary>
        Private Sub MonitoringAddResults(ByVal mrs As List(Of IMonitoringResult))
            Dim s As String = ""
            For Each mr As IMonitoringResult In mrs
                If Not mr.IsRead Then
                    'заполняем переданный объкт мониторинга данными
                    Call mr.ReadData()
                End If

                If mr.Fires.Count > 0 Then
                    '  добавляем на окно
                    WindowWildFire.Monitoring_Add(mr)
                    '  добавляем на интерфейс
                    Call wfGIS.ShowMonitoring(mr)
                Else
                    s = s & mr.Name & ": не обнаружено" & vbNewLine
                End If
            Next
            If s <> "" Then
                MessageBox.Show(s, "Сообщение", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Sub
        ''' <summary>
        ''' Same flow as MonitoringAddResults, except results go to the window through
        ''' Monitoring_New instead of Monitoring_Add.
        ''' </summary>
        Private Sub MonitoringNewResults(ByVal mrs As List(Of IMonitoringResult))
            Dim s As String = ""
            For Each mr As IMonitoringResult In mrs
                If Not mr.IsRead Then
                    'заполняем переданный объкт мониторинга данными
                    Call mr.ReadData()
                End If

                If mr.Fires.Count > 0 Then
                    '  добавляем на окно
                    WindowWildFire.Monitoring_New(mr)
                    '  добавляем на интерфейс
                    Call wfGIS.ShowMonitoring(mr)
                Else
                    s = s & mr.Name & ": не обнаружено" & vbNewLine
                End If
            Next
            If s <> "" Then
                MessageBox.Show(s, "Сообщение", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Sub
        'возвращает право работы с системой прогнозирования
        Public Function FireForecast(ByVal mr As IMonitoringResult) As Boolean Implements IModule.FireForecast
            FireForecast = False
            'спрашиваем у объекта мониторинга новые данные
            Dim fr As IFireResult
            ' The same AddForecastState setting is passed to the calculation and to ShowFire, so
            ' drawing matches how the result was built.
            fr = Fire.MasterCalculate(mr, Me.Setup.Setting.AddForecastState, Me.GIS, Me.Indicator)
            '  включаем на интерфейс
            If Not fr Is Nothing Then
                GIS.ShowFire(fr, Me.Setup.Setting.AddForecastState)
                WindowWildFire.Fire_Add(fr)
                FireForecast = True
            End If
        End Function
        Public Function FireDanger(ByVal fr As IFireResult) As Boolean Implements IModule.FireDanger
            FireDanger = False
            Dim dr As IDangerResult
            ' A danger result is only listed in the window; unlike forecasts and monitoring, it is
            ' not drawn through GIS.
            dr = Danger.MasterCalculate(Me.GIS, Me.Indicator, fr)

            If Not dr Is Nothing Then
                WindowWildFire.Danger_New(dr)
                FireDanger = True
            End If
        End Function
        '  создание или изменение модуля
        Public Function ModuleSetup() As Boolean Implements IModule.ModuleSetup
            ModuleSetup = False
            ' The monitoring database is reopened only when the setup dialog reports that the
            ' database itself changed; other setting changes still return True.
            If Setup.MasterChange() Then
                If Setup.ChangeDB Then
                    Call Monitoring.OpenGDB(Setup.Setting.MonitoringDB)
                End If
                ModuleSetup = True
            End If
        End Function
        '  описание модуля
        Public Sub ModuleInfo() Implements IModule.ModuleInfo
            Dim desc As IDescription = New Description.DescriptionClass
            ' Settings are re-read only when the description dialog returns True.
            If desc.MasterDescription() Then Refresh()
            desc = Nothing
        End Sub
        '  готовность команды к выполнению
        Public Function IsReady(ByVal com As ECommand) As Boolean Implements IModule.IsReady
            ' Every command is unready until IsRefresh is True, which only eSys sets after all
            ' earlier file checks passed. A command not listed below is ready on IsRefresh alone.
            ' Example: EFireForecast with sFor False gives False.
            IsReady = IsRefresh
            If IsReady Then
                Select Case com
                    Case ECommand.EMonitoringImport
                        IsReady = Monitoring.IsReady
                    Case ECommand.EMonitoringFire
                        IsReady = Monitoring.IsReady And sMon
                    Case ECommand.EMonitoringVision
                        IsReady = Monitoring.IsReady And sMon
                    Case ECommand.EFireForecast
                        IsReady = sFor
                    Case ECommand.EFireDanger
                        IsReady = sFor
                End Select
            End If
        End Function
        '  результаты мониторинга, найденные на карте
        Public Function DefineMonitoringResult() As List(Of IMonitoringResult) Implements IModule.DefineMonitoringResult
            ' Returns an empty list rather than Nothing when GIS finds no monitoring layers; every
            ' layer found becomes a result, with no completeness check.
            DefineMonitoringResult = Nothing
            Dim fls As List(Of IFeatureLayer) = Me.GIS.DefineMonitoringLayers()
            Dim mrs As List(Of IMonitoringResult) = New List(Of IMonitoringResult)
            If Not fls Is Nothing Then
                For Each fl As IFeatureLayer In fls
                    Dim mr As IMonitoringResult = New MonitoringResult.MonitoringResultClass
                    mr.LayerFire = fl
                    mr.OpenFromLayer(fl)
                    mr.Name = fl.Name
                    mrs.Add(mr)
                Next
            End If
            DefineMonitoringResult = mrs
        End Function
        '  результаты прогноза, найденные на карте
        Public Function DefineFireResult() As List(Of IFireResult) Implements IModule.DefineFireResult
            ' Unlike the monitoring version, layers whose result fails IsCorrect are dropped, so
            ' the list can be shorter than the layer list.
            DefineFireResult = Nothing
            Dim frs As List(Of IFireResult)
            Dim fls As List(Of IFeatureLayer) = Me.GIS.DefineForecastLayers()
            frs = New List(Of IFireResult)
            If Not fls Is Nothing Then
                For Each fl As IFeatureLayer In fls
                    Dim fr As IFireResult = New FireResult.FireResultClass
                    fr.LayerZone = fl
                    fr.OpenFromLayer(fl)
                    fr.Name = fl.Name
                    ' only a complete result (its fire class and data table found) can be read
                    If fr.IsCorrect Then frs.Add(fr)
                Next
            End If
            DefineFireResult = frs
        End Function
        ''' <summary>
        ''' A layer that is both a monitoring and a forecast layer is added to both windows (a forecast layer only when its result is complete). These
        ''' results are opened from the layer and are not read with ReadData.
        ''' </summary>
        Private Sub OnActiveViewEventsItemAdded(ByVal Item As Object)
            ' Only the added item itself is tested, so a group layer is ignored here, along with
            ' any feature layers inside it.
            If TypeOf Item Is IFeatureLayer Then
                If Me.GIS.IsMonitoringLayer(Item) = True Then
                    Dim fl As IFeatureLayer = Item
                    Dim mr As IMonitoringResult = New MonitoringResult.MonitoringResultClass
                    mr.LayerFire = fl
                    mr.OpenFromLayer(fl)
                    mr.Name = fl.Name
                    WindowWildFire.Monitoring_Add(mr)
                End If
                If Me.GIS.IsForecastLayer(Item) = True Then
                    Dim fl As IFeatureLayer = Item
                    Dim forecastResult As IFireResult = New FireResult.FireResultClass
                    forecastResult.LayerZone = fl
                    forecastResult.OpenFromLayer(fl)
                    forecastResult.Name = fl.Name
                    If forecastResult.IsCorrect Then WindowWildFire.Fire_Add(forecastResult)
                End If
            End If
        End Sub
        ''' <summary>
        ''' A feature layer is offered to both window lists, and each list decides whether it holds
        ''' it. A group layer is walked so its nested layers are removed too.
        ''' </summary>
        Private Sub OnActiveViewEventsItemDeleted(ByVal Item As Object)
            If TypeOf Item Is IFeatureLayer Then
                WindowWildFire.Monitoring_MaybeDelete(Item)
                WindowWildFire.Fire_MaybeDelete(Item)
            End If
            If TypeOf Item Is IGroupLayer Then
                CompositeLayerDelete(Item)
            End If
        End Sub

        ''' <summary>
        ''' Walks the group depth-first by index; an empty group does nothing, and nested groups
        ''' recurse.
        ''' </summary>
        Private Sub CompositeLayerDelete(ByVal layGroup As ICompositeLayer)
            Dim i As Integer
            Dim lay As ILayer
            For i = 0 To layGroup.Count - 1
                lay = layGroup.Layer(i)

                If TypeOf lay Is IFeatureLayer Then
                    WindowWildFire.Monitoring_MaybeDelete(lay)
                    WindowWildFire.Fire_MaybeDelete(lay)
                End If

                If TypeOf lay Is IGroupLayer Then
                    CompositeLayerDelete(lay)
                End If
            Next
        End Sub
#End Region
#Region "служебные окна"

#End Region
#Region "служебные свойства"
        ''' <summary>
        ''' The document interface is chosen by TypeGIS: EMap takes the ArcMap focus map, EGlobal
        ''' takes the globe document's scene, and any other value takes the scene document's scene.
        ''' Application must already be set.
        ''' </summary>
        Private Sub DefineApplicationMap()
            Select Case Me.GIS.TypeGIS
                Case ETypeGIS.EMap
                    Dim eMap As ESRI.ArcGIS.ArcMapUI.IMxDocument
                    eMap = Application.Document
                    esriMap = eMap.FocusMap
                Case ETypeGIS.EGlobal
                    Dim eMap As ESRI.ArcGIS.ArcGlobe.IGMxDocument
                    eMap = Application.Document
                    esriMap = eMap.Scene
                Case Else
                    Dim eMap As ESRI.ArcGIS.ArcScene.ISxDocument
                    eMap = Application.Document
                    esriMap = eMap.Scene
            End Select
        End Sub
        ''' <summary>
        ''' If the file is missing, this returns before any flag changes, and because Refresh has
        ''' just cleared IsRefresh, every command stays unready. The fields are read in a fixed
        ''' order: user, expiry date, an unused field, processor ID, board serial, limit, another
        ''' unused field, two system flags, then three model flags.
        ''' </summary>
        Private Sub LoadWildfire()
            Ne = True

            Dim filexml As String
            Dim xDoc As XmlDocument
            Dim xRoot As XmlNode
            Dim xElem As XmlNode

            filexml = fileSe
            If Not File.Exists(filexml) Then Exit Sub

            xDoc = New XmlDocument
            xDoc.Load(filexml)

            ' Expects exactly one node, such as an XML declaration, before the data element; the
            ' cursor then starts at that element's first child.
            xRoot = xDoc.FirstChild
            xRoot = xRoot.NextSibling
            xElem = xRoot.FirstChild

            Dim sk As RSAParameters = New RSAParameters


            ' Fills the key parameters and also the WMI query strings that eProc and eBoard use,
            ' so it must run before those checks.
            DefineQuery(sk)

            Dim cr As RSACryptoServiceProvider = New RSACryptoServiceProvider()
            cr.ImportParameters(sk)

            ' Each read advances xElem, so the order of calls below must match the order of fields
            ' in the file.
            dataUser = ReadStringNode(xElem, "", cr)

            ' A failed check stops all later reads, so the remaining fields, including the system
            ' and model flags, keep their previous values.
            If Ne Then Ne = eDate(ReadStringNode(xElem, "", cr))
            ' Read and discarded so the node cursor stays aligned with the next field.
            If Ne Then ReadStringNode(xElem, "", cr)
            ' The processor ID reported by WMI must equal the decrypted field exactly, including
            ' case and spacing.
            If Ne Then Ne = eProc() = ReadStringNode(xElem, "", cr)
            If Ne Then Ne = eBoard() = ReadStringNode(xElem, "", cr)
            ' The limit field sets bL but never changes Ne, so any text passes this step.
            If Ne Then eLimit(ReadStringNode(xElem, "", cr))
            If Ne Then ReadStringNode(xElem, "", cr)
            If Ne Then eSys(xElem, cr)
            If Ne Then eMod(xElem, cr)

            ' After loading, the key is replaced and the WMI strings are cleared, so eProc and
            ' eBoard only have queries during LoadWildfire.
            sk = New RSAParameters
            UpdateQuery()
        End Sub


        ''' <summary>
        ''' Field text is hex bytes joined by '-', for example "0A-FF-3C" giving bytes 10, 255 and
        ''' 60. These are decrypted with PKCS#1 v1.5 padding (fOAEP False) and decoded as UTF-16
        ''' little-endian. The cursor moves on before decryption, and a decryption failure throws
        ''' out of Refresh.
        ''' </summary>
        Private Function ReadStringNode(ByRef xElem As XmlNode, ByVal def As String, ByVal cr As RSACryptoServiceProvider) As String
            Dim sn As String = xElem.InnerText
            If Len(sn) = 0 Or sn = "_" Then sn = def
            xElem = xElem.NextSibling()

            Dim ue As UnicodeEncoding = New UnicodeEncoding

            Dim strb() As String = sn.Split("-"c)
            Dim list As List(Of Byte) = New List(Of Byte)
            For Each c As String In strb

                ' Each piece must be a hex value from 00 to FF; a larger value makes CByte
                ' overflow.
                list.Add(CByte(Val("&h" & c)))
            Next
            Dim bytesd() As Byte = list.ToArray
            Dim enc() As Byte = cr.Decrypt(bytesd, False)
            cr = Nothing
            Dim namef As String = ue.GetString(enc)

            ue = Nothing


            Return namef
        End Function

        ''' <summary>
        ''' CDate parses with the current culture. The check passes until midnight at the start of
        ''' the day after the given date, so the whole given day counts; one fixed date value is
        ''' accepted whatever the current time.
        ''' </summary>
        Private Function eDate(ByVal s As String) As Boolean
            Dim new1 As Date = CDate(s)
            If new1 = New Date(2014, 11, 20) Then Return True
            Return Now < new1.AddDays(1)
        End Function
        ''' <summary>
        ''' When WMI lists several processors, the last one's ID is kept.
        ''' </summary>
        Private Function eProc() As String
            Dim sProc As String = ""

            Dim mos As ManagementObjectSearcher = New ManagementObjectSearcher(qProcessor)
            Dim moc As ManagementObjectCollection = mos.Get()
            For Each mo As ManagementObject In moc
                sProc = CStr(mo(pProcessor))
            Next
            Return sProc
        End Function
        ''' <summary>
        ''' Uses a late-bound WMI moniker; the last board's serial is kept. An empty or missing
        ''' serial becomes "Unknown", so a file holding that text matches such machines.
        ''' </summary>
        Private Function eBoard() As String
            Dim sBoard As String = ""

            Dim sw As Object = GetObject(qCIMV)
            Dim colItems As Object = sw.ExecQuery(qBaseBoard)

            For Each oItem As Object In colItems
                sBoard = CStr(oItem.SerialNumber)
            Next
            If sBoard Is Nothing Then
                sBoard = "Unknown"
            End If
            If Trim(sBoard) = "" Then
                sBoard = "Unknown"
            End If
            Return sBoard
        End Function
        Private Sub eLimit(ByVal s As String)
            ' bL is True for any text other than the one value meaning free; Limitation reports
            ' it.
            bL = CBool(s <> "свободно")
        End Sub
        ''' <summary>
        ''' Each flag is True only when the decrypted text equals the phrase set in the constructor.
        ''' IsRefresh is set last, so it becomes True only when every earlier check passed.
        ''' </summary>
        Private Sub eSys(ByRef x1 As XmlNode, ByVal cr As RSACryptoServiceProvider)
            sMon = CBool(ReadStringNode(x1, "", cr) = sMon1)
            sFor = CBool(ReadStringNode(x1, "", cr) = sFor1)
            IsRefresh = True
        End Sub
        Private Sub eMod(ByRef x1 As XmlNode, ByVal cr As RSACryptoServiceProvider)
            m1 = CBool(ReadStringNode(x1, "", cr) = mm1)
            m2 = CBool(ReadStringNode(x1, "", cr) = mm2)
            m3 = CBool(ReadStringNode(x1, "", cr) = mm3)
            ' Forecasting is switched off when no model is enabled. Example: sFor True with m1, m2
            ' and m3 all False leaves sFor False.
            sFor = sFor And (m1 Or m2 Or m3)
        End Sub
        Private Sub DefineQuery(ByRef sk As RSAParameters)
            qCIMV = "winmgmts:{impersonationLevel=impersonate}!\\.\root\cimv2"
            qProcessor = "SELECT * From Win32_Processor"
            qBaseBoard = "SELECT * FROM Win32_BaseBoard"
            pProcessor = "ProcessorID"

            ' Sizes suit a 1024-bit key: modulus and D are 128 bytes, and the CRT halves are 64
            ' bytes.
            sk.Modulus = New Byte(127) {}
            sk.Exponent = {1, 0, 1}
            sk.P = New Byte(63) {}
            sk.Q = New Byte(63) {}
            sk.DP = New Byte(63) {}
            sk.DQ = New Byte(63) {}
            sk.InverseQ = New Byte(63) {}
            sk.D = New Byte(127) {}
        End Sub
        Private Sub UpdateQuery()
            qCIMV = ""
            qProcessor = ""
            qBaseBoard = ""
            pProcessor = ""
        End Sub
#End Region
        ''' <summary>
        ''' Setup is created after the monitoring and fire managers because it is handed their
        ''' resources, models and monitoring object; OpenGDB then uses Setup's database setting.
        ''' Load runs last, once every manager exists.
        ''' </summary>
        Public Sub New()
            'настройка случайности модели
            Randomize()

            'системная настройка
            sMon1 = "мониторинг да"
            sFor1 = "прогноз да"
            mm1 = "ВНИИ ГО ЧС да"
            mm2 = "ВНИИ ПБ ЧС да"
            mm3 = "Автомат да"

            '  е) установка интерфейса к функционалу
            wfIndicator = New TELRATRA.WildFire.Desktop.Indicator.IndicatorClass
            wfMonitoring = New MonitoringManager.MonitoringManagerClass
            wfFire = New FireManager.FireManagerClass
            wfDanger = New DangerManager.DangerManagerClass
            ' Commands stay unready until a settings load has passed all checks.
            IsRefresh = False

            'ж) установка интерфейса прогнозирования
            wfSetup = New TELRATRA.WildFire.Desktop.Setup.SetupClass
            Me.Setup.Resources = Me.Monitoring.ResourcesData
            Me.Setup.Models = Me.Fire.Models
            Me.Setup.Monitoring = Monitoring
            'открываем базу
            Monitoring.OpenGDB(Me.Setup.Setting.MonitoringDB)

            'з) установка консоли с картой
            wfGIS = New TELRATRA.WildFire.Desktop.GIS.GISClass
            If Not Application Is Nothing Then Me.GIS.Application = Application

            'входная обработка
            Load()
        End Sub

#Region "обеспечение функций интерфейса"

        ' Licensee - пользователь приложения ArcGIS
        Public ReadOnly Property Licensee() As String Implements IOpportunity.Licensee
            Get
                ' Returns fixed text, whatever the file holds.
                Return "интерфейс не поддерживается"
            End Get
        End Property
        ' Limitation - если Invalid, то приложение заблокировано; иначе Valid
        Private bL As Boolean 'внутренняя переменная
        Public ReadOnly Property Limitation() As Boolean Implements IOpportunity.Limitation
            Get
                Return bL
            End Get
        End Property
        ' LifeTime - время работы приложения
        Public ReadOnly Property LifeTime() As Date Implements IOpportunity.LifeTime
            Get
                ' Reports the current time on each read, not a stored value.
                Return Now
            End Get
        End Property

        'работа
        ' Load - загрузка настроек модуля
        Private fileSe As String 'внутренняя переменная
        Public Sub Load() Implements IOpportunity.Load
            ' The path is fixed once, inside CatalogTELRATRA, which may create folders as a side
            ' effect; Refresh then loads the file.
            If fileSe = "" Then fileSe = CatalogTELRATRA & "\Wildfire.telratra"
            Refresh()
        End Sub
        ' Answer - обратная связь о том, включена ли функция или нет
        Public Sub Answer(ByVal filename As String) Implements IOpportunity.Answer

        End Sub
        ' Query - запрос на обратную связь в случае смены пользователя
        Public Sub Query(ByVal nameUser As String, ByVal filename As String) Implements IOpportunity.Query


        End Sub

        'обеспечение
        ' IsRightSystem - возвращает True, если данная система работает
        Public Function IsRightSystem(ByVal system As ESystem) As Boolean Implements IOpportunity.IsRightSystem
            Select Case system
                Case ESystem.EMonitoring
                    Return sMon
                Case ESystem.EFire
                    ' Fire and danger share the forecast flag, so turning off forecasting also
                    ' disables danger.
                    Return sFor
                Case ESystem.EDanger
                    Return sFor
                Case Else
                    Return False
            End Select
        End Function
        ' IsRightModel - возвращает True, если данная модель работает
        Public Function IsRightModel(ByVal model As EModel) As Boolean Implements IOpportunity.IsRightModel
            ' A model not listed falls out of the Select, and the function returns its default,
            ' False.
            Select Case model
                Case EModel.EVNIIGOChS
                    Return m1
                Case EModel.EVNIIPBChS
                    Return m2
                Case EModel.EAuto
                    Return m3
            End Select
        End Function

#End Region
#Region "аттрибуты"
        Private un As String
        ''' <summary>
        ''' All flags start False and are set only by eSys and eMod during a successful load.
        ''' </summary>
        Private sMon, sFor, m1, m2, m3 As Boolean
        Private sCatalogTELRATRA As String
        Private IsRefresh As Boolean

        Private sMon1 As String
        Private sFor1 As String
        Private mm1 As String
        Private mm2 As String
        Private mm3 As String

        Private qCIMV As String
        Private qProcessor As String
        Private qBaseBoard As String
        Private pProcessor As String

        Private dataUser As String
        Private dataDate As String
        Private dataStart As String
        Private dataProc As String
        Private dataBoard As String
        Private dataNumber As String
        Private dataLimit As String
#End Region
#Region "свойства"
        ' Refresh - обновление настроек в соответствии с файлом настроек
        Public Sub Refresh() Implements IModule.Refresh, IOpportunity.Refresh
            ' Cleared before reloading, so a missing file or a failed check leaves every command
            ' unready.
            IsRefresh = False
            Call LoadWildfire()
        End Sub
        ' CatalogTELRATRA - каталог хранения системных файлов TELRATRA
        Private ReadOnly Property CatalogTELRATRA() As String Implements IOpportunity.CatalogTELRATRA
            ' Get - получение значения свойства
            Get
                Dim pathCAD As String
                Dim pathIG As String
                ' The path is built once and cached, for example
                ' CommonApplicationData\TELRATRA\WILDFIRE. File.Exists is False for a folder, so
                ' CreateDirectory runs on that first call; it leaves an existing folder as it is.
                If sCatalogTELRATRA = "" Then
                    pathCAD = GetFolderPath(SpecialFolder.CommonApplicationData)
                    pathIG = pathCAD & "\TELRATRA"
                    If Not File.Exists(pathIG) Then
                        Directory.CreateDirectory(pathIG)
                    End If
                    sCatalogTELRATRA = pathIG & "\WILDFIRE"
                    If Not File.Exists(sCatalogTELRATRA) Then
                        Directory.CreateDirectory(sCatalogTELRATRA)
                    End If
                End If
                Return sCatalogTELRATRA
            End Get
        End Property

#End Region
#Region "обрезка"
        ''' <summary>
        ''' Kept as fields so RemoveActiveViewEvents detaches the same delegate instances that were
        ''' attached.
        ''' </summary>
        Private m_ActiveViewEventsItemAdded As ESRI.ArcGIS.Carto.IActiveViewEvents_ItemAddedEventHandler
        Private m_ActiveViewEventsItemDeleted As ESRI.ArcGIS.Carto.IActiveViewEvents_ItemDeletedEventHandler


        ''' <summary>
        ''' Each call replaces the stored delegates, so removal only detaches the handlers from the
        ''' most recent subscription.
        ''' </summary>
        Private Sub SetupActiveViewEvents(ByVal map As ESRI.ArcGIS.Carto.IMap)
            If map Is Nothing Then Return
            Dim lyrEvents As ESRI.ArcGIS.Carto.IActiveViewEvents_Event = TryCast(map, ESRI.ArcGIS.Carto.IActiveViewEvents_Event)

            m_ActiveViewEventsItemAdded = New ESRI.ArcGIS.Carto.IActiveViewEvents_ItemAddedEventHandler(AddressOf OnActiveViewEventsItemAdded)
            m_ActiveViewEventsItemDeleted = New ESRI.ArcGIS.Carto.IActiveViewEvents_ItemDeletedEventHandler(AddressOf OnActiveViewEventsItemDeleted)
            AddHandler lyrEvents.ItemAdded, m_ActiveViewEventsItemAdded
            AddHandler lyrEvents.ItemDeleted, m_ActiveViewEventsItemDeleted
        End Sub

        ''' <summary>
        ''' Does nothing for Nothing; otherwise it detaches the stored delegates from the given
        ''' map's layer events.
        ''' </summary>
        Private Sub RemoveActiveViewEvents(ByVal map As ESRI.ArcGIS.Carto.IMap)
            If map Is Nothing Then Return
            Dim lyrEvents As ESRI.ArcGIS.Carto.IActiveViewEvents_Event = TryCast(map, ESRI.ArcGIS.Carto.IActiveViewEvents_Event)

            RemoveHandler lyrEvents.ItemAdded, m_ActiveViewEventsItemAdded
            RemoveHandler lyrEvents.ItemDeleted, m_ActiveViewEventsItemDeleted
        End Sub


#End Region
    End Class


End Module
