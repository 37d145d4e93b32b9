' Exposes the fire forecast action as a COM command for ArcMap, and MenuForecast adds it by its
' ProgId string. The register and unregister hooks add the class to, or remove it from, the ArcMap
' commands category under its CLSID key. The constructor fills the display text and icon from
' resources. OnCreate records the host. OnClick and Enabled both rely on the shared ModuleWildFire
' fields, and readiness is asked of systemWF only when stateExtension is esriESEnabled.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.GIS

<ComClass(CommandFireForecast.ClassId, CommandFireForecast.InterfaceId, CommandFireForecast.EventsId)> _
<ProgId("WildFire.ArcMap.CommandFireForecast")> _
Public NotInheritable Class CommandFireForecast
    Inherits BaseCommand

#Region "COM GUIDs"
    ''' <summary>
    ''' ComClass builds the COM class, interface and events identity from these constants. If they
    ''' are edited, the type must be registered again.
    ''' </summary>
    Public Const ClassId As String = "F82E1AEB-3BC5-4D2C-ACB1-B817DEF4DE65"
    Public Const InterfaceId As String = "3378F000-1C7C-4677-AB56-FA067176BC5E"
    Public Const EventsId As String = "DF51B848-1086-488D-A6DF-D2C9D4A7F0D4"
#End Region

    ''' <summary>
    ''' Filled once by OnCreate from the hook. It remains Nothing when no hook arrives.
    ''' </summary>
    Private m_application As IApplication


#Region "COM Registration Function(s)"
    ''' <summary>
    ''' COM registration of the assembly calls this. ComVisible(False) hides it from COM clients.
    ''' </summary>
    <ComVisible(False)> _
    <ComRegisterFunction()> _
    Public Shared Sub RegisterFunction(ByVal registerType As Type)
        ArcGISCategoryRegistration(registerType)
    End Sub

    <ComVisible(False)> _
    <ComUnregisterFunction()> _
    Public Shared Sub UnregisterFunction(ByVal registerType As Type)
        ArcGISCategoryUnregistration(registerType)
    End Sub

    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        ' "{{{0}}}" yields the GUID wrapped in single literal braces, forming the class's CLSID
        ' registry path.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Register(regKey)
    End Sub

    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        ' Unregistering removes the class from the same commands category that registration added
        ' it to.
        MxCommands.Unregister(regKey)
    End Sub
#End Region

    Public Sub New()
        MyBase.m_category = My.Resources.GlobalStrings.Category
        MyBase.m_caption = My.Resources.GlobalStrings.CommandFireForecastCaption
        MyBase.m_message = My.Resources.GlobalStrings.CommandFireForecastMessage
        MyBase.m_toolTip = My.Resources.GlobalStrings.CommandFireForecastTooltip
        ' Must match the ProgId string that MenuForecast uses with AddItem.
        MyBase.m_name = "WildFire.ArcMap.CommandFireForecast" 'uniquely identify the command
        Try
            'get the bitmap for the command
            Dim bitmapResourceName As String = "CommandFireForecast.png"
            ' Looks up the icon as a resource scoped to this type's namespace. Any exception is
            ' only traced, so construction still succeeds without an icon.
            MyBase.m_bitmap = New Bitmap(Me.GetType(), bitmapResourceName)
        Catch ex As Exception
            System.Diagnostics.Trace.WriteLine(ex.Message, "Invalid Bitmap")
        End Try
    End Sub

#Region "Overridden Class Methods"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Occurs when this command is created
    ''' </summary>
    ''' <param name="hook">Instance of the application</param>
    ''' -----------------------------------------------------------------------------
    Public Overrides Sub OnCreate(ByVal hook As Object)
        ' A null hook leaves both m_application and m_enabled unchanged.
        If Not hook Is Nothing Then
            ' The cast throws if the hook is not an IApplication.
            m_application = CType(hook, IApplication)

            'Disable if it is not ArcMap
            If TypeOf hook Is IMxApplication Then
                ' Only an IMxApplication hook sets the flag to True.
                MyBase.m_enabled = True
            Else
                MyBase.m_enabled = False
            End If
        End If
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Occurs when this command is clicked
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overrides Sub OnClick()
        ' Runs only while the shared system object exists. FireForecast always receives Nothing
        ' from this button.
        If Not ModuleWildFire.systemWF Is Nothing Then
            ModuleWildFire.systemWF.FireForecast(Nothing)
        End If
    End Sub
    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            Dim isEnabled As Boolean = False
            ' Outside the esriESEnabled state the result stays False without consulting systemWF.
            If (ModuleWildFire.stateExtension = esriExtensionState.esriESEnabled) Then
                isEnabled = ModuleWildFire.systemWF.IsReady(ECommand.FireForecast)
            End If
            Return isEnabled
        End Get
    End Property
#End Region


End Class
