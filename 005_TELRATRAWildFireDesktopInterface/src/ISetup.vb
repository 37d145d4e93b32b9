''' <summary>
''' Declares a settings holder with the monitoring manager, lists of resource sources and fire
''' models, and an SSetting value. It also has Load and Save calls, a read-only ChangeDB flag and a
''' Boolean MasterChange.
''' </summary>
Public Interface ISetup
    Property Monitoring() As TELRATRA.WildFire.Desktop.[Interface].IMonitoringManager
    Property Resources() As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].IResourceSource)
    Property Models() As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].IFireModel)
    ReadOnly Property ChangeDB() As Boolean
    Property Setting() As TELRATRA.WildFire.Desktop.[Interface].SSetting
    Sub Load()
    Sub Save()

    Function MasterChange() As Boolean
End Interface
