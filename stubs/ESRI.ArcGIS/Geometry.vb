' Stand-in for ArcObjects ESRI.ArcGIS.Geometry (geometry and spatial references).
Namespace ESRI.ArcGIS.Geometry
    Public Interface IGeometry
    End Interface
    Public Interface IEnvelope
        Inherits IGeometry
    End Interface
    Public Interface IPolygon
        Inherits IGeometry
    End Interface
    Public Interface ISpatialReference
    End Interface
End Namespace
