' Exposes one fire danger action as a COM button that ArcMap can place on its toolbars, and that
' MenuForecast adds through the same ProgId string. COM registration puts the class into the
' ArcMap commands category. The constructor loads the caption, message, tooltip and icon from
' resources. OnCreate receives the host application once. Clicks and enablement both go through
' the shared ModuleWildFire state: stateExtension must be esriESEnabled before systemWF is asked
' whether the fire danger step is ready.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.GIS

<ProgId("WildFire.ArcMap.CommandFireDanger")> _
<ComClass(CommandFireDanger.ClassId, CommandFireDanger.InterfaceId, CommandFireDanger.EventsId)> _
Public NotInheritable Class CommandFireDanger
    Inherits BaseCommand

#Region "COM GUIDs"
    ''' <summary>
    ''' ComClass uses these fixed identifiers for the class and for its generated interface and
    ''' events. Changing them gives the class a new COM identity that must be registered again.
    ''' </summary>
    Public Const ClassId As String = "00F60364-D480-4E13-AB7A-E0F2A2A55B58"
    Public Const InterfaceId As String = "59162C25-E786-4473-9329-2482642269A1"
    Public Const EventsId As String = "691DEBE1-574D-409E-978D-23E9277ACD7A"
#End Region

    ''' <summary>
    ''' Host application stored by OnCreate. It stays Nothing if the host passes no hook.
    ''' </summary>
    Private m_application As IApplication


#Region "COM Registration Function(s)"
    ''' <summary>
    ''' COM runs this when the assembly is registered and passes in this type. ComVisible(False)
    ''' keeps the helper off the COM interface.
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
        ' The tripled braces make String.Format emit literal braces, so a GUID g becomes the key
        ' HKEY_CLASSES_ROOT\CLSID\{g}.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        ' ArcMap finds and creates the command through its membership in this commands category.
        MxCommands.Register(regKey)
    End Sub

    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Unregister(regKey)
    End Sub
#End Region

    Public Sub New()
        MyBase.m_category = My.Resources.GlobalStrings.Category
        MyBase.m_caption = My.Resources.GlobalStrings.CommandFireDangerCaption
        MyBase.m_message = My.Resources.GlobalStrings.CommandFireDangerMessage
        MyBase.m_toolTip = My.Resources.GlobalStrings.CommandFireDangerTooltip
        ' Kept equal to the ProgId, which is the string MenuForecast passes to AddItem.
        MyBase.m_name = "WildFire.ArcMap.CommandFireDanger" 'uniquely identify the command
        Try
            Dim bitmapResourceName As String = "CommandFireDanger.png"
            ' The icon is read as an embedded resource whose name is resolved relative to this
            ' type's namespace. If it fails, only a trace line is written and the command has no
            ' icon.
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
        ' With a null hook nothing is stored and m_enabled keeps its base-class value.
        If Not hook Is Nothing Then
            ' CType throws if the hook does not implement IApplication.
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
        ' A click does nothing while the shared system object is absent. FireDanger is always
        ' passed Nothing here.
        If Not ModuleWildFire.systemWF Is Nothing Then
            ModuleWildFire.systemWF.FireDanger(Nothing)
        End If
    End Sub
    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            Dim isEnabled As Boolean = False
            ' The extension state is tested first, so systemWF is queried only while the extension
            ' is enabled. In any other state the command reports disabled.
            If (ModuleWildFire.stateExtension = esriExtensionState.esriESEnabled) Then
                isEnabled = ModuleWildFire.systemWF.IsReady(ECommand.FireDanger)
            End If
            Return isEnabled
        End Get
    End Property
#End Region


End Class
