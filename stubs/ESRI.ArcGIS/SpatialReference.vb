' Stand-in for the ArcObjects spatial reference environment: the references the add-in names (WGS 84 4326,
' World Mercator 3395, Web Mercator 3785/3857) and those read from .prj files; ProjNET does the projection math.
Imports PS = ProjNet.CoordinateSystems

Namespace ESRI.ArcGIS.Geometry
    Public MustInherit Class CoordinateSystemBase
        Implements ISpatialReference
        Friend CS As PS.CoordinateSystem, Wkt As String, Code As Integer, Nm As String
        Public ReadOnly Property Name As String Implements ISpatialReference.Name
            Get
                Return Nm
            End Get
        End Property
    End Class
    Public Class GeographicCoordinateSystem
        Inherits CoordinateSystemBase
        Implements IGeographicCoordinateSystem
    End Class
    Public Class ProjectedCoordinateSystem
        Inherits CoordinateSystemBase
        Implements IProjectedCoordinateSystem
    End Class

    Public Class SpatialReferenceEnvironment
        Implements ISpatialReferenceFactory3
        ''' <summary>
        ''' Any code other than 4326, 3395, 3785 and 3857 throws ArgumentException in ByCode, while
        ''' the ArcObjects factory accepts every code in its geographic and projected enumerations.
        ''' </summary>
        Public Function CreateGeographicCoordinateSystem(gcsType As Integer) As IGeographicCoordinateSystem Implements ISpatialReferenceFactory.CreateGeographicCoordinateSystem
            Return SRKit.ByCode(gcsType)
        End Function
        Public Function CreateProjectedCoordinateSystem(pcsType As Integer) As IProjectedCoordinateSystem Implements ISpatialReferenceFactory.CreateProjectedCoordinateSystem
            Return SRKit.ByCode(pcsType)
        End Function
    End Class
    Public Class SpatialReferenceEnvironmentClass : Inherits SpatialReferenceEnvironment : End Class

    Friend Module SRKit
        Private Const GEO As String = "GEOGCS[""GCS_WGS_1984"",DATUM[""D_WGS_1984"",SPHEROID[""WGS_1984"",6378137.0,298.257223563]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.0174532925199433]]"
        Private Function Merc(n As String) As String
            Return "PROJCS[""" & n & """," & GEO & ",PROJECTION[""Mercator""],PARAMETER[""False_Easting"",0.0],PARAMETER[""False_Northing"",0.0],PARAMETER[""Central_Meridian"",0.0],PARAMETER[""Standard_Parallel_1"",0.0],UNIT[""Meter"",1.0]]"
        End Function
        Private ReadOnly Known As New Dictionary(Of Integer, CoordinateSystemBase)
        Private ReadOnly Ts As New Dictionary(Of String, PS.Transformations.MathTransform)
        Private ReadOnly Names As New Dictionary(Of String, Integer) From {{"GCS_WGS_1984", 4326}, {"WGS_1984_World_Mercator", 3395}, {"WGS_1984_Web_Mercator", 3785}, {"WGS_1984_Web_Mercator_Auxiliary_Sphere", 3857}}
        Friend Function ByCode(code As Integer) As CoordinateSystemBase
            SyncLock Known
                Dim r As CoordinateSystemBase = Nothing
                If Known.TryGetValue(code, r) Then Return r
                Select Case code
                    Case 4326
                        r = New GeographicCoordinateSystem With {.Nm = "GCS_WGS_1984", .Wkt = GEO, .CS = PS.GeographicCoordinateSystem.WGS84}
                    Case 3395
                        r = New ProjectedCoordinateSystem With {.Nm = "WGS_1984_World_Mercator", .Wkt = Merc("WGS_1984_World_Mercator"),
                            .CS = New PS.CoordinateSystemFactory().CreateFromWkt("PROJCS[""WGS 84 / World Mercator"",GEOGCS[""WGS 84"",DATUM[""WGS_1984"",SPHEROID[""WGS 84"",6378137,298.257223563]],PRIMEM[""Greenwich"",0],UNIT[""degree"",0.0174532925199433]],PROJECTION[""Mercator_1SP""],PARAMETER[""central_meridian"",0],PARAMETER[""scale_factor"",1],PARAMETER[""false_easting"",0],PARAMETER[""false_northing"",0],UNIT[""metre"",1]]")}
                    Case 3785, 3857
                        Dim n = If(code = 3785, "WGS_1984_Web_Mercator", "WGS_1984_Web_Mercator_Auxiliary_Sphere")
                        ' The WKT kept for both Web Mercator codes is the plain ellipsoidal
                        ' Mercator text built by Merc. ArcObjects gives these codes
                        ' auxiliary-sphere definitions instead, though the coordinate math here
                        ' still comes from ProjNET's WebMercator.
                        r = New ProjectedCoordinateSystem With {.Nm = n, .Wkt = Merc(n), .CS = PS.ProjectedCoordinateSystem.WebMercator}
                    Case Else
                        Throw New ArgumentException("Unknown spatial reference code " & code)
                End Select
                r.Code = code
                Known(code) = r
                Return r
            End SyncLock
        End Function
        ' A reference from a .prj text: the known ones by name, others through ProjNET.
        Friend Function FromWkt(wkt As String) As ISpatialReference
            Dim m = System.Text.RegularExpressions.Regex.Match(wkt, "^\s*(GEOGCS|PROJCS)\[""([^""]*)""")
            If Not m.Success Then Return Nothing
            Dim code As Integer
            If Names.TryGetValue(m.Groups(2).Value, code) Then Return ByCode(code)
            Dim r As CoordinateSystemBase = If(m.Groups(1).Value = "GEOGCS", New GeographicCoordinateSystem, CType(New ProjectedCoordinateSystem, CoordinateSystemBase))
            r.Nm = m.Groups(2).Value : r.Wkt = wkt
            Try
                r.CS = New PS.CoordinateSystemFactory().CreateFromWkt(wkt)
            Catch
            End Try
            Return r
        End Function
        Friend Function Transform(a As ISpatialReference, b As ISpatialReference) As PS.Transformations.MathTransform
            SyncLock Ts
                Dim k = a.Name & "|" & b.Name, t As PS.Transformations.MathTransform = Nothing
                If Not Ts.TryGetValue(k, t) Then
                    t = New PS.Transformations.CoordinateTransformationFactory().CreateFromCoordinateSystems(DirectCast(a, CoordinateSystemBase).CS, DirectCast(b, CoordinateSystemBase).CS).MathTransform
                    Ts(k) = t
                End If
                Return t
            End SyncLock
        End Function
    End Module
End Namespace
