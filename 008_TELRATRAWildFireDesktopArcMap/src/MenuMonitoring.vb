' Defines a COM menu that gathers the three monitoring commands. It is registered in the ArcMap
' command bars category under its CLSID key. The constructor adds the fire monitoring command
' first. It then starts a new group for the import and extract commands, naming each by ProgId
' string, so every string must match a command class's ProgId. Caption comes from localized
' resources, while Name is fixed.
Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.Framework
Imports TELRATRA.WildFire.Desktop.Interface

<ProgId("WildFire.ArcMap.MenuMonitoring")> _
<ComClass(MenuMonitoring.ClassId, MenuMonitoring.InterfaceId, MenuMonitoring.EventsId)> _
Public NotInheritable Class MenuMonitoring
    Inherits BaseMenu

#Region "COM GUIDs"
    ''' <summary>
    ''' ComClass uses these constants as the menu's COM identifiers. Changing them requires
    ''' registering the menu again.
    ''' </summary>
    Public Const ClassId As String = "4E24A1B7-DBD5-4B0E-955A-EAC0A1245CD2"
    Public Const InterfaceId As String = "B1E52E3C-E9A0-4CCC-87B7-3FCBCBB20665"
    Public Const EventsId As String = "F860A16C-5A1B-4CA9-8BD7-0FDDFB230C78"
#End Region


#Region "COM Registration Function(s)"
    ''' <summary>
    ''' COM registration calls this. ComVisible(False) keeps it off the COM interface.
    ''' </summary>
    <ComVisible(False)> _
    <ComRegisterFunction()> _
    Public Shared Sub RegisterFunction(ByVal registerType As Type)
        ArcGISCategoryRegistration(registerType)
    End Sub

    <ComUnregisterFunction()> _
    <ComVisible(False)> _
    Public Shared Sub UnregisterFunction(ByVal registerType As Type)
        ArcGISCategoryUnregistration(registerType)
    End Sub

    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        ' The format string braces the GUID literally within the CLSID path.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        ' The command bars category is used because this class is a menu, not a command.
        MxCommandBars.Register(regKey)
    End Sub

    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommandBars.Unregister(regKey)
    End Sub
#End Region

    Public Sub New()
        'Add a command to the category by using the class identifier
        AddItem("WildFire.ArcMap.CommandMonitoringFire")
        ' Starts a new group, which separates the fire monitoring entry from the import and
        ' extract entries that follow.
        BeginGroup()
        AddItem("WildFire.ArcMap.CommandMonitoringImport")
        ' Extract comes after import because items appear in the order they are added.
        AddItem("WildFire.ArcMap.CommandMonitoringExtract")
    End Sub

    Public Overrides ReadOnly Property Caption() As String
        Get
            'F1: Localization of Menu Title
            Return My.Resources.GlobalStrings.MenuMonitoringCaption
        End Get
    End Property
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Constant identifier that does not change with the localized Caption.
            Return "WildFire.ArcMap.MenuMonitoring"
        End Get
    End Property
End Class
