' Stand-in for the ArcObjects geometry coclasses (Point, Multipoint, Polyline, Polygon, Envelope, Line, CircularArc,
' Path, Ring, GeometryBag). NetTopologySuite does the geometry work; arcs are densified into vertices.
Imports N = NetTopologySuite.Geometries
Imports ESRI.ArcGIS.esriSystem

Namespace ESRI.ArcGIS.Geometry
    Friend Module GeoKit
        Friend ReadOnly GF As New N.GeometryFactory()
        Friend Function C(x As Double, y As Double) As N.Coordinate
            Return New N.Coordinate(x, y)
        End Function
        Friend Function Nts(g As IGeometry) As N.Geometry
            Return DirectCast(g, GeometryBase).G()
        End Function
        Friend Function MkPoint(c0 As N.Coordinate, sr As ISpatialReference) As Point
            Return New Point With {.X = c0.X, .Y = c0.Y, .SpatialReference = sr}
        End Function
        ' Wraps an NTS result as the ArcObjects geometry of the wanted dimension (0/1/2; -1 = highest present).
        Friend Function Wrap(g As N.Geometry, sr As ISpatialReference, Optional dimWanted As Integer = -1) As IGeometry
            Dim pts As New List(Of N.Point), lns As New List(Of N.LineString), pls As New List(Of N.Polygon)
            Flatten(g, pts, lns, pls)
            If dimWanted < 0 Then dimWanted = If(pls.Count > 0, 2, If(lns.Count > 0, 1, If(pts.Count > 0, 0, 2)))
            Dim r As GeometryBase
            Select Case dimWanted
                Case 2
                    Dim p As New Polygon
                    For Each pg In pls
                        p.AddRing(pg.ExteriorRing.Coordinates, False)
                        For Each h In pg.InteriorRings : p.AddRing(h.Coordinates, True) : Next
                    Next
                    r = p
                Case 1
                    Dim p As New Polyline
                    For Each l In lns : p.Parts.Add(l.Coordinates.Select(Function(q) q.Copy()).ToList()) : Next
                    r = p
                Case Else
                    If pts.Count = 1 AndAlso Not TypeOf g Is N.MultiPoint Then
                        r = MkPoint(pts(0).Coordinate, Nothing)
                    Else
                        Dim m As New Multipoint
                        For Each q In pts : m.Pts.Add(q.Coordinate.Copy()) : Next
                        r = m
                    End If
            End Select
            r.SpatialReference = sr
            Return r
        End Function
        Private Sub Flatten(g As N.Geometry, pts As List(Of N.Point), lns As List(Of N.LineString), pls As List(Of N.Polygon))
            If g Is Nothing OrElse g.IsEmpty Then Return
            If TypeOf g Is N.GeometryCollection Then
                For i = 0 To g.NumGeometries - 1 : Flatten(g.GetGeometryN(i), pts, lns, pls) : Next
            ElseIf TypeOf g Is N.Polygon Then
                pls.Add(g)
            ElseIf TypeOf g Is N.LineString Then
                lns.Add(g)
            ElseIf TypeOf g Is N.Point Then
                pts.Add(g)
            End If
        End Sub
        Friend Function Same(a As N.Coordinate, b As N.Coordinate) As Boolean
            Return Math.Abs(a.X - b.X) <= 0.000000001 * (1 + Math.Abs(a.X)) AndAlso Math.Abs(a.Y - b.Y) <= 0.000000001 * (1 + Math.Abs(a.Y))
        End Function
        ' Point at distance d along a vertex sequence, and the vertices from d1 to d2.
        Friend Function Along(cs As IList(Of N.Coordinate), d As Double) As N.Coordinate
            If cs.Count = 0 Then Return Nothing
            If d <= 0 Then Return cs(0).Copy()
            For i = 1 To cs.Count - 1
                Dim s = cs(i - 1).Distance(cs(i))
                If d <= s AndAlso s > 0 Then Return C(cs(i - 1).X + (cs(i).X - cs(i - 1).X) * d / s, cs(i - 1).Y + (cs(i).Y - cs(i - 1).Y) * d / s)
                d -= s
            Next
            Return cs(cs.Count - 1).Copy()
        End Function
        Friend Function SubPath(cs As IList(Of N.Coordinate), d1 As Double, d2 As Double) As List(Of N.Coordinate)
            Dim r As New List(Of N.Coordinate) From {Along(cs, d1)}
            Dim acc = 0.0
            For i = 1 To cs.Count - 1
                acc += cs(i - 1).Distance(cs(i))
                If acc > d1 AndAlso acc < d2 Then r.Add(cs(i).Copy())
            Next
            r.Add(Along(cs, d2))
            Return r
        End Function
        Friend Function PathLength(cs As IList(Of N.Coordinate)) As Double
            Dim s = 0.0
            For i = 1 To cs.Count - 1 : s += cs(i - 1).Distance(cs(i)) : Next
            Return s
        End Function
    End Module

    ''' <summary>Common base of the geometry stand-ins: spatial reference, operators, cloning.</summary>
    Public MustInherit Class GeometryBase
        Implements IGeometry, ITopologicalOperator, IRelationalOperator2, IProximityOperator, IClone
        Private _sr As ISpatialReference
        Private _g As N.Geometry
        Private _prep As NetTopologySuite.Geometries.Prepared.IPreparedGeometry
        Private _uses As Integer
        Friend MustOverride Function Build() As N.Geometry
        Friend MustOverride Function Coords() As IEnumerable(Of N.Coordinate)
        Friend MustOverride Function Copy() As GeometryBase
        Public MustOverride ReadOnly Property GeometryType As esriGeometryType Implements IGeometry.GeometryType
        Friend Function G() As N.Geometry
            If _g Is Nothing Then _g = Build()
            Return _g
        End Function
        Friend Sub Changed()
            _g = Nothing : _prep = Nothing : _uses = 0
        End Sub
        Public Property SpatialReference As ISpatialReference Implements IGeometry.SpatialReference
            Get
                Return _sr
            End Get
            Set(value As ISpatialReference)
                _sr = value
            End Set
        End Property
        Public Overridable ReadOnly Property Envelope As IEnvelope Implements IGeometry.Envelope
            Get
                Dim e As New Envelope With {.SpatialReference = _sr}
                For Each q In Coords()
                    e.Include(q.X, q.Y)
                Next
                Return e
            End Get
        End Property
        Public Overridable Sub Project(newReferenceSystem As ISpatialReference) Implements IGeometry.Project
            If newReferenceSystem Is Nothing Then Return
            If _sr IsNot Nothing AndAlso _sr.Name <> newReferenceSystem.Name Then
                Dim t = SRKit.Transform(_sr, newReferenceSystem)
                For Each q In Coords()
                    Dim r = t.Transform(New Double() {q.X, q.Y})
                    q.X = r(0) : q.Y = r(1)
                Next
                Changed()
            End If
            _sr = newReferenceSystem
        End Sub
        ' The other geometry in this geometry's spatial reference.
        Private Function O(other As IGeometry) As N.Geometry
            Dim osr = other.SpatialReference
            If _sr IsNot Nothing AndAlso osr IsNot Nothing AndAlso osr.Name <> _sr.Name Then
                Dim cp = DirectCast(DirectCast(other, IClone).Clone(), GeometryBase)
                cp.Project(_sr)
                Return cp.G()
            End If
            Return Nts(other)
        End Function
        Private Function Prep() As NetTopologySuite.Geometries.Prepared.IPreparedGeometry
            _uses += 1
            If _prep Is Nothing AndAlso _uses > 2 Then _prep = NetTopologySuite.Geometries.Prepared.PreparedGeometryFactory.Prepare(G())
            Return _prep
        End Function
        Private Function Dimension() As Integer
            Select Case GeometryType
                Case esriGeometryType.esriGeometryPolygon, esriGeometryType.esriGeometryEnvelope : Return 2
                Case esriGeometryType.esriGeometryPoint, esriGeometryType.esriGeometryMultipoint : Return 0
                Case Else : Return 1
            End Select
        End Function
        Public Function Buffer(distance As Double) As IGeometry Implements ITopologicalOperator.Buffer
            Return Wrap(G().Buffer(distance, 32), _sr, 2)
        End Function
        Public Function Union(other As IGeometry) As IGeometry Implements ITopologicalOperator.Union
            Return Wrap(G().Union(O(other)), _sr, Math.Max(Dimension(), DirectCast(other, GeometryBase).Dimension()))
        End Function
        Public Function Difference(other As IGeometry) As IGeometry Implements ITopologicalOperator.Difference
            Return Wrap(G().Difference(O(other)), _sr, Dimension())
        End Function
        Public Function Intersect(other As IGeometry, resultDimension As esriGeometryDimension) As IGeometry Implements ITopologicalOperator.Intersect
            Dim d = If(resultDimension = esriGeometryDimension.esriGeometry2Dimension, 2, If(resultDimension = esriGeometryDimension.esriGeometry1Dimension, 1, 0))
            Return Wrap(G().Intersection(O(other)), _sr, d)
        End Function
        Public Function ConvexHull() As IGeometry Implements ITopologicalOperator.ConvexHull
            Return Wrap(G().ConvexHull(), _sr)
        End Function
        ''' <summary>
        ''' Empty here, so Simplify does nothing for points, multipoints, envelopes, segments and
        ''' bags; on a multipoint, ArcObjects' Simplify also removes duplicate points.
        ''' </summary>
        Public Overridable Sub Simplify() Implements ITopologicalOperator.Simplify
        End Sub
        Friend Overridable Sub Assign(src As GeometryBase)
        End Sub
        Public Function Contains(other As IGeometry) As Boolean Implements IRelationalOperator.Contains
            Dim p = Prep()
            Return If(p IsNot Nothing, p.Contains(O(other)), G().Contains(O(other)))
        End Function
        Public Function Within(other As IGeometry) As Boolean Implements IRelationalOperator.Within
            Return G().Within(O(other))
        End Function
        Public Function Crosses(other As IGeometry) As Boolean Implements IRelationalOperator.Crosses
            Return G().Crosses(O(other))
        End Function
        Public Function Overlaps(other As IGeometry) As Boolean Implements IRelationalOperator.Overlaps
            Return G().Overlaps(O(other))
        End Function
        Friend Function Intersects(other As IGeometry) As Boolean
            Dim p = Prep()
            Return If(p IsNot Nothing, p.Intersects(O(other)), G().Intersects(O(other)))
        End Function
        Public Function IsNear(other As IGeometry, distance As Double) As Boolean Implements IRelationalOperator2.IsNear
            Return G().IsWithinDistance(O(other), distance)
        End Function
        Public Function ReturnDistance(other As IGeometry) As Double Implements IProximityOperator.ReturnDistance
            Return G().Distance(O(other))
        End Function
        Public Function Clone() As IClone Implements IClone.Clone
            Dim r = Copy()
            r._sr = _sr
            Return r
        End Function
    End Class

    Public Class Point
        Inherits GeometryBase
        Implements IPoint
        Private _x As Double = Double.NaN, _y As Double = Double.NaN
        Public Property X As Double Implements IPoint.X
            Get
                Return _x
            End Get
            Set(v As Double)
                _x = v : Changed()
            End Set
        End Property
        Public Property Y As Double Implements IPoint.Y
            Get
                Return _y
            End Get
            Set(v As Double)
                _y = v : Changed()
            End Set
        End Property
        Public Sub PutCoords(X As Double, Y As Double) Implements IPoint.PutCoords
            _x = X : _y = Y : Changed()
        End Sub
        Public Overrides ReadOnly Property GeometryType As esriGeometryType
            Get
                Return esriGeometryType.esriGeometryPoint
            End Get
        End Property
        Public Overrides Sub Project(newReferenceSystem As ISpatialReference)
            Dim c0 = C(_x, _y)
            If SpatialReference IsNot Nothing AndAlso newReferenceSystem IsNot Nothing AndAlso SpatialReference.Name <> newReferenceSystem.Name Then
                Dim r = SRKit.Transform(SpatialReference, newReferenceSystem).Transform(New Double() {_x, _y})
                PutCoords(r(0), r(1))
            End If
            If newReferenceSystem IsNot Nothing Then SpatialReference = newReferenceSystem
        End Sub
        Friend Overrides Function Build() As N.Geometry
            Return If(Double.IsNaN(_x), GF.CreatePoint(), GF.CreatePoint(C(_x, _y)))
        End Function
        ''' <summary>
        ''' Empty, so a GeometryBag holding points leaves them out of its Envelope and does not move
        ''' them in Project, while ArcObjects includes and projects every member of a bag.
        ''' </summary>
        Friend Overrides Function Coords() As IEnumerable(Of N.Coordinate)
            Return New N.Coordinate() {}
        End Function
        Public Overrides ReadOnly Property Envelope As IEnvelope
            Get
                Dim e As New Envelope With {.SpatialReference = SpatialReference}
                e.Include(_x, _y)
                Return e
            End Get
        End Property
        Friend Overrides Function Copy() As GeometryBase
            Return New Point With {._x = _x, ._y = _y}
        End Function
    End Class
    Public Class PointClass : Inherits Point : End Class

    Public Class Multipoint
        Inherits GeometryBase
        Implements IMultipoint, IPointCollection, IGeometryCollection
        Friend Pts As New List(Of N.Coordinate)
        Public Overrides ReadOnly Property GeometryType As esriGeometryType
            Get
                Return esriGeometryType.esriGeometryMultipoint
            End Get
        End Property
        Friend Overrides Function Build() As N.Geometry
            Return GF.CreateMultiPointFromCoords(Pts.ToArray())
        End Function
        Friend Overrides Function Coords() As IEnumerable(Of N.Coordinate)
            Return Pts
        End Function
        Friend Overrides Function Copy() As GeometryBase
            Return New Multipoint With {.Pts = Pts.Select(Function(q) q.Copy()).ToList()}
        End Function
        Friend Overrides Sub Assign(src As GeometryBase)
            Pts = DirectCast(src, Multipoint).Pts : Changed()
        End Sub
        Public ReadOnly Property PointCount As Integer Implements IPointCollection.PointCount, IGeometryCollection.GeometryCount
            Get
                Return Pts.Count
            End Get
        End Property
        Public ReadOnly Property Point(i As Integer) As IPoint Implements IPointCollection.Point
            Get
                Return MkPoint(Pts(i), SpatialReference)
            End Get
        End Property
        Private ReadOnly Property Geometry(i As Integer) As IGeometry Implements IGeometryCollection.Geometry
            Get
                Return Point(i)
            End Get
        End Property
        ''' <summary>
        ''' The before and after arguments are ignored, so the point is always appended, whereas
        ''' ArcObjects inserts it at the index they give. The AddPoint, AddSegment and AddGeometry
        ''' methods of the polyline, polygon and bag classes below likewise always append.
        ''' </summary>
        Public Sub AddPoint(inPoint As IPoint, Optional ByRef before As Object = Nothing, Optional ByRef after As Object = Nothing) Implements IPointCollection.AddPoint
            Pts.Add(C(inPoint.X, inPoint.Y)) : Changed()
        End Sub
        Private Sub AddGeometry(g As IGeometry, Optional ByRef before As Object = Nothing, Optional ByRef after As Object = Nothing) Implements IGeometryCollection.AddGeometry
            AddPoint(g)
        End Sub
    End Class
    Public Class MultipointClass : Inherits Multipoint : End Class

    ''' <summary>Polyline/polygon/path/ring: parts are vertex lists.</summary>
    Public MustInherit Class PolyBase
        Inherits GeometryBase
        Implements IPolycurve, IPointCollection, ISegmentCollection, IGeometryCollection
        Friend Parts As New List(Of List(Of N.Coordinate))
        Friend MustOverride ReadOnly Property Closed As Boolean
        Friend Overrides Function Coords() As IEnumerable(Of N.Coordinate)
            Return Parts.SelectMany(Function(p) p)
        End Function
        Friend Function CopyAs(Of T As {PolyBase, New})() As T
            Return New T With {.Parts = Parts.Select(Function(p) p.Select(Function(q) q.Copy()).ToList()).ToList()}
        End Function
        Friend Overrides Sub Assign(src As GeometryBase)
            Parts = DirectCast(src, PolyBase).Parts : Changed()
        End Sub
        ' A part as a vertex list, closed for rings.
        Friend Function Line(p As List(Of N.Coordinate)) As List(Of N.Coordinate)
            If Closed AndAlso p.Count > 1 AndAlso Not Same(p(0), p(p.Count - 1)) Then Return p.Concat({p(0).Copy()}).ToList()
            Return p
        End Function
        Private Function AllLine() As List(Of N.Coordinate)
            Return Parts.SelectMany(Function(p) Line(p)).ToList()
        End Function
        Public ReadOnly Property Length As Double Implements ICurve.Length
            Get
                Return Parts.Sum(Function(p) PathLength(Line(p)))
            End Get
        End Property
        Public Property FromPoint As IPoint Implements ICurve.FromPoint
            Get
                Return If(Parts.Count = 0 OrElse Parts(0).Count = 0, New Point With {.SpatialReference = SpatialReference}, MkPoint(Parts(0)(0), SpatialReference))
            End Get
            Set(v As IPoint)
                If Parts.Count = 0 Then Parts.Add(New List(Of N.Coordinate))
                If Parts(0).Count = 0 Then Parts(0).Add(C(v.X, v.Y)) Else Parts(0)(0) = C(v.X, v.Y)
                Changed()
            End Set
        End Property
        Public Property ToPoint As IPoint Implements ICurve.ToPoint
            Get
                Dim l = If(Parts.Count = 0, Nothing, Line(Parts(Parts.Count - 1)))
                Return If(l Is Nothing OrElse l.Count = 0, New Point With {.SpatialReference = SpatialReference}, MkPoint(l(l.Count - 1), SpatialReference))
            End Get
            Set(v As IPoint)
                If Parts.Count = 0 Then Parts.Add(New List(Of N.Coordinate))
                Dim p = Parts(Parts.Count - 1)
                If p.Count < 2 Then p.Add(C(v.X, v.Y)) Else p(p.Count - 1) = C(v.X, v.Y)
                Changed()
            End Set
        End Property
        Public Sub GetSubcurve(fromDistance As Double, toDistance As Double, asRatio As Boolean, ByRef outSubcurve As ICurve) Implements ICurve.GetSubcurve
            ' Every part is joined into one vertex list, closed for rings. For a multipart
            ' geometry, the jumps between parts therefore count toward the distances, and the
            ' result is always a single part, whereas ArcObjects measures along the parts
            ' themselves.
            Dim l = AllLine(), len = PathLength(l)
            If asRatio Then fromDistance *= len : toDistance *= len
            Dim r As New Polyline With {.SpatialReference = SpatialReference}
            r.Parts.Add(SubPath(l, fromDistance, toDistance))
            outSubcurve = r
        End Sub
        ''' <summary>
        ''' The extension argument is ignored: Along clamps any distance before the start or past
        ''' the end to the first or last vertex, where ArcObjects can extend the curve beyond its
        ''' ends when asked to.
        ''' </summary>
        Public Sub QueryPoint(extension As esriSegmentExtension, distanceAlongCurve As Double, asRatio As Boolean, outPoint As IPoint) Implements ICurve.QueryPoint
            Dim l = AllLine()
            If asRatio Then distanceAlongCurve *= PathLength(l)
            Dim q = Along(l, distanceAlongCurve)
            outPoint.PutCoords(q.X, q.Y)
            outPoint.SpatialReference = SpatialReference
        End Sub
        Public ReadOnly Property PointCount As Integer Implements IPointCollection.PointCount
            Get
                Return Parts.Sum(Function(p) p.Count)
            End Get
        End Property
        Public ReadOnly Property Point(i As Integer) As IPoint Implements IPointCollection.Point
            Get
                For Each p In Parts
                    If i < p.Count Then Return MkPoint(p(i), SpatialReference)
                    i -= p.Count
                Next
                Throw New ArgumentOutOfRangeException("i")
            End Get
        End Property
        Public Sub AddPoint(inPoint As IPoint, Optional ByRef before As Object = Nothing, Optional ByRef after As Object = Nothing) Implements IPointCollection.AddPoint
            If Parts.Count = 0 Then Parts.Add(New List(Of N.Coordinate))
            Parts(Parts.Count - 1).Add(C(inPoint.X, inPoint.Y)) : Changed()
        End Sub
        ' A segment joins the last part when it starts at its end, otherwise it starts a new part.
        Public Sub AddSegment(inSegment As ISegment, Optional ByRef before As Object = Nothing, Optional ByRef after As Object = Nothing) Implements ISegmentCollection.AddSegment
            Dim cs = DirectCast(inSegment, SegmentBase).Vertices()
            Dim last = If(Parts.Count = 0, Nothing, Parts(Parts.Count - 1))
            If last IsNot Nothing AndAlso last.Count > 0 AndAlso Same(last(last.Count - 1), cs(0)) Then
                last.AddRange(cs.Skip(1))
            ElseIf last IsNot Nothing AndAlso last.Count = 0 Then
                last.AddRange(cs)
            Else
                Parts.Add(cs)
            End If
            Changed()
        End Sub
        Public ReadOnly Property GeometryCount As Integer Implements IGeometryCollection.GeometryCount
            Get
                Return Parts.Count
            End Get
        End Property
        Public ReadOnly Property Geometry(index As Integer) As IGeometry Implements IGeometryCollection.Geometry
            Get
                Dim r As PolyBase = If(Closed, CType(New RingPart, PolyBase), New PathPart)
                r.Parts.Add(Parts(index).Select(Function(q) q.Copy()).ToList())
                r.SpatialReference = SpatialReference
                Return r
            End Get
        End Property
        Public Sub AddGeometry(inGeometry As IGeometry, Optional ByRef before As Object = Nothing, Optional ByRef after As Object = Nothing) Implements IGeometryCollection.AddGeometry
            For Each p In DirectCast(inGeometry, PolyBase).Parts
                Parts.Add(p.Select(Function(q) q.Copy()).ToList())
            Next
            Changed()
        End Sub
        Friend Function LineParts() As N.LineString()
            Return Parts.Where(Function(p) p.Count > 1).Select(Function(p) GF.CreateLineString(Line(p).ToArray())).ToArray()
        End Function
    End Class

    Public Class Polyline
        Inherits PolyBase
        Implements IPolyline
        Friend Overrides ReadOnly Property Closed As Boolean
            Get
                Return False
            End Get
        End Property
        Public Overrides ReadOnly Property GeometryType As esriGeometryType
            Get
                Return esriGeometryType.esriGeometryPolyline
            End Get
        End Property
        Friend Overrides Function Build() As N.Geometry
            Dim ls = LineParts()
            Return If(ls.Length = 1, CType(ls(0), N.Geometry), GF.CreateMultiLineString(ls))
        End Function
        Friend Overrides Function Copy() As GeometryBase
            Return CopyAs(Of Polyline)()
        End Function
        ' Drops repeated vertices and parts shorter than two vertices.
        Public Overrides Sub Simplify()
            Parts = Parts.Select(Function(p) p.Where(Function(q, i) i = 0 OrElse Not Same(q, p(i - 1))).ToList()).Where(Function(p) p.Count > 1).ToList()
            Changed()
        End Sub
    End Class
    Public Class PolylineClass : Inherits Polyline : End Class
    Friend Class PathPart
        Inherits Polyline
        Friend Overrides Function Copy() As GeometryBase
            Return CopyAs(Of PathPart)()
        End Function
    End Class

    Public Class Polygon
        Inherits PolyBase
        Implements IPolygon4, IArea
        Friend Overrides ReadOnly Property Closed As Boolean
            Get
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property GeometryType As esriGeometryType
            Get
                Return esriGeometryType.esriGeometryPolygon
            End Get
        End Property
        Friend Overrides Function Copy() As GeometryBase
            Return CopyAs(Of Polygon)()
        End Function
        ' Outer rings run clockwise, holes counter-clockwise (when no ring runs clockwise all are outer rings).
        Friend Sub AddRing(cs As N.Coordinate(), hole As Boolean)
            Dim l = cs.Select(Function(q) q.Copy()).ToList()
            If NetTopologySuite.Algorithm.Orientation.IsCCW(cs) <> hole Then l.Reverse()
            Parts.Add(l) : Changed()
        End Sub
        Private Function Rings() As List(Of N.LinearRing)
            Return Parts.Select(Function(p) Line(p)).Where(Function(l) l.Count >= 4).Select(Function(l) GF.CreateLinearRing(l.ToArray())).ToList()
        End Function
        Private Function Outer(rs As List(Of N.LinearRing)) As List(Of N.LinearRing)
            Dim o = rs.Where(Function(r) Not NetTopologySuite.Algorithm.Orientation.IsCCW(r.CoordinateSequence)).ToList()
            Return If(o.Count = 0, rs, o)
        End Function
        Friend Overrides Function Build() As N.Geometry
            Dim rs = Rings(), outs = Outer(rs)
            Dim holes = rs.Except(outs).ToList()
            Dim shells = outs.Select(Function(r) GF.CreatePolygon(r)).ToList()
            Dim hs = shells.Select(Function(s) New List(Of N.LinearRing)).ToList()
            For Each h In holes
                For i = 0 To shells.Count - 1
                    If shells(i).Contains(GF.CreatePoint(h.Coordinates(0))) Then hs(i).Add(h) : Exit For
                Next
            Next
            Dim ps = outs.Select(Function(s, i) GF.CreatePolygon(s, hs(i).ToArray())).ToArray()
            Dim g As N.Geometry = If(ps.Length = 1, CType(ps(0), N.Geometry), GF.CreateMultiPolygon(ps))
            If Not g.IsValid Then g = NetTopologySuite.Geometries.Utilities.GeometryFixer.Fix(g)
            Return g
        End Function
        Public Overrides Sub Simplify()
            Dim sr = SpatialReference
            Assign(DirectCast(Wrap(G(), sr, 2), PolyBase))
        End Sub
        Public ReadOnly Property ExteriorRingBag As IGeometryBag Implements IPolygon4.ExteriorRingBag
            Get
                Dim b As New GeometryBag With {.SpatialReference = SpatialReference}
                For Each r In Outer(Rings())
                    Dim rg As New RingPart With {.SpatialReference = SpatialReference}
                    rg.Parts.Add(r.Coordinates.Select(Function(q) q.Copy()).ToList())
                    b.Items.Add(rg)
                Next
                Return b
            End Get
        End Property
        Public ReadOnly Property Area As Double Implements IArea.Area
            Get
                Return G().Area
            End Get
        End Property
        Public ReadOnly Property Centroid As IPoint Implements IArea.Centroid
            Get
                Return MkPoint(G().Centroid.Coordinate, SpatialReference)
            End Get
        End Property
    End Class
    Public Class PolygonClass : Inherits Polygon : End Class
    Friend Class RingPart
        Inherits Polygon
        Friend Overrides Function Copy() As GeometryBase
            Return CopyAs(Of RingPart)()
        End Function
    End Class

    Public Class GeometryBag
        Inherits GeometryBase
        Implements IGeometryBag, IGeometryCollection
        Friend Items As New List(Of IGeometry)
        Public Overrides ReadOnly Property GeometryType As esriGeometryType
            Get
                Return esriGeometryType.esriGeometryBag
            End Get
        End Property
        Friend Overrides Function Build() As N.Geometry
            Return GF.CreateGeometryCollection(Items.Select(Function(i) Nts(i)).ToArray())
        End Function
        Friend Overrides Function Coords() As IEnumerable(Of N.Coordinate)
            Return Items.SelectMany(Function(i) DirectCast(i, GeometryBase).Coords())
        End Function
        Friend Overrides Function Copy() As GeometryBase
            Return New GeometryBag With {.Items = Items.Select(Function(i) CType(DirectCast(i, IClone).Clone(), IGeometry)).ToList()}
        End Function
        Public ReadOnly Property GeometryCount As Integer Implements IGeometryCollection.GeometryCount
            Get
                Return Items.Count
            End Get
        End Property
        Public ReadOnly Property Geometry(index As Integer) As IGeometry Implements IGeometryCollection.Geometry
            Get
                Return Items(index)
            End Get
        End Property
        Public Sub AddGeometry(inGeometry As IGeometry, Optional ByRef before As Object = Nothing, Optional ByRef after As Object = Nothing) Implements IGeometryCollection.AddGeometry
            Items.Add(inGeometry) : Changed()
        End Sub
    End Class

    Public Class Envelope
        Inherits GeometryBase
        Implements IEnvelope, IArea
        Private x0 As Double = Double.NaN, y0 As Double = Double.NaN, x1 As Double = Double.NaN, y1 As Double = Double.NaN
        Friend Sub Include(x As Double, y As Double)
            If Double.IsNaN(x) Then Return
            If Double.IsNaN(x0) Then
                x0 = x : x1 = x : y0 = y : y1 = y
            Else
                x0 = Math.Min(x0, x) : x1 = Math.Max(x1, x) : y0 = Math.Min(y0, y) : y1 = Math.Max(y1, y)
            End If
            Changed()
        End Sub
        Public Overrides ReadOnly Property GeometryType As esriGeometryType
            Get
                Return esriGeometryType.esriGeometryEnvelope
            End Get
        End Property
        Friend ReadOnly Property IsEmpty As Boolean
            Get
                Return Double.IsNaN(x0)
            End Get
        End Property
        Friend Overrides Function Build() As N.Geometry
            Return If(IsEmpty, GF.CreatePolygon(), GF.ToGeometry(New N.Envelope(x0, x1, y0, y1)))
        End Function
        Friend Overrides Function Coords() As IEnumerable(Of N.Coordinate)
            Return If(IsEmpty, New N.Coordinate() {}, {C(x0, y0), C(x1, y1)})
        End Function
        Friend Overrides Function Copy() As GeometryBase
            Return New Envelope With {.x0 = x0, .x1 = x1, .y0 = y0, .y1 = y1}
        End Function
        Public Overrides Sub Project(newReferenceSystem As ISpatialReference)
            If Not IsEmpty AndAlso SpatialReference IsNot Nothing AndAlso newReferenceSystem IsNot Nothing AndAlso SpatialReference.Name <> newReferenceSystem.Name Then
                Dim t = SRKit.Transform(SpatialReference, newReferenceSystem)
                Dim cs = {x0, (x0 + x1) / 2, x1}.SelectMany(Function(x) {y0, (y0 + y1) / 2, y1}.Select(Function(y) t.Transform(New Double() {x, y}))).ToList()
                x0 = Double.NaN
                For Each r In cs : Include(r(0), r(1)) : Next
            End If
            If newReferenceSystem IsNot Nothing Then SpatialReference = newReferenceSystem
        End Sub
        Public Overrides ReadOnly Property Envelope As IEnvelope
            Get
                Return Clone()
            End Get
        End Property
        Public Property XMin As Double Implements IEnvelope.XMin
            Get
                Return x0
            End Get
            Set(v As Double)
                x0 = v : Changed()
            End Set
        End Property
        Public Property YMin As Double Implements IEnvelope.YMin
            Get
                Return y0
            End Get
            Set(v As Double)
                y0 = v : Changed()
            End Set
        End Property
        Public Property XMax As Double Implements IEnvelope.XMax
            Get
                Return x1
            End Get
            Set(v As Double)
                x1 = v : Changed()
            End Set
        End Property
        Public Property YMax As Double Implements IEnvelope.YMax
            Get
                Return y1
            End Get
            Set(v As Double)
                y1 = v : Changed()
            End Set
        End Property
        Public ReadOnly Property Width As Double Implements IEnvelope.Width
            Get
                Return x1 - x0
            End Get
        End Property
        Public ReadOnly Property Height As Double Implements IEnvelope.Height
            Get
                Return y1 - y0
            End Get
        End Property
        Public Sub PutCoords(XMin As Double, YMin As Double, XMax As Double, YMax As Double)
            x0 = XMin : y0 = YMin : x1 = XMax : y1 = YMax : Changed()
        End Sub
        Public Sub Expand(dx As Double, dy As Double, asRatio As Boolean) Implements IEnvelope.Expand
            If asRatio Then
                dx = (x1 - x0) * (dx - 1) / 2 : dy = (y1 - y0) * (dy - 1) / 2
            End If
            PutCoords(x0 - dx, y0 - dy, x1 + dx, y1 + dy)
        End Sub
        Public Sub CenterAt(p As IPoint) Implements IEnvelope.CenterAt
            Dim w = Width / 2, h = Height / 2
            PutCoords(p.X - w, p.Y - h, p.X + w, p.Y + h)
        End Sub
        Public Overloads Sub Union(inEnvelope As IEnvelope) Implements IEnvelope.Union
            If DirectCast(inEnvelope, Envelope).IsEmpty Then Return
            Include(inEnvelope.XMin, inEnvelope.YMin) : Include(inEnvelope.XMax, inEnvelope.YMax)
        End Sub
        Public ReadOnly Property Area As Double Implements IArea.Area
            Get
                Return If(IsEmpty, 0, Width * Height)
            End Get
        End Property
        Public ReadOnly Property Centroid As IPoint Implements IArea.Centroid
            Get
                Return New Point With {.X = (x0 + x1) / 2, .Y = (y0 + y1) / 2, .SpatialReference = SpatialReference}
            End Get
        End Property
    End Class
    Public Class EnvelopeClass : Inherits Envelope : End Class

    ''' <summary>Line and circular arc segments.</summary>
    Public MustInherit Class SegmentBase
        Inherits GeometryBase
        Implements ISegment
        Protected p0 As N.Coordinate = C(Double.NaN, Double.NaN), p1 As N.Coordinate = C(Double.NaN, Double.NaN)
        Friend MustOverride Function Vertices() As List(Of N.Coordinate)
        Friend Overrides Function Build() As N.Geometry
            Return GF.CreateLineString(Vertices().ToArray())
        End Function
        ''' <summary>
        ''' Only the two end points are returned, so the inherited Envelope of a circular arc spans
        ''' just its chord and leaves out the bulge, which the ArcObjects envelope of an arc
        ''' includes.
        ''' </summary>
        Friend Overrides Function Coords() As IEnumerable(Of N.Coordinate)
            Return {p0, p1}
        End Function
        ''' <summary>
        ''' This is the sum of chords over steps of at most one degree, a little shorter than the
        ''' exact radius times sweep that ArcObjects reports. For example, a quarter circle of
        ''' radius 100 gives 90 chords of 200·sin(0.5°), about 157.0778 in total, against the exact
        ''' 157.0796.
        ''' </summary>
        Public Overridable ReadOnly Property Length As Double Implements ICurve.Length
            Get
                Return PathLength(Vertices())
            End Get
        End Property
        Public Property FromPoint As IPoint Implements ICurve.FromPoint
            Get
                Return MkPoint(p0, SpatialReference)
            End Get
            Set(v As IPoint)
                p0 = C(v.X, v.Y) : Changed()
            End Set
        End Property
        Public Property ToPoint As IPoint Implements ICurve.ToPoint
            Get
                Return MkPoint(p1, SpatialReference)
            End Get
            Set(v As IPoint)
                p1 = C(v.X, v.Y) : Changed()
            End Set
        End Property
        Public Sub GetSubcurve(fromDistance As Double, toDistance As Double, asRatio As Boolean, ByRef outSubcurve As ICurve) Implements ICurve.GetSubcurve
            Dim l = Vertices(), len = PathLength(l)
            If asRatio Then fromDistance *= len : toDistance *= len
            Dim r As New Polyline With {.SpatialReference = SpatialReference}
            r.Parts.Add(SubPath(l, fromDistance, toDistance))
            outSubcurve = r
        End Sub
        ''' <summary>
        ''' As in the polyline version, extension is ignored and distances outside the segment are
        ''' clamped to its end points instead of extending it.
        ''' </summary>
        Public Sub QueryPoint(extension As esriSegmentExtension, distanceAlongCurve As Double, asRatio As Boolean, outPoint As IPoint) Implements ICurve.QueryPoint
            Dim l = Vertices()
            If asRatio Then distanceAlongCurve *= PathLength(l)
            Dim q = Along(l, distanceAlongCurve)
            outPoint.PutCoords(q.X, q.Y)
            outPoint.SpatialReference = SpatialReference
        End Sub
    End Class

    Public Class Line
        Inherits SegmentBase
        Implements ILine
        Public Overrides ReadOnly Property GeometryType As esriGeometryType
            Get
                Return esriGeometryType.esriGeometryLine
            End Get
        End Property
        Friend Overrides Function Vertices() As List(Of N.Coordinate)
            Return New List(Of N.Coordinate) From {p0.Copy(), p1.Copy()}
        End Function
        Friend Overrides Function Copy() As GeometryBase
            Return New Line With {.p0 = p0.Copy(), .p1 = p1.Copy()}
        End Function
        Public ReadOnly Property Angle As Double Implements ILine.Angle
            Get
                Return Math.Atan2(p1.Y - p0.Y, p1.X - p0.X)
            End Get
        End Property
        Public Sub PutCoords(fromPoint As IPoint, toPoint As IPoint) Implements ILine.PutCoords
            p0 = C(fromPoint.X, fromPoint.Y) : p1 = C(toPoint.X, toPoint.Y) : Changed()
        End Sub
    End Class
    Public Class LineClass : Inherits Line : End Class

    Public Class CircularArc
        Inherits SegmentBase
        Implements ICircularArc
        Private pc As N.Coordinate = C(Double.NaN, Double.NaN), cw As Boolean
        Public Overrides ReadOnly Property GeometryType As esriGeometryType
            Get
                Return esriGeometryType.esriGeometryCircularArc
            End Get
        End Property
        Public Sub PutCoords(CenterPoint As IPoint, fromPoint As IPoint, toPoint As IPoint, arcOrientation As esriArcOrientation) Implements ICircularArc.PutCoords
            pc = C(CenterPoint.X, CenterPoint.Y) : p0 = C(fromPoint.X, fromPoint.Y) : p1 = C(toPoint.X, toPoint.Y)
            cw = arcOrientation = esriArcOrientation.esriArcClockwise : Changed()
        End Sub
        ' Vertices every degree or less, from the start point to the end point in the arc's direction.
        Friend Overrides Function Vertices() As List(Of N.Coordinate)
            Dim r = pc.Distance(p0), a0 = Math.Atan2(p0.Y - pc.Y, p0.X - pc.X), a1 = Math.Atan2(p1.Y - pc.Y, p1.X - pc.X)
            Dim sweep = If(cw, a0 - a1, a1 - a0)
            While sweep <= 0 : sweep += 2 * Math.PI : End While
            Dim n = Math.Max(2, CInt(Math.Ceiling(sweep * 180 / Math.PI)))
            Dim l As New List(Of N.Coordinate) From {p0.Copy()}
            For i = 1 To n - 1
                Dim a = a0 + If(cw, -1, 1) * sweep * i / n
                l.Add(C(pc.X + r * Math.Cos(a), pc.Y + r * Math.Sin(a)))
            Next
            l.Add(p1.Copy())
            Return l
        End Function
        Friend Overrides Function Copy() As GeometryBase
            Return New CircularArc With {.pc = pc.Copy(), .p0 = p0.Copy(), .p1 = p1.Copy(), .cw = cw}
        End Function
    End Class
    Public Class CircularArcClass : Inherits CircularArc : End Class
End Namespace
