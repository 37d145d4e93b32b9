' Stand-in for ArcObjects ESRI.ArcGIS.ArcScene, ArcGlobe, GlobeCore and Analyst3D: the types the add-in names for
' the scene and globe applications (it runs in ArcMap only; these are never created).
Namespace ESRI.ArcGIS.Analyst3D
    Public Interface IScene : End Interface
End Namespace
Namespace ESRI.ArcGIS.GlobeCore
    Public Interface IGlobeDisplay
        Sub RefreshViewers()
    End Interface
    Public Interface IGlobe
        ReadOnly Property GlobeDisplay As IGlobeDisplay
    End Interface
End Namespace
Namespace ESRI.ArcGIS.ArcScene
    Public Interface ISxApplication : End Interface
    Public Interface ISxDocument
        ReadOnly Property Scene As Analyst3D.IScene
        Sub UpdateContents()
    End Interface
End Namespace
Namespace ESRI.ArcGIS.ArcGlobe
    Public Interface IGMxApplication : End Interface
    Public Interface IGMxDocument
        ReadOnly Property Scene As Analyst3D.IScene
        ReadOnly Property ContentsViewCount As Integer
        ReadOnly Property ContentsView(Index As Integer) As ArcMapUI.IContentsView
        Sub UpdateContents()
    End Interface
End Namespace
