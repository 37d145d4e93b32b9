' Provides a base class for wildfire monitoring resource sources. The constructor makes sure a
' per-user application data folder exists, asks the derived class to name itself, builds a
' settings file path from that name and then has the derived class load its settings. Public
' interface members pass through to protected overridable hooks whose base versions do nothing or
' return False, an empty string or Nothing, so a derived class supplies the real behaviour.
' MasterSetup runs the setup hooks in a fixed order and saves settings only when setup succeeds.
' Protected helpers build two spatial references on demand and create OID, shape and attribute
' field definitions for geodatabase schemas.
Imports ESRI.ArcGIS.Catalog
Imports ESRI.ArcGIS.CatalogUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry

Imports TELRATRA.WildFire.Desktop.Interface

Public Class ResourceClass
    Implements IElementSystem, ILog
    Implements IResourceSource

    ''' <summary>
    ''' Holds the settings file path, which is Nothing until the constructor builds it after
    ''' ResourceNew has run.
    ''' </summary>
    Protected sFileSetting As String
    Protected sDirectory As String
    Protected resourceName As String
    Protected resourceFullName As String

    ''' <summary>
    ''' The four log fields are written together by SetLog and exposed read-only through the ILog
    ''' properties.
    ''' </summary>
    Protected LogErrorCode As Int32
    Protected LogErrorMessage As String
    Protected LogIsError As Boolean
    Protected LogLastAction As String

    ''' <summary>
    ''' Returned by ExistsSetting. Nothing in this class assigns it, so it stays False unless a
    ''' derived class sets it.
    ''' </summary>
    Protected bExistsSetting As Boolean

    ''' <summary>
    ''' Both references stay Nothing until their property is first read, and are then reused on
    ''' every later read.
    ''' </summary>
    Private esriSRGeo As ESRI.ArcGIS.Geometry.ISpatialReference
    Private esriSRWGS As ESRI.ArcGIS.Geometry.ISpatialReference

    Public Sub New()
        ' This call must come first because it assigns sDirectory, which the settings path below
        ' depends on.
        VerifyCatalog()
        ' Runs before the path is built so that an override can set resourceName. It is called
        ' from the base constructor, so a derived class's field initializers have not yet run when
        ' the override executes.
        ResourceNew()
        ' For example, resourceName "Fire" gives "<AppData>\TELRATRA\WILDFIRE\resource -
        ' Fire.setting". A Nothing name yields "resource - .setting".
        sFileSetting = sDirectory + "\resource - " + resourceName + ".setting"
        ' Runs last, once sFileSetting is known, so an override can read the settings file.
        ResourceSettingLoad()
    End Sub

    ''' <summary>
    ''' Builds &lt;AppData&gt;\TELRATRA\WILDFIRE, parent first. CreateDirectory does nothing if
    ''' the folder already exists.
    ''' </summary>
    Private Sub VerifyCatalog()
        Dim sApplicationDataDirectory As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
        Dim sDirectoryInt As String = sApplicationDataDirectory & "\TELRATRA"
        If Not System.IO.File.Exists(sDirectoryInt) Then System.IO.Directory.CreateDirectory(sDirectoryInt)
        sDirectory = sDirectoryInt & "\WILDFIRE"
        If Not System.IO.File.Exists(sDirectory) Then System.IO.Directory.CreateDirectory(sDirectory)
    End Sub

    Public ReadOnly Property Name() As String Implements IElementSystem.Name
        Get
            Return resourceName
        End Get
    End Property
    Public ReadOnly Property FullName() As String Implements IElementSystem.FullName
        Get
            Return resourceFullName
        End Get
    End Property
    Public ReadOnly Property Description() As String Implements IElementSystem.Description
        Get
            Return ResourceDescription()
        End Get
    End Property
    Public ReadOnly Property Document() As String Implements IElementSystem.Document
        Get
            ' Always empty for every resource, because this member has no overridable hook.
            Return ""
        End Get
    End Property

    ''ErrorCode, ErrorMessage, IsError and LastAction properties of Ilog
    Public ReadOnly Property ErrorCode() As Int32 Implements ILog.ErrorCode
        Get
            Return LogErrorCode
        End Get
    End Property
    Public ReadOnly Property ErrorMessage() As String Implements ILog.ErrorMessage
        Get
            Return LogErrorMessage
        End Get
    End Property
    Public ReadOnly Property IsError() As Boolean Implements ILog.IsError
        Get
            Return LogIsError
        End Get
    End Property
    Public ReadOnly Property LastAction() As String Implements ILog.LastAction
        Get
            Return LogLastAction
        End Get
    End Property
    ''' <summary>
    ''' Overwrites all four values in one call. To clear an earlier error, the caller must pass
    ''' False along with a new message and code.
    ''' </summary>
    Protected Sub SetLog(ByVal errCode As Int32, ByVal errMessage As String, ByVal isErr As Boolean, ByVal lastAct As String)
        LogErrorCode = errCode
        LogErrorMessage = errMessage
        LogIsError = isErr
        LogLastAction = lastAct
    End Sub

    Public ReadOnly Property ExistsSetting() As Boolean Implements IResourceSource.ExistsSetting
        Get
            Return bExistsSetting
        End Get
    End Property
    Public ReadOnly Property CanRead() As Boolean Implements IResourceSource.CanRead
        Get
            Return ResourceCanRead()
        End Get
    End Property

    Public Function MasterLoad(ByVal Zones As System.Collections.Generic.List(Of IPolygon), ByVal Indicator As IIndicator) As System.Collections.Generic.List(Of IMonitoringResult) Implements IResourceSource.MasterLoad
        Return ResourceMasterLoad(Zones, Indicator)
    End Function

    Public Sub MasterSetup() Implements IResourceSource.MasterSetup
        ' The hooks run in this order: init, before, then the OK check. After and save happen only
        ' on success.
        ResourceSetupInit()
        ResourceSetupBefore()
        ' The base check returns False, so without an override, MasterSetup never calls
        ' ResourceSetupAfter or ResourceSettingSave.
        If ResourceSetupOK() Then
            ResourceSetupAfter()
            ResourceSettingSave()
        End If
    End Sub

    ''' <summary>
    ''' These are the default hooks. A derived class overrides the ones it needs, and any it leaves
    ''' alone keep these no-op, False, empty or Nothing results.
    ''' </summary>
    Protected Overridable Function ResourceCanRead() As Boolean
        Return False
    End Function

    Protected Overridable Sub ResourceNew()

    End Sub

    Protected Overridable Sub ResourceSettingLoad()

    End Sub

    Protected Overridable Sub ResourceSettingSave()

    End Sub

    Protected Overridable Function ResourceDescription() As String
        Return ""
    End Function

    Protected Overridable Sub ResourceSetupInit()

    End Sub

    Protected Overridable Sub ResourceSetupBefore()

    End Sub

    Protected Overridable Function ResourceSetupOK() As Boolean
        Return False
    End Function

    Protected Overridable Sub ResourceSetupAfter()

    End Sub

    Protected Overridable Function ResourceMasterLoad(ByVal Zones As System.Collections.Generic.List(Of IPolygon), ByVal Indicator As IIndicator) As System.Collections.Generic.List(Of IMonitoringResult)
        Return Nothing
    End Function

    Protected ReadOnly Property SRGeo() As ISpatialReference
        Get
            ' The factory call is made only on the first read, and the result is then cached in
            ' the field.
            If esriSRGeo Is Nothing Then
                Dim esriSRFc As ISpatialReferenceFactory = New SpatialReferenceEnvironment
                esriSRGeo = esriSRFc.CreateGeographicCoordinateSystem(esriSRGeoCSType.esriSRGeoCS_WGS1984)
            End If
            Return esriSRGeo
        End Get
    End Property
    Protected ReadOnly Property SRWGS() As ESRI.ArcGIS.Geometry.ISpatialReference
        Get
            If esriSRWGS Is Nothing Then
                Dim esriSRFc As ISpatialReferenceFactory = New SpatialReferenceEnvironment
                esriSRWGS = esriSRFc.CreateProjectedCoordinateSystem(3395)
            End If
            Return esriSRWGS
        End Get
    End Property
    Protected Function Field_AddOID() As IField
        Dim MFieldEdit As IFieldEdit = New ESRI.ArcGIS.Geodatabase.Field
        With MFieldEdit
            .Name = "OBJECTID"
            .Type = esriFieldType.esriFieldTypeOID
            .AliasName = "Object ID"
            .IsNullable = False
        End With
        Return MFieldEdit
    End Function
    Protected Function Field_AddShape(ByVal typeShape As esriGeometryType, ByVal SpatRef As ISpatialReference) As IField
        Dim mGeoDefEdit As IGeometryDefEdit
        Dim esriSR As ISpatialReference
        ' When the caller passes Nothing, a projected system is created from factory code 3785.
        ' Otherwise the caller's reference is used unchanged.
        If SpatRef Is Nothing Then
            Dim esriSRFc As ISpatialReferenceFactory = New SpatialReferenceEnvironment
            esriSR = esriSRFc.CreateProjectedCoordinateSystem(3785)
        Else
            esriSR = SpatRef
        End If
        mGeoDefEdit = New GeometryDef
        With mGeoDefEdit
            .AvgNumPoints = 100
            .GeometryType = typeShape
            ' GridCount is set to 1 before GridSize(0) is assigned, so index 0 is a valid grid
            ' level.
            .GridCount = 1
            .GridSize(0) = 10000
            .HasM = False
            .HasZ = False
            .SpatialReference = esriSR
        End With
        Dim MFieldEdit As IFieldEdit = New Field
        With MFieldEdit
            .Name = "SHAPE"
            .Type = esriFieldType.esriFieldTypeGeometry
            .GeometryDef = mGeoDefEdit
            ' The field is marked Required and still allows nulls, which lets records exist
            ' without a geometry.
            .IsNullable = True
            .Required = True
            .AliasName = "Shape"
        End With
        Return MFieldEdit
    End Function
    Protected Function Field_New(ByVal nameF As String, ByVal aliasF As String, ByVal typeF As esriFieldType, ByVal lengthF As Int32, ByVal defValue As Object) As IField
        Dim MFieldEdit As IFieldEdit = New ESRI.ArcGIS.Geodatabase.Field
        With MFieldEdit
            .Name = nameF
            .AliasName = aliasF
            .Type = typeF
            ' A length of zero or less leaves the field's own default length, and a Nothing
            ' default value leaves no default set.
            If lengthF > 0 Then .Length = lengthF
            If Not defValue Is Nothing Then .DefaultValue = defValue
        End With
        Return MFieldEdit
    End Function
End Class
