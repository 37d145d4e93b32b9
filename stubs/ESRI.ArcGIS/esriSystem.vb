' Stand-in for ArcObjects ESRI.ArcGIS.esriSystem: UID, IClone, extensions, persistence, property sets, progressors.
Namespace ESRI.ArcGIS.esriSystem
    Public Enum esriExtensionState
        esriESEnabled = 1
        esriESDisabled = 2
    End Enum
    Public Enum esriTimeUnits
        esriTimeUnitsHours = 6
    End Enum
    Public Interface IUID
        Property Value As Object
    End Interface
    Public Class UID
        Implements IUID
        ''' <summary>
        ''' Any object is stored as given, while the ArcObjects UID accepts only a GUID or ProgID
        ''' string and fails on others.
        ''' </summary>
        Public Property Value As Object Implements IUID.Value
    End Class
    Public Class UIDClass : Inherits UID : End Class
    Public Interface IClone
        Function Clone() As IClone
    End Interface
    Public Interface IExtension
        ReadOnly Property Name As String
        Sub Startup(ByRef initializationData As Object)
        Sub Shutdown()
    End Interface
    Public Interface IExtensionConfig
        ReadOnly Property ProductName As String
        ReadOnly Property Description As String
        Property State As esriExtensionState
    End Interface
    Public Interface IVariantStream : End Interface
    Public Interface IPersistVariant
        ReadOnly Property ID As UID
        Sub Load(Stream As IVariantStream)
        Sub Save(Stream As IVariantStream)
    End Interface
    Public Interface IPropertySet : End Interface
    Public Class PropertySet
        Implements IPropertySet
    End Class
    Public Interface IName
        Function Open() As Object
    End Interface
    Public Interface IStepProgressor
        Property MaxRange As Integer
        Property Position As Integer
        Property Message As String
        Sub Show()
        Sub Hide()
    End Interface
End Namespace
