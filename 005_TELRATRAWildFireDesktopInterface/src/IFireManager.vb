Public Interface IFireModel
    Inherits TELRATRA.WildFire.Desktop.[Interface].IElementSystem
    ReadOnly Property IsParameterExist() As Boolean
    ReadOnly Property CanCalculateTogether() As Boolean
    ReadOnly Property IsUseRelief() As Boolean
    ReadOnly Property CanMeteoChange() As Boolean
    ''' <summary>
    ''' IsDefault True edits the model's default setting (from the setup dialog), False the values
    ''' of the coming run (from the calculator).
    ''' </summary>
    Sub MasterSetup(IsDefault As Boolean)
End Interface

Public Interface IFireManager
    ReadOnly Property Models() As Collections.Generic.List(Of TELRATRA.WildFire.Desktop.[Interface].IFireModel)
    ''' <summary>
    ''' Returns Nothing when the calculation is cancelled.
    ''' </summary>
    Function MasterCalculate(mr As TELRATRA.WildFire.Desktop.[Interface].IMonitoringResult, AddState As Boolean, GIS As TELRATRA.WildFire.Desktop.[Interface].IGIS, Indicator As TELRATRA.WildFire.Desktop.[Interface].IIndicator) As TELRATRA.WildFire.Desktop.[Interface].IFireResult
End Interface
