Imports System.Drawing
Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem
Imports TELRATRA.WildFire.Desktop.Interface

''' <summary>
''' ArcMap command that shows or hides the dockable window WindowWildFire.
''' </summary>
<ComClass(CommandManage.ClassId, CommandManage.InterfaceId, CommandManage.EventsId)> _
<ProgId("WildFire.ArcMap.CommandManage")> _
Public NotInheritable Class CommandManage
    Inherits BaseCommand

#Region "COM GUIDs"
    ''' <summary>
    ''' The COM class, interface and events IDs given to ComClass; a changed value registers a
    ''' different class.
    ''' </summary>
    Public Const ClassId As String = "FBA7B695-A2F3-486F-9661-6B1DEA3EE823"
    Public Const InterfaceId As String = "7F750DCA-0C67-47EE-898F-9D9FDEA0E4C7"
    Public Const EventsId As String = "3761E6E8-B16A-4B0A-8524-51AE4FBC2F28"
#End Region

    Private m_application As IApplication

#Region "COM Registration Function(s)"
    ''' <summary>
    ''' Runs when the assembly is registered for COM; it enters the class in ArcMap's command
    ''' category through MxCommands.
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
        ' The key is HKEY_CLASSES_ROOT\CLSID\{GUID}; the doubled braces print as single ones.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Register(regKey)
    End Sub

    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Unregister(regKey)
    End Sub
#End Region

    Public Sub New()
        MyBase.m_category = My.Resources.GlobalStrings.Category
        MyBase.m_caption = My.Resources.GlobalStrings.CommandManageCaption
        MyBase.m_message = My.Resources.GlobalStrings.CommandManageMessage
        MyBase.m_toolTip = My.Resources.GlobalStrings.CommandManageTooltip
        MyBase.m_name = "WildFire.ArcMap.CommandManage" 'uniquely identify the command
        Try
            ' An embedded CommandManage.png is read beside this type; a missing one is only traced
            ' and leaves the command without a bitmap.
            MyBase.m_bitmap = New Bitmap(Me.GetType(), "CommandManage.png")
        Catch ex As Exception
            System.Diagnostics.Trace.WriteLine(ex.Message, "Invalid Bitmap")
        End Try
    End Sub

#Region "Overridden Class Methods"
    Public Overrides Sub OnCreate(ByVal hook As Object)
        If Not hook Is Nothing Then
            ' OnClick queries this stored application for the dockable window, so OnClick needs
            ' OnCreate to have run with a hook.
            m_application = CType(hook, IApplication)

            'Disable if it is not ArcMap
            If TypeOf hook Is IMxApplication Then
                MyBase.m_enabled = True
            Else
                MyBase.m_enabled = False
            End If
        End If
    End Sub

    Public Overrides Sub OnClick()
        ' окно WildFire: показать, если скрыто, и скрыть, если показано
        Dim uid As New UIDClass
        ' This value has to match the window's UID for GetDockableWindow to find it.
        uid.Value = "{a219603d-b52c-4c2d-ad33-eb118ec773c7}"
        Dim win As IDockableWindow = CType(m_application, IDockableWindowManager).GetDockableWindow(uid)
        ' When the window is not found, the click does nothing.
        If Not win Is Nothing Then win.Show(Not win.IsVisible())
    End Sub

    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            Dim isEnabled As Boolean = False
            ' Enabled is read from the extension's state each time, not from the m_enabled set in
            ' OnCreate.
            If (ModuleWildFire.stateExtension = esriExtensionState.esriESEnabled) Then
                isEnabled = True
            End If
            Return isEnabled
        End Get
    End Property
#End Region

End Class
