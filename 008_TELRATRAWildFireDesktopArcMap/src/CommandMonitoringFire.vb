' Exposes the fire monitoring action to ArcMap as a COM command, and MenuMonitoring lists it
' first. Registration adds the class to the ArcMap commands category under its CLSID key, and
' unregistration removes it. The constructor assigns the resource text and the icon. OnCreate
' stores the host. Both OnClick and Enabled depend on ModuleWildFire: systemWF performs the work,
' and stateExtension must be esriESEnabled before systemWF is asked about readiness.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.GIS

<ComClass(CommandMonitoringFire.ClassId, CommandMonitoringFire.InterfaceId, CommandMonitoringFire.EventsId)> _
<ProgId("WildFire.ArcMap.CommandMonitoringFire")> _
Public NotInheritable Class CommandMonitoringFire
    Inherits BaseCommand

#Region "COM GUIDs"
    ''' <summary>
    ''' ComClass uses these constants as the class, interface and events identifiers. After changing
    ''' them, the class must be registered again.
    ''' </summary>
    Public Const ClassId As String = "36CE2F9D-C46B-4E5E-ADA2-5E490D1C77D3"
    Public Const InterfaceId As String = "A4E63588-1129-4053-A958-33DFDB6A8355"
    Public Const EventsId As String = "4D7F731A-0AD5-4A8A-9D2C-63986496593E"
#End Region

    ''' <summary>
    ''' Set by OnCreate from the hook. It stays Nothing for a null hook.
    ''' </summary>
    Private m_application As IApplication


#Region "COM Registration Function(s)"
    ''' <summary>
    ''' Runs during COM registration of the assembly. ComVisible(False) hides it from COM.
    ''' </summary>
    <ComRegisterFunction()> _
    <ComVisible(False)> _
    Public Shared Sub RegisterFunction(ByVal registerType As Type)
        ArcGISCategoryRegistration(registerType)
    End Sub

    <ComVisible(False)> _
    <ComUnregisterFunction()> _
    Public Shared Sub UnregisterFunction(ByVal registerType As Type)
        ArcGISCategoryUnregistration(registerType)
    End Sub

    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        ' The format string wraps the GUID in literal braces, for example {g}, inside the
        ' HKEY_CLASSES_ROOT CLSID path.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Register(regKey)
    End Sub

    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        ' Removes the class from the commands category that RegisterFunction added it to.
        MxCommands.Unregister(regKey)
    End Sub
#End Region

    Public Sub New()
        MyBase.m_category = My.Resources.GlobalStrings.Category
        MyBase.m_caption = My.Resources.GlobalStrings.CommandMonitoringFireCaption
        MyBase.m_message = My.Resources.GlobalStrings.CommandMonitoringFireMessage
        MyBase.m_toolTip = My.Resources.GlobalStrings.CommandMonitoringFireTooltip
        ' Must equal the ProgId string that MenuMonitoring passes to AddItem.
        MyBase.m_name = "WildFire.ArcMap.CommandMonitoringFire" 'uniquely identify the command
        Try
            'get the bitmap for the command
            Dim bitmapResourceName As String = "CommandMonitoringFire.png"
            ' The icon resource name is resolved against this type's namespace. Failures are
            ' traced only, so the command is still created.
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
        ' Nothing happens for a null hook, so m_enabled keeps the base value.
        If Not hook Is Nothing Then
            ' The conversion throws if the hook lacks IApplication.
            m_application = CType(hook, IApplication)

            'Disable if it is not ArcMap
            If TypeOf hook Is IMxApplication Then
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
        ' The click is ignored until the shared system object exists.
        If Not ModuleWildFire.systemWF Is Nothing Then
            ModuleWildFire.systemWF.MonitoringFire()
        End If
    End Sub
    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            Dim isEnabled As Boolean = False
            ' Checking the extension state first means systemWF is queried only when it is
            ' enabled. Otherwise the result is False.
            If (ModuleWildFire.stateExtension = esriExtensionState.esriESEnabled) Then
                isEnabled = ModuleWildFire.systemWF.IsReady(ECommand.MonitoringFire)
            End If
            Return isEnabled
        End Get
    End Property
#End Region


End Class
