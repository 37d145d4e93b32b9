' Defines an ArcMap toolbar, exposed to COM under a fixed ProgId, that groups five WildFire
' commands and menus. COM registration and unregistration add or remove its CLSID in the ArcMap
' command-bar category. The constructor fills the toolbar with its items in display order.
Imports System
Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.Framework

<ComClass(Toolbar.ClassId, Toolbar.InterfaceId, Toolbar.EventsId)> _
<ProgId("WildFire.ArcMap.Toolbar")> _
Public NotInheritable Class Toolbar
    Inherits ESRI.ArcGIS.ADF.BaseClasses.BaseToolbar


#Region "GUID COM Registration Commands"
    ''' <summary>
    ''' These GUIDs feed the ComClass attribute, and ClassId becomes the CLSID used in the registry
    ''' key built at registration.
    ''' </summary>
    Public Const ClassId As String = "4099A585-B0AE-45DC-9DD8-D0E983F4B4D2"
    Public Const InterfaceId As String = "AA3FD587-87C2-4086-A3C1-D96518B30862"
    Public Const EventsId As String = "34AD5F00-36C9-4E2F-9E8D-9B433ABF0918"
    <ComRegisterFunction(), ComVisibleAttribute(False)> _
    Public Shared Sub RegisterFunction(ByVal registerType As Type)
        ArcGISCategoryRegistration(registerType)
    End Sub

    <ComUnregisterFunction(), ComVisible(False)> _
    Public Shared Sub UnregisterFunction(ByVal registerType As Type)
        ArcGISCategoryUnregistration(registerType)
    End Sub

    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        ' Doubled braces escape to literal ones, giving HKEY_CLASSES_ROOT\CLSID\{guid}.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommandBars.Register(regKey)

    End Sub
    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommandBars.Unregister(regKey)
    End Sub

#End Region

    Public Sub New()
        MyBase.New()

        ' Items are referenced by ProgId, so renaming a command's ProgId means updating it here;
        ' this order is display order.
        AddItem("WildFire.ArcMap.CommandManage")
        AddItem("WildFire.ArcMap.MenuMonitoring")
        AddItem("WildFire.ArcMap.MenuForecast")
        AddItem("WildFire.ArcMap.CommandSetup")
        AddItem("WildFire.ArcMap.CommandInfo")

    End Sub

    Public Overrides ReadOnly Property Caption() As String
        Get
            Caption = My.Resources.GlobalStrings.ToolbarCaption
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Name = "WildFire.ArcMap.Toolbar"
        End Get
    End Property

End Class
