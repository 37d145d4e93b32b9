Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry
Imports TELRATRA.WildFire.Desktop.Interface

''' <summary>
''' Базовый шаблон расчетной модели: описание, настройка (файл "model - N.setting" в каталоге
''' TELRATRA\WILDFIRE), входные данные расчета и запись результатов в базу расчета.
''' </summary>
Public MustInherit Class ModelFire
    Implements IFireModel

    ''' <summary>
    ''' Filled by the subclass, usually in ModelNew; the public properties below only return these
    ''' fields.
    ''' </summary>
    Protected modelName As String
    Protected modelFullName As String
    Protected modelDocument As String
    Protected modelCanMeteoChange As Boolean
    Protected modelCanCalculateTogether As Boolean
    Protected modelIsParameterExist As Boolean
    Protected modelIsUseRelief As Boolean

    'Входные данные расчета, задает FireManagerClass
    Friend Fires As List(Of IFire)
    Friend Timing As ITiming
    Friend Vegetation As IFeatureClass
    Friend Relief As IRaster
    'База расчета
    Protected fcZone As IFeatureClass
    Private fcFire As IFeatureClass
    Private taData As ITable
    Private wsRun As IFeatureWorkspace

    ''' <summary>
    ''' Fixed once in New from ModelNumber, so the same file is used to load the settings and to
    ''' save them from MasterSetup.
    ''' </summary>
    Private sFileSetting As String
    Private esriSRWGS As ISpatialReference

    ''' <summary>
    ''' ModelNew and ModelNumber run here inside the base constructor, before the derived class's
    ''' field initializers and constructor body, so those can later overwrite what the overrides
    ''' set.
    ''' </summary>
    Public Sub New()
        ModelNew()
        ' For example, ModelNumber = 3 gives "<CatalogWildFire>\model - 3.setting".
        sFileSetting = IO.Path.Combine(CatalogWildFire, "model - " & ModelNumber() & ".setting")
        ModelLoadSetting(sFileSetting)
    End Sub

    'Каталог настроек пользователя %AppData%\TELRATRA\WILDFIRE
    Friend Shared ReadOnly Property CatalogWildFire As String
        Get
            Dim s As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "TELRATRA", "WILDFIRE")
            ' CreateDirectory creates any missing levels and does nothing when the folder already
            ' exists, so every read of the property gives an existing folder.
            IO.Directory.CreateDirectory(s)
            Return s
        End Get
    End Property

    Public ReadOnly Property Name As String Implements IElementSystem.Name
        Get
            Return modelName
        End Get
    End Property
    Public ReadOnly Property FullName As String Implements IElementSystem.FullName
        Get
            Return modelFullName
        End Get
    End Property
    Public ReadOnly Property Description As String Implements IElementSystem.Description
        Get
            ' Unlike the other properties, the description comes from the subclass on each read
            ' rather than from a stored field.
            Return ModelDescription()
        End Get
    End Property
    Public ReadOnly Property Document As String Implements IElementSystem.Document
        Get
            Return modelDocument
        End Get
    End Property
    Public ReadOnly Property IsParameterExist As Boolean Implements IFireModel.IsParameterExist
        Get
            Return modelIsParameterExist
        End Get
    End Property
    Public ReadOnly Property CanCalculateTogether As Boolean Implements IFireModel.CanCalculateTogether
        Get
            Return modelCanCalculateTogether
        End Get
    End Property
    Public ReadOnly Property IsUseRelief As Boolean Implements IFireModel.IsUseRelief
        Get
            Return modelIsUseRelief
        End Get
    End Property
    Public ReadOnly Property CanMeteoChange As Boolean Implements IFireModel.CanMeteoChange
        Get
            Return modelCanMeteoChange
        End Get
    End Property

    'IsDefault: значения по умолчанию (окно настроек), иначе - значения текущего расчета (калькулятор)
    Public Sub MasterSetup(ByVal IsDefault As Boolean) Implements IFireModel.MasterSetup
        ModelDialogInit()
        ' In both modes the After step runs only when ModelSetupOK returns True. The base
        ' ModelSetupOK returns False, so a model that does not override it never applies or saves
        ' a setup.
        If IsDefault Then
            ModelSetupBeforeDefault()
            If ModelSetupOK() Then
                ModelSetupAfterDefault()
                ' Only the default setup is written to the settings file; the operative setup
                ' stays in memory for the current calculation.
                ModelSaveSetting(sFileSetting)
            End If
        Else
            ModelSetupBeforeOperate()
            If ModelSetupOK() Then ModelSetupAfterOperate()
        End If
    End Sub

    'Расчет в новой базе ws: классы пожаров и зон, таблицы данных и журнала
    Friend Function Calculate(ByVal ws As IFeatureWorkspace, ByVal AddState As Boolean, ByVal Indicator As IIndicator) As IFireResult
        ' When the model is not ready, it returns Nothing before touching the workspace.
        If Not ModelIsReady() Then Return Nothing
        wsRun = ws
        ' This clears the previous run's fire class, which belongs to the earlier workspace, so
        ' that ModelSave_Fire creates a new one in ws.
        fcFire = Nothing
        ' The zone class is created at once. The fire class waits for the first saved fire because
        ' its geometry type is not known yet.
        fcZone = Create_ZoneClass(ws, SRWGS)
        taData = Create_TableData(ws)
        ' The log table is created in the base but no reference to it is kept.
        Create_TableLog(ws)
        Return ModelCalculate(AddState, Indicator)
    End Function

    Protected ReadOnly Property SRWGS As ISpatialReference
        Get
            ' Created on first use and then reused by this instance; both the zone class and the
            ' fire class get this WGS 1984 World Mercator system.
            If esriSRWGS Is Nothing Then esriSRWGS = New SpatialReferenceEnvironment().CreateProjectedCoordinateSystem(esriSRProjCSType.esriSRProjCS_WGS1984WorldMercator)
            Return esriSRWGS
        End Get
    End Property

    'Класс пожаров создается по геометрии первого сохраняемого пожара (модель может заменить ее точкой)
    Protected Sub ModelSave_Fire(ByVal fire As IFire)
        ' The class takes the geometry type of the first fire saved in this run.
        If fcFire Is Nothing Then fcFire = Create_FireClass(wsRun, fire.Shape.GeometryType, SRWGS)
        Save_Fire(fire, fcFire)
    End Sub

    Protected Sub ModelSave_Data(ByVal pName As String, ByVal pValue As String)
        Save_Data(pName, pValue, taData)
    End Sub

    ''' <summary>
    ''' Call after the fires are saved: ClassFire is Nothing if ModelSave_Fire was never called. The
    ''' name is the model name plus the current time as dd.MM.yyyy HH:mm:ss.
    ''' </summary>
    Protected Function Model_GetNewResult() As IFireResult
        Dim fr As IFireResult = New TELRATRA.WildFire.Desktop.FireResult.FireResultClass
        fr.Name = modelName & " " & Format(Now, "dd.MM.yyyy HH:mm:ss")
        fr.Model = modelName
        fr.ClassFire = fcFire
        fr.ClassZone = fcZone
        fr.TableData = taData
        Return fr
    End Function

    Protected MustOverride Sub ModelNew()
    Protected MustOverride Function ModelDescription() As String
    Protected MustOverride Function ModelNumber() As Integer
    Protected MustOverride Function ModelCalculate(ByVal AddState As Boolean, ByVal Indicator As IIndicator) As IFireResult

    Protected Overridable Function ModelIsReady() As Boolean
        Return True
    End Function
    Protected Overridable Sub ModelDialogInit()
    End Sub
    Protected Overridable Function ModelSetupOK() As Boolean
        Return False
    End Function
    Protected Overridable Sub ModelSetupBeforeOperate()
    End Sub
    Protected Overridable Sub ModelSetupAfterOperate()
    End Sub
    Protected Overridable Sub ModelSetupBeforeDefault()
    End Sub
    Protected Overridable Sub ModelSetupAfterDefault()
    End Sub
    ''' <summary>
    ''' The base loads and saves nothing and returns False; models with settings override both.
    ''' </summary>
    Protected Overridable Function ModelLoadSetting(ByVal filename As String) As Boolean
        Return False
    End Function
    Protected Overridable Function ModelSaveSetting(ByVal filename As String) As Boolean
        Return False
    End Function

End Class
