' Stand-in for the ArcObjects geodatabase objects: tables and feature classes with rows in OID (insertion) order,
' cursors, selection sets, workspaces, and the where-clause forms the add-in writes.
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.esriSystem

Namespace ESRI.ArcGIS.Geodatabase
    ''' <summary>A table or feature class held in memory; a workspace keeps it in files. Spatial filters select by intersection.</summary>
    Public Class GdbTable
        Implements ITable, IFeatureClass, IDataset, IGeoDataset
        Friend Flds As New Fields, Rows As New SortedDictionary(Of Integer, Object()), NextOid As Integer = 1
        Friend Nm As String, Ws As GdbWorkspace, Geo As esriGeometryType, SR As ISpatialReference
        Friend Sub New(name As String, flds As IFields, ws As GdbWorkspace)
            Nm = name : Me.Ws = ws
            For i = 0 To flds.FieldCount - 1 : AddFieldCore(flds.Field(i)) : Next
        End Sub
        Friend ReadOnly Property ShapeIdx As Integer
            Get
                Return Flds.List.FindIndex(Function(f) f.Type = esriFieldType.esriFieldTypeGeometry)
            End Get
        End Property
        Friend Sub AddFieldCore(f As IField)
            Flds.List.Add(f)
            If f.Type = esriFieldType.esriFieldTypeGeometry AndAlso f.GeometryDef IsNot Nothing Then
                Geo = f.GeometryDef.GeometryType : SR = f.GeometryDef.SpatialReference
            End If
            For Each k In Rows.Keys.ToList()
                Dim v = Rows(k)
                ReDim Preserve v(Flds.List.Count - 1)
                v(v.Length - 1) = DBNull.Value
                Rows(k) = v
            Next
        End Sub
        ' Converts a value to the field's type (Nothing/DBNull stay null).
        Friend Function Conv(i As Integer, v As Object) As Object
            If v Is Nothing OrElse IsDBNull(v) Then Return DBNull.Value
            Select Case Flds.List(i).Type
                Case esriFieldType.esriFieldTypeSmallInteger : Return CShort(v)
                Case esriFieldType.esriFieldTypeInteger, esriFieldType.esriFieldTypeOID : Return CInt(v)
                Case esriFieldType.esriFieldTypeSingle : Return CSng(v)
                Case esriFieldType.esriFieldTypeDouble : Return CDbl(v)
                Case esriFieldType.esriFieldTypeString : Return CStr(v)
                Case esriFieldType.esriFieldTypeDate : Return CDate(v)
                Case Else : Return v
            End Select
        End Function
        Friend Function Copy(v As Object()) As Object()
            Dim r = CType(v.Clone(), Object())
            Dim s = ShapeIdx
            If s >= 0 AndAlso TypeOf r(s) Is IClone Then r(s) = CType(r(s), IClone).Clone()
            Return r
        End Function
        Friend Function NewRow() As GdbRow
            Dim v(Flds.List.Count - 1) As Object
            For i = 0 To v.Length - 1 : v(i) = DBNull.Value : Next
            Return New GdbRow With {.T = Me, .V = v, .Id = -1}
        End Function
        ' Stores a row: a new one gets the next OID; the shape is kept in the class's spatial reference.
        Friend Sub StoreRow(r As GdbRow)
            If r.Id < 0 Then r.Id = NextOid : NextOid += 1
            Dim oi = Flds.List.FindIndex(Function(f) f.Type = esriFieldType.esriFieldTypeOID)
            If oi >= 0 Then r.V(oi) = r.Id
            Dim v = Copy(r.V), s = ShapeIdx
            If s >= 0 AndAlso TypeOf v(s) Is IGeometry Then
                Dim g As IGeometry = v(s)
                If SR IsNot Nothing AndAlso g.SpatialReference IsNot Nothing Then g.Project(SR) Else g.SpatialReference = SR
            End If
            Rows(r.Id) = v
            If Ws IsNot Nothing Then Ws.Saved(Me, r.Id, v)
        End Sub
        Friend Function Fetch(id As Integer, Optional outSR As ISpatialReference = Nothing) As GdbRow
            Dim r As New GdbRow With {.T = Me, .V = Copy(Rows(id)), .Id = id}
            Dim s = ShapeIdx
            If outSR IsNot Nothing AndAlso s >= 0 AndAlso TypeOf r.V(s) Is IGeometry Then CType(r.V(s), IGeometry).Project(outSR)
            Return r
        End Function
        ' OIDs of the rows that pass a filter (where clause and spatial relation).
        Friend Function Select_(filter As IQueryFilter) As List(Of Integer)
            If filter Is Nothing Then Return Rows.Keys.ToList()
            Dim pred = WhereClause.Compile(filter.WhereClause, Flds)
            Dim sf = TryCast(filter, ISpatialFilter), fg As GeometryBase = Nothing, s = ShapeIdx
            ' Only intersection is tested here: SpatialRel and GeometryField are ignored, whereas
            ' ArcObjects applies the requested spatial relation to the named shape field.
            If sf IsNot Nothing AndAlso sf.Geometry IsNot Nothing AndAlso s >= 0 Then
                fg = CType(CType(sf.Geometry, IClone).Clone(), GeometryBase)
                If SR IsNot Nothing Then fg.Project(SR)
            End If
            Dim res As New List(Of Integer)
            For Each kv In Rows
                If pred IsNot Nothing AndAlso Not pred(kv.Value) Then Continue For
                If fg IsNot Nothing Then
                    Dim g = TryCast(kv.Value(s), GeometryBase)
                    If g Is Nothing OrElse Not fg.Intersects(g) Then Continue For
                End If
                res.Add(kv.Key)
            Next
            Return res
        End Function
        Friend Function Cursor(filter As IQueryFilter) As GdbCursor
            Dim q = TryCast(filter, QueryFilter)
            ' Only the first output spatial reference set on the QueryFilter is used, whatever
            ' field name it was set for.
            Return New GdbCursor With {.T = Me, .Ids = Select_(filter), .OutSR = If(q Is Nothing, Nothing, q.AnyOutputSR)}
        End Function

        Public ReadOnly Property Fields As IFields Implements IClass.Fields
            Get
                Return Flds
            End Get
        End Property
        Public Sub AddField(Field As IField) Implements IClass.AddField
            AddFieldCore(Field)
            If Ws IsNot Nothing Then Ws.FieldAdded(Me, Field)
        End Sub
        Public Function CreateRow() As IRow Implements ITable.CreateRow
            Dim r = NewRow()
            StoreRow(r)
            Return r
        End Function
        Public Function GetFeature(ID As Integer) As IFeature Implements IFeatureClass.GetFeature
            If Not Rows.ContainsKey(ID) Then Throw New Runtime.InteropServices.COMException("A requested row object could not be located.", &H80040952)
            Return Fetch(ID)
        End Function
        ''' <summary>
        ''' Recycling is ignored: each NextRow gives a new copy of the stored row, whereas an
        ''' ArcObjects recycling cursor hands back the same row object on every call.
        ''' </summary>
        Public Function Search(QueryFilter As IQueryFilter, Recycling As Boolean) As ICursor Implements ITable.Search
            Return Cursor(QueryFilter)
        End Function
        Private Function FSearch(QueryFilter As IQueryFilter, Recycling As Boolean) As IFeatureCursor Implements IFeatureClass.Search
            Return Cursor(QueryFilter)
        End Function
        Public Function Update(QueryFilter As IQueryFilter, Recycling As Boolean) As IFeatureCursor Implements IFeatureClass.Update
            Return Cursor(QueryFilter)
        End Function
        Public Function FeatureCount(QueryFilter As IQueryFilter) As Integer Implements IFeatureClass.FeatureCount
            Return If(QueryFilter Is Nothing, Rows.Count, Select_(QueryFilter).Count)
        End Function
        Public ReadOnly Property ShapeType As esriGeometryType Implements IFeatureClass.ShapeType
            Get
                Return Geo
            End Get
        End Property
        Public Function CreateFeature() As IFeature Implements IFeatureClass.CreateFeature
            Return CreateRow()
        End Function
        Public ReadOnly Property Name As String Implements IDataset.Name
            Get
                Return Nm
            End Get
        End Property
        Public ReadOnly Property Workspace As IWorkspace Implements IDataset.Workspace
            Get
                Return Ws
            End Get
        End Property
        Friend ReadOnly Property Type As esriDatasetType
            Get
                Return If(ShapeIdx < 0, esriDatasetType.esriDTTable, esriDatasetType.esriDTFeatureClass)
            End Get
        End Property
        Public ReadOnly Property Extent As IEnvelope Implements IGeoDataset.Extent
            Get
                Dim e As New Envelope With {.SpatialReference = SR}
                Dim s = ShapeIdx
                If s >= 0 Then
                    For Each v In Rows.Values
                        If TypeOf v(s) Is IGeometry Then e.Union(CType(v(s), IGeometry).Envelope)
                    Next
                End If
                Return e
            End Get
        End Property
        Public ReadOnly Property SpatialReference As ISpatialReference Implements IGeoDataset.SpatialReference
            Get
                Return SR
            End Get
        End Property
    End Class

    ''' <summary>A row or feature: a copy of the stored values until Store.</summary>
    Public Class GdbRow
        Implements IFeature
        Friend T As GdbTable, V As Object(), Id As Integer
        Public Property Value(Index As Integer) As Object Implements IRowBuffer.Value
            Get
                Return V(Index)
            End Get
            Set(x As Object)
                V(Index) = T.Conv(Index, x)
            End Set
        End Property
        Public ReadOnly Property Fields As IFields Implements IRowBuffer.Fields
            Get
                Return T.Flds
            End Get
        End Property
        Public ReadOnly Property OID As Integer Implements IRow.OID
            Get
                Return Id
            End Get
        End Property
        Public Sub Store() Implements IRow.Store
            T.StoreRow(Me)
        End Sub
        Public Property Shape As IGeometry Implements IFeature.Shape
            Get
                Dim s = T.ShapeIdx
                Return If(s < 0, Nothing, TryCast(V(s), IGeometry))
            End Get
            Set(g As IGeometry)
                V(T.ShapeIdx) = If(g, CObj(DBNull.Value))
            End Set
        End Property
    End Class

    ''' <summary>A cursor over a snapshot of OIDs (search and update cursors alike: rows are stored by Store).</summary>
    Public Class GdbCursor
        Implements ICursor, IFeatureCursor
        Friend T As GdbTable, Ids As List(Of Integer), OutSR As ISpatialReference, Pos As Integer = -1
        Private Function NextFeature() As IFeature Implements IFeatureCursor.NextFeature
            Return NextRow()
        End Function
        Public Function NextRow() As IRow Implements ICursor.NextRow
            Pos += 1
            Return If(Pos < Ids.Count, T.Fetch(Ids(Pos), OutSR), Nothing)
        End Function
    End Class

    ''' <summary>Selected OIDs of a layer's feature class.</summary>
    Public Class SelectionSet
        Implements ISelectionSet
        Friend Ids As New List(Of Integer), T As GdbTable
        Public ReadOnly Property Count As Integer Implements ISelectionSet.Count
            Get
                Return Ids.Count
            End Get
        End Property
        Friend Sub Add(OID As Integer)
            If Not Ids.Contains(OID) Then Ids.Add(OID)
        End Sub
        Public Sub Search(QueryFilter As IQueryFilter, Recycling As Boolean, ByRef Cursor As ICursor) Implements ISelectionSet.Search
            Dim c = T.Cursor(QueryFilter)
            c.Ids = c.Ids.Where(Function(i) Ids.Contains(i)).ToList()
            Cursor = c
        End Sub
    End Class

    Public Class NamedDataset
        Implements IDataset
        Friend Nm As String, Ws As IWorkspace
        Public ReadOnly Property Name As String Implements IDataset.Name
            Get
                Return Nm
            End Get
        End Property
        Public ReadOnly Property Workspace As IWorkspace Implements IDataset.Workspace
            Get
                Return Ws
            End Get
        End Property
    End Class
    Public Class EnumDataset
        Implements IEnumDataset
        Friend Items As New List(Of IDataset), Pos As Integer
        Public Function [Next]() As IDataset Implements IEnumDataset.Next
            Pos += 1
            Return If(Pos <= Items.Count, Items(Pos - 1), Nothing)
        End Function
    End Class

    ''' <summary>A workspace: a folder of shapefiles, a file geodatabase folder, or an Excel workbook.</summary>
    Public MustInherit Class GdbWorkspace
        Implements IWorkspace2, IFeatureWorkspace, IDataset
        Friend Path As String, Cache As New Dictionary(Of String, GdbTable)(StringComparer.OrdinalIgnoreCase)
        Friend MustOverride Function Names() As List(Of String)
        Friend MustOverride Function Load(name As String) As GdbTable
        Friend MustOverride Sub Created(t As GdbTable)
        Friend Overridable Sub Saved(t As GdbTable, id As Integer, v As Object())
        End Sub
        Friend Overridable Sub FieldAdded(t As GdbTable, f As IField)
        End Sub
        Friend Overridable Function Key(name As String) As String
            Return name
        End Function
        Friend Overridable Function Kind(name As String) As esriDatasetType
            Return CType(OpenTable(name), GdbTable).Type
        End Function
        Public ReadOnly Property Datasets(DatasetType As esriDatasetType) As IEnumDataset Implements IWorkspace.Datasets
            Get
                Dim e As New EnumDataset
                For Each n In Names()
                    Dim k = Kind(n)
                    If DatasetType = esriDatasetType.esriDTAny OrElse k = DatasetType Then e.Items.Add(New NamedDataset With {.Nm = n, .Ws = Me})
                Next
                Return e
            End Get
        End Property
        Public ReadOnly Property NameExists(Type As esriDatasetType, Name As String) As Boolean Implements IWorkspace2.NameExists
            Get
                ' The Type argument is ignored, so a dataset of any kind with that name counts as
                ' existing, unlike ArcObjects, which checks the given dataset type.
                Return Names().Contains(Key(Name), StringComparer.OrdinalIgnoreCase)
            End Get
        End Property
        Public Function OpenTable(Name As String) As ITable Implements IFeatureWorkspace.OpenTable
            Name = Key(Name)
            SyncLock Cache
                If Not Cache.ContainsKey(Name) Then Cache(Name) = Load(Name)
                Return Cache(Name)
            End SyncLock
        End Function
        Public Function OpenFeatureClass(Name As String) As IFeatureClass Implements IFeatureWorkspace.OpenFeatureClass
            Return OpenTable(Name)
        End Function
        Public Function CreateTable(Name As String, Fields As IFields, CLSID As UID, EXTCLSID As UID, ConfigKeyword As String) As ITable Implements IFeatureWorkspace.CreateTable
            If NameExists(esriDatasetType.esriDTAny, Name) Then Throw New Runtime.InteropServices.COMException("Table already exists: " & Name, &H80040351)
            Dim t As New GdbTable(Name, Fields, Me)
            SyncLock Cache
                Cache(Name) = t
            End SyncLock
            Created(t)
            Return t
        End Function
        Public Function CreateFeatureClass(Name As String, Fields As IFields, CLSID As UID, EXTCLSID As UID, FeatureType As esriFeatureType, ShapeFieldName As String, ConfigKeyword As String) As IFeatureClass Implements IFeatureWorkspace.CreateFeatureClass
            Return CreateTable(Name, Fields, CLSID, EXTCLSID, ConfigKeyword)
        End Function
        Private ReadOnly Property DsName As String Implements IDataset.Name
            Get
                Return IO.Path.GetFileName(Path)
            End Get
        End Property
        Private ReadOnly Property DsWorkspace As IWorkspace Implements IDataset.Workspace
            Get
                Return Me
            End Get
        End Property
    End Class

    Public Class WorkspaceName
        Implements IWorkspaceName
        Friend Path As String, Factory As IWorkspaceFactory
        Public Function Open() As Object Implements IName.Open
            Return Factory.OpenFromFile(Path, 0)
        End Function
    End Class

    ''' <summary>Where clauses: comparisons (=, &lt;&gt;, &lt;, &gt;, &lt;=, &gt;=) of a field with a number, 'text' or date 'yyyy-MM-dd HH:mm:ss', joined by AND/OR, with parentheses.</summary>
    Friend Module WhereClause
        Private Function Tokens(s As String) As List(Of String)
            Return System.Text.RegularExpressions.Regex.Matches(s, "'(?:[^']|'')*'|<>|<=|>=|!=|[=<>()]|[^\s=<>()!']+").Cast(Of System.Text.RegularExpressions.Match)().Select(Function(m) m.Value).ToList()
        End Function
        ''' <summary>
        ''' Only plain comparisons joined by AND/OR with parentheses are parsed; LIKE, IN, IS NULL
        ''' and other SQL that ArcObjects accepts give a parse error here instead of matching rows.
        ''' </summary>
        Friend Function Compile(clause As String, flds As Fields) As Func(Of Object(), Boolean)
            If String.IsNullOrWhiteSpace(clause) Then Return Nothing
            Dim t = Tokens(clause), p = 0
            Dim r = OrExpr(t, p, flds)
            If p < t.Count Then Throw New Runtime.InteropServices.COMException("An invalid SQL statement was used: " & clause, &H80040358)
            Return r
        End Function
        Private Function OrExpr(t As List(Of String), ByRef p As Integer, f As Fields) As Func(Of Object(), Boolean)
            Dim a = AndExpr(t, p, f)
            While p < t.Count AndAlso t(p).ToUpperInvariant() = "OR"
                p += 1
                Dim l = a, r = AndExpr(t, p, f)
                a = Function(v) l(v) OrElse r(v)
            End While
            Return a
        End Function
        Private Function AndExpr(t As List(Of String), ByRef p As Integer, f As Fields) As Func(Of Object(), Boolean)
            Dim a = Atom(t, p, f)
            While p < t.Count AndAlso t(p).ToUpperInvariant() = "AND"
                p += 1
                Dim l = a, r = Atom(t, p, f)
                a = Function(v) l(v) AndAlso r(v)
            End While
            Return a
        End Function
        Private Function Atom(t As List(Of String), ByRef p As Integer, f As Fields) As Func(Of Object(), Boolean)
            If t(p) = "(" Then
                p += 1
                Dim e = OrExpr(t, p, f)
                p += 1
                Return e
            End If
            Dim fi = f.FindField(t(p).Trim(""""c))
            If fi < 0 Then Throw New Runtime.InteropServices.COMException("Attribute column not found: " & t(p), &H80040207)
            Dim op = t(p + 1)
            p += 2
            Dim lit As Object
            If t(p).ToUpperInvariant() = "DATE" OrElse t(p).ToUpperInvariant() = "TIMESTAMP" Then
                p += 1
                Dim m = System.Text.RegularExpressions.Regex.Matches(t(p), "\d+").Cast(Of System.Text.RegularExpressions.Match)().Select(Function(x) CInt(x.Value)).ToList()
                While m.Count < 6 : m.Add(0) : End While
                lit = New Date(m(0), m(1), m(2), m(3), m(4), m(5))
            ElseIf t(p).StartsWith("'") Then
                lit = t(p).Substring(1, t(p).Length - 2).Replace("''", "'")
            Else
                lit = Double.Parse(t(p), Globalization.CultureInfo.InvariantCulture)
            End If
            p += 1
            Return Function(v)
                       Dim x = v(fi)
                       If x Is Nothing OrElse IsDBNull(x) Then Return False
                       Dim c As Integer
                       If TypeOf lit Is Date Then
                           c = CDate(x).CompareTo(lit)
                       ElseIf TypeOf lit Is String Then
                           c = String.CompareOrdinal(CStr(x), CStr(lit))
                       Else
                           c = Convert.ToDouble(x).CompareTo(CDbl(lit))
                       End If
                       Select Case op
                           Case "=" : Return c = 0
                           Case "<>", "!=" : Return c <> 0
                           Case "<" : Return c < 0
                           Case ">" : Return c > 0
                           Case "<=" : Return c <= 0
                           Case Else : Return c >= 0
                       End Select
                   End Function
        End Function
    End Module
End Namespace
