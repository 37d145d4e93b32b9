' Stand-in for ArcObjects workspace factories: ESRI.ArcGIS.DataSourcesGDB (file geodatabase kept as text files in
' the .gdb folder), DataSourcesFile (shapefiles through NetTopologySuite.IO.Esri.Shapefile), DataSourcesOleDB (Excel
' sheets listed through NPOI) and DataSourcesRaster (ESRI ASCII grids).
Imports System.Globalization
Imports System.IO
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.esriSystem
Imports N = NetTopologySuite.Geometries
Imports NetTopologySuite.IO.Esri

Namespace ESRI.ArcGIS.Geodatabase
    Friend Module WsKit
        Private ReadOnly Open As New Dictionary(Of String, GdbWorkspace)
        Friend Function Norm(p As String) As String
            If IO.Path.DirectorySeparatorChar = "/"c Then p = p.Replace("\"c, "/"c)
            Return IO.Path.GetFullPath(p).TrimEnd("/"c, "\"c)
        End Function
        Friend Function Get_(p As String, make As Func(Of GdbWorkspace)) As GdbWorkspace
            SyncLock Open
                If Not Open.ContainsKey(p) Then Open(p) = make()
                Return Open(p)
            End SyncLock
        End Function
        Friend Function DimOf(t As esriGeometryType) As Integer
            Return If(t = esriGeometryType.esriGeometryPolygon, 2, If(t = esriGeometryType.esriGeometryPolyline, 1, 0))
        End Function
        Friend Function ToGeo(g As N.Geometry, t As esriGeometryType, sr As ISpatialReference) As IGeometry
            Return GeoKit.Wrap(g, sr, DimOf(t))
        End Function
    End Module

    ''' <summary>File geodatabase: a folder X.gdb with a marker file "gdb" and one text file per table, "NAME.txt":
    ''' FIELD lines (name, alias, type, length, nullable, required, default, geometry type, SR code, SR WKT) and
    ''' ROW lines (OID and values; dates ISO 8601, geometry as WKB hex), replayed in order: a later row replaces an earlier one.</summary>
    Public Class FgdbWorkspace
        Inherits GdbWorkspace
        ''' <summary>
        ''' Tables here are tab-separated text files. The binary tables of a file geodatabase made
        ''' by ArcGIS are therefore neither listed nor opened here, and ArcGIS cannot read the
        ''' tables this stub writes.
        ''' </summary>
        Private Function FileOf(name As String) As String
            Return IO.Path.Combine(Path, name & ".txt")
        End Function
        Friend Overrides Function Names() As List(Of String)
            Return Directory.GetFiles(Path, "*.txt").Select(Function(f) IO.Path.GetFileNameWithoutExtension(f)).ToList()
        End Function
        Private Shared Function Esc(s As String) As String
            Return s.Replace("\", "\\").Replace(vbTab, "\t").Replace(vbCr, "\r").Replace(vbLf, "\n")
        End Function
        Private Shared Function Unesc(s As String) As String
            Return System.Text.RegularExpressions.Regex.Replace(s, "\\(.)", Function(m) If(m.Groups(1).Value = "t", vbTab, If(m.Groups(1).Value = "r", vbCr, If(m.Groups(1).Value = "n", vbLf, m.Groups(1).Value))))
        End Function
        Private Shared Function Enc(v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return "\N"
            If TypeOf v Is Date Then Return CDate(v).ToString("yyyy-MM-ddTHH:mm:ss.fffffff", CultureInfo.InvariantCulture)
            If TypeOf v Is Double OrElse TypeOf v Is Single Then Return CDbl(v).ToString("R", CultureInfo.InvariantCulture)
            If TypeOf v Is GeometryBase Then Return BitConverter.ToString(New NetTopologySuite.IO.WKBWriter().Write(CType(v, GeometryBase).G())).Replace("-", "")
            Return Esc(Convert.ToString(v, CultureInfo.InvariantCulture))
        End Function
        Private Shared Function Dec(s As String, f As IField, t As GdbTable) As Object
            If s = "\N" Then Return DBNull.Value
            Select Case f.Type
                Case esriFieldType.esriFieldTypeGeometry
                    Dim b = Enumerable.Range(0, s.Length \ 2).Select(Function(i) Convert.ToByte(s.Substring(i * 2, 2), 16)).ToArray()
                    Return ToGeo(New NetTopologySuite.IO.WKBReader().Read(b), t.Geo, t.SR)
                Case esriFieldType.esriFieldTypeDate : Return Date.Parse(s, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind)
                Case esriFieldType.esriFieldTypeDouble, esriFieldType.esriFieldTypeSingle : Return t.Conv(t.Flds.List.IndexOf(f), Double.Parse(s, CultureInfo.InvariantCulture))
                Case esriFieldType.esriFieldTypeString : Return Unesc(s)
                Case Else : Return t.Conv(t.Flds.List.IndexOf(f), Long.Parse(s, CultureInfo.InvariantCulture))
            End Select
        End Function
        Private Shared Function FieldLine(f As IField) As String
            Dim g = f.GeometryDef, sr = If(g Is Nothing, Nothing, TryCast(g.SpatialReference, CoordinateSystemBase))
            Return String.Join(vbTab, {"FIELD", Esc(f.Name), Esc(f.AliasName), CInt(f.Type).ToString(), f.Length.ToString(), f.IsNullable.ToString(), f.Required.ToString(), Enc(f.DefaultValue),
                CInt(If(g Is Nothing, 0, g.GeometryType)).ToString(), If(sr Is Nothing, "0", sr.Code.ToString()), If(sr Is Nothing OrElse sr.Code > 0, "", Esc(sr.Wkt))})
        End Function
        Private Sub Append(name As String, line As String)
            File.AppendAllText(FileOf(name), line & vbLf)
        End Sub
        Friend Overrides Sub Created(t As GdbTable)
            File.WriteAllText(FileOf(t.Nm), "")
            For Each f In t.Flds.List : Append(t.Nm, FieldLine(f)) : Next
        End Sub
        Friend Overrides Sub FieldAdded(t As GdbTable, f As IField)
            Append(t.Nm, FieldLine(f))
        End Sub
        Friend Overrides Sub Saved(t As GdbTable, id As Integer, v As Object())
            Append(t.Nm, "ROW" & vbTab & id & vbTab & String.Join(vbTab, v.Select(Function(x) Enc(x))))
        End Sub
        Friend Overrides Function Load(name As String) As GdbTable
            If Not File.Exists(FileOf(name)) Then Throw New Runtime.InteropServices.COMException("Cannot open table " & name, &H80040351)
            Dim t As New GdbTable(IO.Path.GetFileNameWithoutExtension(FileOf(name)), New Fields, Nothing)
            For Each ln In File.ReadAllLines(FileOf(name), Text.Encoding.UTF8)
                Dim p = ln.Split(ControlChars.Tab)
                Select Case p(0)
                    Case "FIELD"
                        Dim f As New Field With {.Name = Unesc(p(1)), .AliasName = Unesc(p(2)), .Type = CInt(p(3)), .Length = CInt(p(4)), .IsNullable = CBool(p(5)), .Required = CBool(p(6))}
                        If f.Type = esriFieldType.esriFieldTypeGeometry Then
                            f.GeometryDef = New GeometryDef With {.GeometryType = CInt(p(8)), .SpatialReference = If(p(9) <> "0", SRKit.ByCode(CInt(p(9))), If(p(10) = "", Nothing, SRKit.FromWkt(Unesc(p(10)))))}
                        End If
                        t.AddFieldCore(f)
                        If p(7) <> "\N" Then f.DefaultValue = Dec(p(7), f, t)
                    Case "ROW"
                        Dim id = CInt(p(1))
                        t.Rows(id) = t.Flds.List.Select(Function(f, i) If(i + 2 < p.Length, Dec(p(i + 2), f, t), DBNull.Value)).ToArray()
                        t.NextOid = Math.Max(t.NextOid, id + 1)
                End Select
            Next
            t.Ws = Me
            Return t
        End Function
    End Class

    ''' <summary>A folder of shapefiles; changed ones are written back when the folder is opened again or the process ends.</summary>
    Public Class ShpWorkspace
        Inherits GdbWorkspace
        Private Shared ReadOnly Dirty As New HashSet(Of GdbTable)
        Shared Sub New()
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() FlushAll(Nothing)
        End Sub
        Friend Shared Sub FlushAll(ws As ShpWorkspace)
            SyncLock Dirty
                For Each t In Dirty.Where(Function(x) ws Is Nothing OrElse x.Ws Is ws).ToList()
                    DirectCast(t.Ws, ShpWorkspace).Write(t)
                    Dirty.Remove(t)
                Next
            End SyncLock
        End Sub
        Friend Overrides Function Key(name As String) As String
            Return If(name.EndsWith(".shp", StringComparison.OrdinalIgnoreCase), name.Substring(0, name.Length - 4), name)
        End Function
        Friend Overrides Function Names() As List(Of String)
            Return Directory.GetFiles(Path, "*.shp").Select(Function(f) IO.Path.GetFileNameWithoutExtension(f)).
                Concat(Cache.Keys).Distinct(StringComparer.OrdinalIgnoreCase).ToList()
        End Function
        Friend Overrides Function Kind(name As String) As esriDatasetType
            Return esriDatasetType.esriDTFeatureClass
        End Function
        Friend Overrides Function Load(name As String) As GdbTable
            Dim fn = IO.Path.Combine(Path, name & ".shp")
            Using r = NetTopologySuite.IO.Esri.Shapefile.OpenRead(fn)
                Dim prj = IO.Path.ChangeExtension(fn, ".prj")
                Dim sr = If(File.Exists(prj), SRKit.FromWkt(File.ReadAllText(prj)), Nothing)
                Dim st = r.ShapeType
                Dim gt = If(st.IsPoint(), esriGeometryType.esriGeometryPoint, If(st.IsMultiPoint(), esriGeometryType.esriGeometryMultipoint, If(st.IsPolyLine(), esriGeometryType.esriGeometryPolyline, esriGeometryType.esriGeometryPolygon)))
                Dim fs As New Fields
                fs.AddField(New Field With {.Name = "FID", .Type = esriFieldType.esriFieldTypeOID, .IsNullable = False})
                fs.AddField(New Field With {.Name = "Shape", .Type = esriFieldType.esriFieldTypeGeometry, .GeometryDef = New GeometryDef With {.GeometryType = gt, .SpatialReference = sr}})
                For Each d In r.Fields
                    Dim ft As esriFieldType
                    Select Case d.FieldType
                        Case NetTopologySuite.IO.Esri.Dbf.DbfType.Character, NetTopologySuite.IO.Esri.Dbf.DbfType.Logical : ft = esriFieldType.esriFieldTypeString
                        Case NetTopologySuite.IO.Esri.Dbf.DbfType.Date : ft = esriFieldType.esriFieldTypeDate
                        Case NetTopologySuite.IO.Esri.Dbf.DbfType.Numeric
                            ft = If(d.NumericScale = 0 AndAlso d.Length <= 9, esriFieldType.esriFieldTypeInteger, esriFieldType.esriFieldTypeDouble)
                        Case Else : ft = esriFieldType.esriFieldTypeDouble
                    End Select
                    fs.AddField(New Field With {.Name = d.Name, .Type = ft, .Length = d.Length})
                Next
                Dim t As New GdbTable(name, fs, Nothing)
                Dim del As Boolean
                While r.Read(del)
                    If del Then Continue While
                    Dim row = t.NewRow()
                    row.V(1) = If(r.Geometry Is Nothing OrElse r.Geometry.IsEmpty, CObj(DBNull.Value), ToGeo(r.Geometry, gt, sr))
                    Dim i = 2
                    For Each d In r.Fields
                        row.V(i) = t.Conv(i, d.Value) : i += 1
                    Next
                    t.StoreRow(row)
                End While
                t.Ws = Me
                Return t
            End Using
        End Function
        Friend Overrides Sub Created(t As GdbTable)
            Saved(t, 0, Nothing)
        End Sub
        ''' <summary>
        ''' Storing a row only marks the table dirty. FlushAll later rewrites the whole .shp and
        ''' .dbf, either when the folder is opened again or when the process exits. ArcObjects
        ''' instead writes each stored row to the shapefile as it is stored.
        ''' </summary>
        Friend Overrides Sub Saved(t As GdbTable, id As Integer, v As Object())
            SyncLock Dirty
                Dirty.Add(t)
            End SyncLock
        End Sub
        Friend Overrides Sub FieldAdded(t As GdbTable, f As IField)
            Saved(t, 0, Nothing)
        End Sub
        Private Sub Write(t As GdbTable)
            Dim st As NetTopologySuite.IO.Esri.ShapeType, empty As N.Geometry
            Select Case t.Geo
                Case esriGeometryType.esriGeometryPoint : st = ShapeType.Point : empty = GF.CreatePoint()
                Case esriGeometryType.esriGeometryMultipoint : st = ShapeType.MultiPoint : empty = GF.CreateMultiPoint()
                Case esriGeometryType.esriGeometryPolyline : st = ShapeType.PolyLine : empty = GF.CreateMultiLineString()
                Case Else : st = ShapeType.Polygon : empty = GF.CreateMultiPolygon()
            End Select
            Dim o As New NetTopologySuite.IO.Esri.Shapefiles.Writers.ShapefileWriterOptions(st) With {.Encoding = Text.Encoding.UTF8}
            Dim cols As New List(Of Integer)
            For i = 0 To t.Flds.List.Count - 1
                Dim f = t.Flds.List(i)
                Select Case f.Type
                    Case esriFieldType.esriFieldTypeString : o.AddCharacterField(f.Name, If(f.Length > 0, Math.Min(f.Length, 254), 254))
                    Case esriFieldType.esriFieldTypeInteger, esriFieldType.esriFieldTypeSmallInteger : o.AddNumericInt32Field(f.Name)
                    Case esriFieldType.esriFieldTypeDouble, esriFieldType.esriFieldTypeSingle : o.AddNumericDoubleField(f.Name)
                    Case esriFieldType.esriFieldTypeDate : o.AddDateField(f.Name)
                    Case Else : Continue For
                End Select
                cols.Add(i)
            Next
            Dim sr = TryCast(t.SR, CoordinateSystemBase)
            If sr IsNot Nothing Then o.Projection = sr.Wkt
            Dim s = t.ShapeIdx
            Using w = NetTopologySuite.IO.Esri.Shapefile.OpenWrite(IO.Path.Combine(Path, t.Nm & ".shp"), o)
                For Each v In t.Rows.Values
                    w.Geometry = If(TypeOf v(s) Is GeometryBase, CType(v(s), GeometryBase).G(), empty)
                    For k = 0 To cols.Count - 1
                        w.Fields(k).Value = If(IsDBNull(v(cols(k))), Nothing, v(cols(k)))
                    Next
                    w.Write()
                Next
            End Using
        End Sub
    End Class

    ''' <summary>An Excel workbook: its sheets are tables named "Sheet$".</summary>
    Public Class ExcelWorkspace
        Inherits GdbWorkspace
        Friend Overrides Function Names() As List(Of String)
            Using fs = File.OpenRead(Path)
                Dim wb = NPOI.SS.UserModel.WorkbookFactory.Create(fs)
                Return Enumerable.Range(0, wb.NumberOfSheets).Select(Function(i) wb.GetSheetName(i) & "$").ToList()
            End Using
        End Function
        Friend Overrides Function Kind(name As String) As esriDatasetType
            Return esriDatasetType.esriDTTable
        End Function
        ''' <summary>
        ''' Opening a sheet as a table always throws here, whereas ArcObjects' Excel workspace opens
        ''' a "Sheet$" name as a read-only table.
        ''' </summary>
        Friend Overrides Function Load(name As String) As GdbTable
            Throw New NotSupportedException("Excel sheets are listed only")
        End Function
        Friend Overrides Sub Created(t As GdbTable)
            Throw New NotSupportedException("Excel workspaces are read only")
        End Sub
    End Class
End Namespace

Namespace ESRI.ArcGIS.DataSourcesGDB
    Public Class FileGDBWorkspaceFactory
        Implements IWorkspaceFactory
        Public Function OpenFromFile(fileName As String, hWnd As Integer) As IWorkspace Implements IWorkspaceFactory.OpenFromFile
            Dim p = Norm(fileName)
            If Not IsWorkspace(p) Then Throw New Runtime.InteropServices.COMException("Not a file geodatabase: " & fileName, &H80040228)
            Return Get_(p, Function() New FgdbWorkspace With {.Path = p})
        End Function
        Public Function Create(parentDirectory As String, Name As String, ConnectionProperties As IPropertySet, hWnd As Integer) As IWorkspaceName Implements IWorkspaceFactory.Create
            If Not Name.EndsWith(".gdb", StringComparison.OrdinalIgnoreCase) Then Name &= ".gdb"
            Dim p = Norm(IO.Path.Combine(Norm(parentDirectory), Name))
            If Directory.Exists(p) Then Throw New Runtime.InteropServices.COMException("The file geodatabase already exists: " & p, &H80040351)
            Directory.CreateDirectory(p)
            File.WriteAllText(IO.Path.Combine(p, "gdb"), "ESRI.ArcGIS stand-in file geodatabase" & vbLf)
            Return New WorkspaceName With {.Path = p, .Factory = Me}
        End Function
        Private Function IsWorkspace(fileName As String) As Boolean
            Return File.Exists(IO.Path.Combine(Norm(fileName), "gdb"))
        End Function
    End Class
    Public Class FileGDBWorkspaceFactoryClass : Inherits FileGDBWorkspaceFactory : End Class
End Namespace

Namespace ESRI.ArcGIS.DataSourcesFile
    Public Class ShapefileWorkspaceFactory
        Implements IWorkspaceFactory
        Public Function OpenFromFile(fileName As String, hWnd As Integer) As IWorkspace Implements IWorkspaceFactory.OpenFromFile
            Dim p = Norm(fileName)
            If Not Directory.Exists(p) Then Throw New Runtime.InteropServices.COMException("Folder not found: " & fileName, &H80040228)
            Dim ws = DirectCast(Get_(p, Function() New ShpWorkspace With {.Path = p}), ShpWorkspace)
            ShpWorkspace.FlushAll(ws)
            Return ws
        End Function
        Public Function Create(parentDirectory As String, Name As String, ConnectionProperties As IPropertySet, hWnd As Integer) As IWorkspaceName Implements IWorkspaceFactory.Create
            Dim p = Norm(IO.Path.Combine(Norm(parentDirectory), Name))
            Directory.CreateDirectory(p)
            Return New WorkspaceName With {.Path = p, .Factory = Me}
        End Function
    End Class
    Public Class ShapefileWorkspaceFactoryClass : Inherits ShapefileWorkspaceFactory : End Class
End Namespace

Namespace ESRI.ArcGIS.DataSourcesOleDB
    Public Class ExcelWorkspaceFactory
        Implements IWorkspaceFactory
        Public Function OpenFromFile(fileName As String, hWnd As Integer) As IWorkspace Implements IWorkspaceFactory.OpenFromFile
            Dim p = Norm(fileName)
            If Not File.Exists(p) Then Throw New Runtime.InteropServices.COMException("Workbook not found: " & fileName, &H80040228)
            Return New ExcelWorkspace With {.Path = p}
        End Function
        Public Function Create(parentDirectory As String, Name As String, ConnectionProperties As IPropertySet, hWnd As Integer) As IWorkspaceName Implements IWorkspaceFactory.Create
            Throw New NotSupportedException()
        End Function
    End Class
    Public Class ExcelWorkspaceFactoryClass : Inherits ExcelWorkspaceFactory : End Class
End Namespace

Namespace ESRI.ArcGIS.DataSourcesRaster
    Public Interface IRaster2
        Sub MapToPixel(x As Double, y As Double, ByRef pColumn As Integer, ByRef pRow As Integer)
        Function GetPixelValue(iBand As Integer, iColumn As Integer, iRow As Integer) As Object
    End Interface
    ''' <summary>A one-band raster read from an ESRI ASCII grid (.asc, with an optional .prj beside it).</summary>
    Public Class Raster
        Implements IRaster, IRaster2, IGeoDataset
        Private nc, nr As Integer, x0, y0, cell, nodata As Double, v As Single(,), sr As ISpatialReference
        Friend Shared Function FromAscii(path As String) As Raster
            path = Norm(path)
            Dim r As New Raster With {.nodata = Double.NaN}
            Dim words = File.ReadAllText(path).Split({" "c, vbTab(0), vbCr(0), vbLf(0)}, StringSplitOptions.RemoveEmptyEntries)
            Dim i = 0, center = False
            While Char.IsLetter(words(i)(0))
                Dim val = Double.Parse(words(i + 1), CultureInfo.InvariantCulture)
                Select Case words(i).ToLowerInvariant()
                    Case "ncols" : r.nc = CInt(val)
                    Case "nrows" : r.nr = CInt(val)
                    Case "xllcorner" : r.x0 = val
                    Case "yllcorner" : r.y0 = val
                    Case "xllcenter" : r.x0 = val : center = True
                    Case "yllcenter" : r.y0 = val
                    Case "cellsize" : r.cell = val
                    Case "nodata_value" : r.nodata = val
                End Select
                i += 2
            End While
            If center Then r.x0 -= r.cell / 2 : r.y0 -= r.cell / 2
            ReDim r.v(r.nr - 1, r.nc - 1)
            For row = 0 To r.nr - 1
                For col = 0 To r.nc - 1
                    r.v(row, col) = Single.Parse(words(i), CultureInfo.InvariantCulture) : i += 1
                Next
            Next
            Dim prj = IO.Path.ChangeExtension(path, ".prj")
            If File.Exists(prj) Then r.sr = SRKit.FromWkt(File.ReadAllText(prj))
            Return r
        End Function
        Public Sub MapToPixel(x As Double, y As Double, ByRef pColumn As Integer, ByRef pRow As Integer) Implements IRaster2.MapToPixel
            pColumn = CInt(Math.Floor((x - x0) / cell))
            pRow = CInt(Math.Floor((y0 + nr * cell - y) / cell))
        End Sub
        Public Function GetPixelValue(iBand As Integer, iColumn As Integer, iRow As Integer) As Object Implements IRaster2.GetPixelValue
            If iBand <> 0 OrElse iColumn < 0 OrElse iRow < 0 OrElse iColumn >= nc OrElse iRow >= nr OrElse v(iRow, iColumn) = nodata Then Return Nothing
            Return v(iRow, iColumn)
        End Function
        Public ReadOnly Property Extent As IEnvelope Implements IGeoDataset.Extent
            Get
                Dim e As New Envelope With {.SpatialReference = sr}
                e.PutCoords(x0, y0, x0 + nc * cell, y0 + nr * cell)
                Return e
            End Get
        End Property
        Public ReadOnly Property SpatialReference As ISpatialReference Implements IGeoDataset.SpatialReference
            Get
                Return sr
            End Get
        End Property
    End Class
End Namespace
