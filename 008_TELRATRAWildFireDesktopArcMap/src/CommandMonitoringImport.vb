' Exposes the monitoring import action to ArcMap as a COM command, and MenuMonitoring places it at
' the start of its second group. The registration hooks add the class to, or remove it from, the
' ArcMap commands category under its CLSID key. The constructor loads resource text and the icon.
' OnCreate keeps the host. The click and the enabled test both route through ModuleWildFire, and
' readiness is asked only when stateExtension is esriESEnabled.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.GIS

<ComClass(CommandMonitoringImport.ClassId, CommandMonitoringImport.InterfaceId, CommandMonitoringImport.EventsId)> _
<ProgId("WildFire.ArcMap.CommandMonitoringImport")> _
Public NotInheritable Class CommandMonitoringImport
    Inherits BaseCommand

#Region "COM GUIDs"
    ''' <summary>
    ''' Fixed identifiers from which ComClass builds the class, interface and events identity.
    ''' Editing them requires registering the class again.
    ''' </summary>
    Public Const ClassId As String = "9E8DBCEF-2367-4C28-81F6-2794337771DD"
    Public Const InterfaceId As String = "F8BC758B-8515-48A5-90FD-10A67803AD6B"
    Public Const EventsId As String = "43EBD3F7-ABAB-4537-AA94-276194C143A1"
#End Region

    ''' <summary>
    ''' Host reference saved by OnCreate. It is Nothing when the host passes no hook.
    ''' </summary>
    Private m_application As IApplication


#Region "COM Registration Function(s)"
    ''' <summary>
    ''' COM calls this while registering the assembly. ComVisible(False) excludes it from the COM
    ''' interface.
    ''' </summary>
    <ComRegisterFunction()> _
    <ComVisible(False)> _
    Public Shared Sub RegisterFunction(ByVal registerType As Type)
        ArcGISCategoryRegistration(registerType)
    End Sub

    <ComUnregisterFunction()> _
    <ComVisible(False)> _
    Public Shared Sub UnregisterFunction(ByVal registerType As Type)
        ArcGISCategoryUnregistration(registerType)
    End Sub

    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        ' The triple braces produce one literal brace on each side of the GUID in the CLSID key.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Register(regKey)
    End Sub

    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        ' Unregistration takes the class back out of the ArcMap commands category.
        MxCommands.Unregister(regKey)
    End Sub
#End Region

    Public Sub New()
        MyBase.m_category = My.Resources.GlobalStrings.Category
        MyBase.m_caption = My.Resources.GlobalStrings.CommandMonitoringImportCaption
        MyBase.m_message = My.Resources.GlobalStrings.CommandMonitoringImportMessage
        MyBase.m_toolTip = My.Resources.GlobalStrings.CommandMonitoringImportTooltip
        ' Matches the ProgId string that MenuMonitoring uses with AddItem.
        MyBase.m_name = "WildFire.ArcMap.CommandMonitoringImport" 'uniquely identify the command
        Try
            'get the bitmap for the command
            Dim bitmapResourceName As String = "CommandMonitoringImport.png"
            ' Loads the icon as a resource relative to this type's namespace. An exception only
            ' leaves a trace line.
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
        ' A null hook leaves both the stored host and m_enabled as they were.
        If Not hook Is Nothing Then
            ' The cast throws for a hook that does not implement IApplication.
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
        ' Does nothing while the shared system object is absent. Otherwise it starts
        ' MonitoringImport.
        If Not ModuleWildFire.systemWF Is Nothing Then
            ModuleWildFire.systemWF.MonitoringImport()
        End If
    End Sub
    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            Dim isEnabled As Boolean = False
            ' A disabled or unavailable extension returns False without touching systemWF.
            If (ModuleWildFire.stateExtension = esriExtensionState.esriESEnabled) Then
                isEnabled = ModuleWildFire.systemWF.IsReady(ECommand.MonitoringImport)
            End If
            Return isEnabled
        End Get
    End Property
#End Region


End Class
