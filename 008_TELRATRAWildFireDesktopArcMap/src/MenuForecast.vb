' Defines a COM menu that groups the fire forecast and fire danger commands. It is registered in
' the ArcMap command bars category rather than the commands category. The constructor adds entries
' by ProgId string, so each string must match the ProgId of a registered command class. Caption is
' localized through resources, while Name stays a fixed identifier.
Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.Framework
Imports TELRATRA.WildFire.Desktop.Interface

<ProgId("WildFire.ArcMap.MenuForecast")> _
<ComClass(MenuForecast.ClassId, MenuForecast.InterfaceId, MenuForecast.EventsId)> _
Public NotInheritable Class MenuForecast
    Inherits BaseMenu

#Region "COM GUIDs"
    ''' <summary>
    ''' COM identity that ComClass applies to this menu. Changing it requires registering the menu
    ''' again.
    ''' </summary>
    Public Const ClassId As String = "36E1566B-EFC0-483C-A3EB-37B12D07C8F4"
    Public Const InterfaceId As String = "B4D4BFEC-6935-4203-82FA-8E6A6A767401"
    Public Const EventsId As String = "7C8114AE-14C7-4F59-82A1-6144740BF0CD"
#End Region


#Region "COM Registration Function(s)"
    ''' <summary>
    ''' Runs during COM registration of the assembly. ComVisible(False) hides it from COM clients.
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
        ' Braces are literal here, so the GUID appears braced in the CLSID key.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        ' Menus are placed in the command bars category, unlike the command classes, which go in
        ' the commands category.
        MxCommandBars.Register(regKey)
    End Sub

    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommandBars.Unregister(regKey)
    End Sub
#End Region

    Public Sub New()
        'Add a command to the category by using the class identifier
        AddItem("WildFire.ArcMap.CommandFireForecast")
        AddItem("WildFire.ArcMap.CommandFireDanger")
    End Sub

    Public Overrides ReadOnly Property Caption() As String
        Get
            'F1: Localization of Menu Title
            Return My.Resources.GlobalStrings.MenuForecastCaption
        End Get
    End Property
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Fixed identifier, and unlike Caption it is not localized.
            Return "WildFire.ArcMap.MenuForecast"
        End Get
    End Property
End Class
