Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Framework
Imports TELRATRA.WildFire.Desktop.ArcMap.My.Resources
Imports TELRATRA.WildFire.Desktop.ModuleWildFire
Imports TELRATRA.WildFire.Desktop.ArcMap.WindowWildFire
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.Interface.ECommand
Imports System.Runtime.InteropServices


''' <summary>
''' The three GUIDs are the class, interface and event IDs. Changing the class ID changes the
''' registry key written at registration and the value ID returns.
''' </summary>
<ComClass("DFDB9582-9D18-441B-B501-D643B512CF70", "08A0B2CB-FABF-46BF-9C23-FBCA18AB22BF", "D8C428BA-7BD4-41A8-BB9E-69B34A7CB5E7"), ProgId("WildFire.ArcMap.Extension")> _
Public Class Extension
    Implements IExtension
    Implements IExtensionConfig
    Implements IPersistVariant

    Private m_application As IApplication

#Region "Register"
    ''' <summary>
    ''' Required method for ArcGIS Component Category registration.
    ''' </summary>
    ''' <param name="registerType">The registerType.</param>
    ''' <remarks></remarks>
    <ComRegisterFunction(), ComVisible(False)> Public Shared Sub RegisterFunction(ByVal registerType As System.Type)
        ArcGISCategoryRegistration(registerType)
    End Sub

    ''' <summary>
    ''' Required method for ArcGIS Component Category unregistration.
    ''' </summary>
    ''' <param name="registerType">The registerType.</param>
    ''' <remarks></remarks>
    <ComUnregisterFunction(), ComVisible(False)> Public Shared Sub UnregisterFunction(ByVal registerType As System.Type)
        ArcGISCategoryUnregistration(registerType)
    End Sub

#Region "ArcGIS Component Category Registrar generated code"

    ''' <summary>
    ''' Required method for ArcGIS Component Category registration.  Do not modify the contents of this method with the code editor.
    ''' </summary>
    ''' <param name="registerType">The registerType.</param>
    ''' <remarks></remarks>
    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As System.Type)
        ' Doubled braces escape String.Format, and the default Guid format has no braces, so this
        ' yields "HKEY_CLASSES_ROOT\CLSID\{dfdb9582-...}".
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxExtension.Register(regKey)
    End Sub

    ''' <summary>
    ''' Required method for ArcGIS Component Category unregistration.  Do not modify the contents of this method with the code editor.
    ''' </summary>
    ''' <param name="registerType">The registerType.</param>
    ''' <remarks></remarks>
    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As System.Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxExtension.Unregister(regKey)
    End Sub

#End Region

#End Region


    ''' <summary>
    ''' Gets the Extension name.
    ''' </summary>
    ''' <value>The Extension name.</value>
    ''' <remarks>The Extension name is used to check subsequent checkouts of the same license.</remarks>
    Public ReadOnly Property Name() As String Implements IExtension.Name
        Get
            Name = "WildFire.ArcMap.Extension"
        End Get
    End Property

#Region "IExtension implementation"


    ''' <summary>
    ''' Only the application reference is cleared. The module-level system and extension state are
    ''' left as they are.
    ''' </summary>
    Public Sub Shutdown() Implements IExtension.Shutdown
        m_application = Nothing
    End Sub

    Public Sub Startup(ByRef initializationData As Object) Implements IExtension.Startup
        ' Enabling passes this reference to the new system, so enabling before Startup gives it
        ' Nothing. A non-IApplication argument makes CType throw.
        m_application = CType(initializationData, IApplication)
        If (m_application Is Nothing) Then Return

    End Sub

#End Region


#Region "IExtensionConfig implementation"

    Public ReadOnly Property Description() As String Implements IExtensionConfig.Description
        Get
            Description = GlobalStrings.ModuleDescription
        End Get
    End Property

    Public ReadOnly Property ProductName() As String Implements IExtensionConfig.ProductName
        Get
            ProductName = GlobalStrings.ModuleName
        End Get
    End Property

    ''' <summary>
    ''' Enabling when a system already exists changes nothing. A failed readiness check discards the
    ''' new system and keeps the previous state. Any other value always clears the system and is
    ''' stored.
    ''' </summary>
    Public Property State() As esriExtensionState Implements IExtensionConfig.State
        Get
            State = ModuleWildFire.stateExtension
        End Get
        Set(value As esriExtensionState)
            If value = esriExtensionState.esriESEnabled Then
                If ModuleWildFire.systemWF Is Nothing Then
                    ' --- Initialize WildFire system
                    ModuleWildFire.systemWF = New SystemWildFire() With {.Application = m_application}

                    If ModuleWildFire.systemWF.IsReady(ECommand.None) Then
                        ' --- Set extension status
                        ModuleWildFire.stateExtension = value
                    Else
                        ' The user interface is still refreshed, using the unchanged stored state.
                        ModuleWildFire.systemWF.Application = Nothing
                        ModuleWildFire.systemWF = Nothing
                    End If
                End If

            Else
                ' --- Shutdown WildFire system
                If Not ModuleWildFire.systemWF Is Nothing Then
                    ModuleWildFire.systemWF.Application = Nothing
                    ModuleWildFire.systemWF = Nothing
                End If
                ' --- Set extension status
                ModuleWildFire.stateExtension = value

            End If

            ' --- Set user interface status
            CheckExtension(ModuleWildFire.stateExtension)

        End Set
    End Property

#End Region

#Region "UID"
    Public ReadOnly Property ID As UID Implements IPersistVariant.ID
        Get
            Dim pUID = New UIDClass
            ' Format "B" adds the braces, giving the class ID from the ComClass attribute as
            ' "{dfdb9582-...}".
            pUID.Value = Me.[GetType]().GUID.ToString("B")
            Return pUID
        End Get
    End Property
#End Region

#Region "IPersistVariant Implementations"

    Public Sub Load(ByVal Stream As IVariantStream) Implements IPersistVariant.Load
        ' Nothing is read from the stream. It is only released.
        Marshal.ReleaseComObject(Stream)
    End Sub

    Public Sub Save(ByVal Stream As IVariantStream) Implements IPersistVariant.Save
        Marshal.ReleaseComObject(Stream)
    End Sub
#End Region
End Class
