' Stand-in for ArcObjects ESRI.ArcGIS.Geometry (interfaces and enums): geometries, operators, spatial references.
Namespace ESRI.ArcGIS.Geometry
    Public Enum esriGeometryType
        esriGeometryNull = 0
        esriGeometryPoint = 1
        esriGeometryMultipoint = 2
        esriGeometryPolyline = 3
        esriGeometryPolygon = 4
        esriGeometryEnvelope = 5
        esriGeometryLine = 13
        esriGeometryCircularArc = 14
        esriGeometryBag = 17
    End Enum
    Public Enum esriGeometryDimension
        esriGeometryNoDimension = 0
        esriGeometry0Dimension = 1
        esriGeometry1Dimension = 2
        esriGeometry2Dimension = 4
    End Enum
    Public Enum esriSegmentExtension
        esriExtendAtFrom = 3
    End Enum
    Public Enum esriArcOrientation
        esriArcClockwise = 0
        esriArcCounterClockwise = 1
    End Enum
    Public Enum esriSRGeoCSType
        esriSRGeoCS_WGS1984 = 4326
    End Enum
    Public Enum esriSRProjCSType
        esriSRProjCS_WGS1984WorldMercator = 3395
    End Enum

    Public Interface ISpatialReference
        ReadOnly Property Name As String
    End Interface
    Public Interface IGeographicCoordinateSystem : Inherits ISpatialReference : End Interface
    Public Interface IProjectedCoordinateSystem : Inherits ISpatialReference : End Interface
    Public Interface ISpatialReferenceFactory
        Function CreateGeographicCoordinateSystem(gcsType As Integer) As IGeographicCoordinateSystem
        Function CreateProjectedCoordinateSystem(pcsType As Integer) As IProjectedCoordinateSystem
    End Interface
    Public Interface ISpatialReferenceFactory2 : Inherits ISpatialReferenceFactory : End Interface
    Public Interface ISpatialReferenceFactory3 : Inherits ISpatialReferenceFactory2 : End Interface

    ''' <summary>
    ''' Lacks IsEmpty, SetEmpty and Dimension, which the ArcObjects IGeometry interface has.
    ''' </summary>
    Public Interface IGeometry
        ReadOnly Property GeometryType As esriGeometryType
        Property SpatialReference As ISpatialReference
        ReadOnly Property Envelope As IEnvelope
        Sub Project(newReferenceSystem As ISpatialReference)
    End Interface
    Public Interface IPoint : Inherits IGeometry
        Property X As Double
        Property Y As Double
        Sub PutCoords(X As Double, Y As Double)
    End Interface
    Public Interface IMultipoint : Inherits IGeometry : End Interface
    Public Interface IEnvelope : Inherits IGeometry
        Property XMin As Double
        Property YMin As Double
        Property XMax As Double
        Property YMax As Double
        ReadOnly Property Width As Double
        ReadOnly Property Height As Double
        Sub Expand(dx As Double, dy As Double, asRatio As Boolean)
        Sub CenterAt(p As IPoint)
        Sub Union(inEnvelope As IEnvelope)
    End Interface
    Public Interface ICurve : Inherits IGeometry
        ReadOnly Property Length As Double
        Property FromPoint As IPoint
        Property ToPoint As IPoint
        Sub GetSubcurve(fromDistance As Double, toDistance As Double, asRatio As Boolean, ByRef outSubcurve As ICurve)
        Sub QueryPoint(extension As esriSegmentExtension, distanceAlongCurve As Double, asRatio As Boolean, outPoint As IPoint)
    End Interface
    Public Interface ISegment : Inherits ICurve : End Interface
    Public Interface ILine : Inherits ISegment
        ReadOnly Property Angle As Double
        Sub PutCoords(fromPoint As IPoint, toPoint As IPoint)
    End Interface
    Public Interface ICircularArc : Inherits ISegment
        Sub PutCoords(CenterPoint As IPoint, fromPoint As IPoint, toPoint As IPoint, arcOrientation As esriArcOrientation)
    End Interface
    Public Interface IPolycurve : Inherits ICurve : End Interface
    Public Interface IPolyline : Inherits IPolycurve : End Interface
    Public Interface IPolygon : Inherits IPolycurve : End Interface
    Public Interface IPolygon2 : Inherits IPolygon : End Interface
    Public Interface IPolygon3 : Inherits IPolygon2 : End Interface
    Public Interface IPolygon4 : Inherits IPolygon3
        ReadOnly Property ExteriorRingBag As IGeometryBag
    End Interface
    Public Interface IGeometryBag : Inherits IGeometry : End Interface
    Public Interface IArea
        ReadOnly Property Area As Double
        ReadOnly Property Centroid As IPoint
    End Interface
    Public Interface IPointCollection
        ReadOnly Property PointCount As Integer
        ReadOnly Property Point(i As Integer) As IPoint
        Sub AddPoint(inPoint As IPoint, Optional ByRef before As Object = Nothing, Optional ByRef after As Object = Nothing)
    End Interface
    Public Interface ISegmentCollection
        Sub AddSegment(inSegment As ISegment, Optional ByRef before As Object = Nothing, Optional ByRef after As Object = Nothing)
    End Interface
    Public Interface IGeometryCollection
        ReadOnly Property GeometryCount As Integer
        ReadOnly Property Geometry(index As Integer) As IGeometry
        Sub AddGeometry(inGeometry As IGeometry, Optional ByRef before As Object = Nothing, Optional ByRef after As Object = Nothing)
    End Interface
    ''' <summary>
    ''' Declares only part of the ArcObjects interface, which also has Boundary, Clip, Cut,
    ''' SymmetricDifference and IsSimple.
    ''' </summary>
    Public Interface ITopologicalOperator
        Function Buffer(distance As Double) As IGeometry
        Function Union(other As IGeometry) As IGeometry
        Function Difference(other As IGeometry) As IGeometry
        Function Intersect(other As IGeometry, resultDimension As esriGeometryDimension) As IGeometry
        Function ConvexHull() As IGeometry
        Sub Simplify()
    End Interface
    ''' <summary>
    ''' Only four relational tests are declared here; the ArcObjects interface also has Disjoint,
    ''' Touches, Equals and Relation.
    ''' </summary>
    Public Interface IRelationalOperator
        Function Contains(other As IGeometry) As Boolean
        Function Within(other As IGeometry) As Boolean
        Function Crosses(other As IGeometry) As Boolean
        Function Overlaps(other As IGeometry) As Boolean
    End Interface
    Public Interface IRelationalOperator2 : Inherits IRelationalOperator
        Function IsNear(other As IGeometry, distance As Double) As Boolean
    End Interface
    Public Interface IProximityOperator
        Function ReturnDistance(other As IGeometry) As Double
    End Interface
End Namespace
