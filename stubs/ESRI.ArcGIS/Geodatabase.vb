' Stand-in for ArcObjects ESRI.ArcGIS.Geodatabase (workspaces, tables, feature classes, cursors).
Namespace ESRI.ArcGIS.Geodatabase
    Public Interface ITable
    End Interface
    Public Interface IFeatureClass
    End Interface
    Public Interface IFeature
    End Interface
End Namespace
