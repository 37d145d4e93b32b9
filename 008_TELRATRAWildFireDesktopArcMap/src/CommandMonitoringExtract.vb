' Exposes a monitoring extract button to ArcMap as a COM command, and MenuMonitoring adds it after
' the import command. The shared registration hooks place the class in the ArcMap commands
' category under its CLSID key. The constructor sets the resource text and icon. OnCreate stores
' the host. A click runs systemWF.MonitoringVision, but enablement asks IsReady for
' ECommand.MonitoringExtract, and only while ModuleWildFire.stateExtension is esriESEnabled.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.GIS

<ProgId("WildFire.ArcMap.CommandMonitoringExtract")> _
<ComClass(CommandMonitoringExtract.ClassId, CommandMonitoringExtract.InterfaceId, CommandMonitoringExtract.EventsId)> _
Public NotInheritable Class CommandMonitoringExtract
    Inherits BaseCommand

#Region "COM GUIDs"
    ''' <summary>
    ''' Fixed COM identity used by ComClass for the class, its interface and its events. New values
    ''' require registering the class again.
    ''' </summary>
    Public Const ClassId As String = "E575A336-9A88-48C6-AABF-EB255C23A6E5"
    Public Const InterfaceId As String = "6E77E5AE-42E8-4741-99E0-C23AA0074679"
    Public Const EventsId As String = "902F0AEB-83AD-4BA2-9900-0B1F7A8DA84C"
#End Region

    ''' <summary>
    ''' Host application captured in OnCreate. It is Nothing when the hook was null.
    ''' </summary>
    Private m_application As IApplication


#Region "COM Registration Function(s)"
    ''' <summary>
    ''' Invoked by COM registration with the registered type. ComVisible(False) keeps it out of the
    ''' COM interface.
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
        ' The doubled outer braces in the format string are literal, so the GUID ends up braced
        ' inside the CLSID key path.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        ' Membership in the ArcMap commands category is what exposes the command to ArcMap.
        MxCommands.Register(regKey)
    End Sub

    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Unregister(regKey)
    End Sub
#End Region

    Public Sub New()
        MyBase.m_category = My.Resources.GlobalStrings.Category
        MyBase.m_caption = My.Resources.GlobalStrings.CommandMonitoringExtractCaption
        MyBase.m_message = My.Resources.GlobalStrings.CommandMonitoringExtractMessage
        MyBase.m_toolTip = My.Resources.GlobalStrings.CommandMonitoringExtractTooltip
        ' Equals the ProgId string through which MenuMonitoring adds this command.
        MyBase.m_name = "WildFire.ArcMap.CommandMonitoringExtract" 'uniquely identify the command
        Try
            'get the bitmap for the command
            Dim bitmapResourceName As String = "CommandMonitoringExtract.png"
            ' Reads the icon as a resource relative to this type's namespace. A failure is written
            ' to the trace and otherwise ignored.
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
        ' A null hook skips both the store and the enable decision.
        If Not hook Is Nothing Then
            ' Throws if the hook does not implement IApplication.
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
        If Not ModuleWildFire.systemWF Is Nothing Then
            ' The action run here is MonitoringVision, and it is skipped while the shared system
            ' object is absent.
            ModuleWildFire.systemWF.MonitoringVision()
        End If
    End Sub
    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            Dim isEnabled As Boolean = False
            ' Only the esriESEnabled extension state lets the readiness check run. Every other
            ' state yields False.
            If (ModuleWildFire.stateExtension = esriExtensionState.esriESEnabled) Then
                ' Readiness is keyed on ECommand.MonitoringExtract even though the click calls
                ' MonitoringVision.
                isEnabled = ModuleWildFire.systemWF.IsReady(ECommand.MonitoringExtract)
            End If
            Return isEnabled
        End Get
    End Property
#End Region


End Class
