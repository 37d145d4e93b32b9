' Stand-in for ArcObjects ESRI.ArcGIS.esriSystem: UID, IClone, extensions, persistence, property sets, progressors.
Namespace ESRI.ArcGIS.esriSystem
    Public Enum esriExtensionState
        esriESEnabled = 1
        esriESDisabled = 2
        esriESUnavailable = 4
    End Enum
    Public Enum esriTimeUnits
        esriTimeUnitsUnknown = 0
        esriTimeUnitsHours = 6
    End Enum
    Public Interface IUID
        Property Value As Object
    End Interface
    Public Class UID
        Implements IUID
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
    Public Interface IVariantStream
        Function Read() As Object
        Sub Write(value As Object)
    End Interface
    Public Interface IPersistVariant
        ReadOnly Property ID As UID
        Sub Load(Stream As IVariantStream)
        Sub Save(Stream As IVariantStream)
    End Interface
    Public Interface IPropertySet
        Sub SetProperty(Name As String, Value As Object)
        Function GetProperty(Name As String) As Object
    End Interface
    Public Class PropertySet
        Implements IPropertySet
        Private ReadOnly d As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Public Sub SetProperty(Name As String, Value As Object) Implements IPropertySet.SetProperty
            d(Name) = Value
        End Sub
        Public Function GetProperty(Name As String) As Object Implements IPropertySet.GetProperty
            Dim v As Object = Nothing
            d.TryGetValue(Name, v)
            Return v
        End Function
    End Class
    Public Class PropertySetClass : Inherits PropertySet : End Class
    Public Interface IName
        Function Open() As Object
    End Interface
    Public Interface IStepProgressor
        Property MinRange As Integer
        Property MaxRange As Integer
        Property StepValue As Integer
        Property Position As Integer
        Property Message As String
        Sub [Step]()
        Sub Show()
        Sub Hide()
    End Interface
End Namespace
