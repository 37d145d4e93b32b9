''' <summary>
''' Progress and cancellation contract handed to the fire and danger calculations, alongside the
''' IGIS they work through.
''' </summary>
Public Interface IIndicator
    Property Application() As ESRI.ArcGIS.Framework.IApplication
    Property SelfIndication() As Integer
    Property IsCancel() As Boolean
    Property CanCancel() As Boolean
    Sub Prepare(Max As Integer)
    Sub ShowMessage(Mes As String)
    Sub StartProcess()
    Sub StepIndicator()
    Sub StopProcess()
End Interface
