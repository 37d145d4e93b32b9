Imports System.Drawing
Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem
Imports TELRATRA.WildFire.Desktop.Interface

''' <summary>
''' ArcMap command that shows the module description and its licence.
''' </summary>
<ComClass(CommandInfo.ClassId, CommandInfo.InterfaceId, CommandInfo.EventsId)> _
<ProgId("WildFire.ArcMap.CommandInfo")> _
Public NotInheritable Class CommandInfo
    Inherits BaseCommand

#Region "COM GUIDs"
    ''' <summary>
    ''' ComClass uses these as the class, interface and events IDs of the COM object; changing one
    ''' makes a different COM class that the existing registration does not match.
    ''' </summary>
    Public Const ClassId As String = "1501CCE0-5F62-4C3E-B95D-A25FAC1A95C9"
    Public Const InterfaceId As String = "3126541A-AFC8-4022-B5BF-4E55D263FDBE"
    Public Const EventsId As String = "317F7637-2488-4128-8BA1-A22D3D02D8FF"
#End Region

    Private m_application As IApplication

#Region "COM Registration Function(s)"
    ''' <summary>
    ''' Called when the assembly is registered for COM; it adds the class to ArcMap's command
    ''' category.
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
        ' Doubled braces are literal in String.Format, giving HKEY_CLASSES_ROOT\CLSID\{…} with the
        ' type's GUID inside.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Register(regKey)
    End Sub

    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Unregister(regKey)
    End Sub
#End Region

    ''' <summary>
    ''' Caption, message, tooltip and category come from resources; m_name repeats the ProgId
    ''' string.
    ''' </summary>
    Public Sub New()
        MyBase.m_category = My.Resources.GlobalStrings.Category
        MyBase.m_caption = My.Resources.GlobalStrings.CommandInfoCaption
        MyBase.m_message = My.Resources.GlobalStrings.CommandInfoMessage
        MyBase.m_toolTip = My.Resources.GlobalStrings.CommandInfoTooltip
        MyBase.m_name = "WildFire.ArcMap.CommandInfo" 'uniquely identify the command
        Try
            ' Loads an embedded CommandInfo.png beside this type; if it is missing, the failure is
            ' only traced and the command shows no icon.
            MyBase.m_bitmap = New Bitmap(Me.GetType(), "CommandInfo.png")
        Catch ex As Exception
            System.Diagnostics.Trace.WriteLine(ex.Message, "Invalid Bitmap")
        End Try
    End Sub

#Region "Overridden Class Methods"
    ''' <summary>
    ''' With a Nothing hook, nothing is stored and m_enabled keeps its default.
    ''' </summary>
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
        ' systemWF may be Nothing, and then a click does nothing.
        If Not ModuleWildFire.systemWF Is Nothing Then
            ModuleWildFire.systemWF.ModuleInfo()
        End If
    End Sub

    ''' <summary>
    ''' Availability follows only the extension's state, which is read on each query of Enabled.
    ''' </summary>
    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            Dim isEnabled As Boolean = False
            If (ModuleWildFire.stateExtension = esriExtensionState.esriESEnabled) Then
                isEnabled = True
            End If
            Return isEnabled
        End Get
    End Property
#End Region

End Class
