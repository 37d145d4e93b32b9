' Stand-in for ArcObjects ESRI.ArcGIS.Carto (ArcMap's map, layers and renderers; they hold state and draw nothing).
Namespace ESRI.ArcGIS.Carto
    Public Interface IActiveView
    End Interface
    Public Interface ILayer
    End Interface
    Public Interface IFeatureLayer
        Inherits ILayer
    End Interface
    Public Interface IRasterLayer
        Inherits ILayer
    End Interface
    Public Interface IGroupLayer
        Inherits ILayer
    End Interface
End Namespace
