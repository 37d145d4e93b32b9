Imports System.Drawing
Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem
Imports TELRATRA.WildFire.Desktop.Interface

''' <summary>
''' ArcMap command that opens the module setup.
''' </summary>
<ComClass(CommandSetup.ClassId, CommandSetup.InterfaceId, CommandSetup.EventsId)> _
<ProgId("WildFire.ArcMap.CommandSetup")> _
Public NotInheritable Class CommandSetup
    Inherits BaseCommand

#Region "COM GUIDs"
    ''' <summary>
    ''' An ArcMap command that asks the shared ModuleWildFire system to open its module setup when
    ''' clicked. COM registration files the class under its CLSID key in the ArcMap commands
    ''' category, and unregistration removes it. OnCreate keeps the application hook and sets the
    ''' command enabled only when the hook is an ArcMap application. The Enabled property checks on
    ''' each read that the extension state is enabled and that the system reports ready for the
    ''' setup command.
    ''' </summary>
    Public Const ClassId As String = "16E5BDA6-0A2E-40DB-91F2-DBA70D530836"
    Public Const InterfaceId As String = "B0659812-F8BD-4B19-9ADC-21C5F7A57EAC"
    Public Const EventsId As String = "165D3D05-F905-4518-9A4F-FA34E37E1053"
#End Region

    Private m_application As IApplication

#Region "COM Registration Function(s)"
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
        ' The doubled braces in the format string print as literal braces, so the key reads
        ' HKEY_CLASSES_ROOT\CLSID\{guid} with the GUID inside one pair of braces.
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
        MyBase.m_caption = My.Resources.GlobalStrings.CommandSetupCaption
        MyBase.m_message = My.Resources.GlobalStrings.CommandSetupMessage
        MyBase.m_toolTip = My.Resources.GlobalStrings.CommandSetupTooltip
        MyBase.m_name = "WildFire.ArcMap.CommandSetup" 'uniquely identify the command
        Try
            ' The image is read as an embedded resource beside this type. If it cannot be loaded,
            ' only a trace line is written and the command still works without an icon.
            MyBase.m_bitmap = New Bitmap(Me.GetType(), "CommandSetup.png")
        Catch ex As Exception
            System.Diagnostics.Trace.WriteLine(ex.Message, "Invalid Bitmap")
        End Try
    End Sub

#Region "Overridden Class Methods"
    Public Overrides Sub OnCreate(ByVal hook As Object)
        If Not hook Is Nothing Then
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
        ' When the system has not been created, a click does nothing.
        If Not ModuleWildFire.systemWF Is Nothing Then
            ModuleWildFire.systemWF.ModuleSetup()
        End If
    End Sub

    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            Dim isEnabled As Boolean = False
            ' IsReady is asked only when the extension is enabled. In every other state the
            ' command reports itself disabled.
            If (ModuleWildFire.stateExtension = esriExtensionState.esriESEnabled) Then
                isEnabled = ModuleWildFire.systemWF.IsReady(ECommand.ESetup)
            End If
            Return isEnabled
        End Get
    End Property
#End Region

End Class
