' Stand-in for ArcObjects ESRI.ArcGIS.Framework (the ArcMap application).
Namespace ESRI.ArcGIS.Framework
    Public Interface IApplication
    End Interface
End Namespace
