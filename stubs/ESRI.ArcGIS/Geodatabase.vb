' Stand-in for ArcObjects ESRI.ArcGIS.Geodatabase (interfaces, enums, fields, filters, statistics).
' IField/IGeometryDef members are settable under their plain names, as the add-in sets them through IFieldEdit/IGeometryDefEdit.
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.esriSystem

Namespace ESRI.ArcGIS.Geodatabase
    Public Enum esriFieldType
        esriFieldTypeSmallInteger = 0
        esriFieldTypeInteger = 1
        esriFieldTypeSingle = 2
        esriFieldTypeDouble = 3
        esriFieldTypeString = 4
        esriFieldTypeDate = 5
        esriFieldTypeOID = 6
        esriFieldTypeGeometry = 7
    End Enum
    Public Enum esriDatasetType
        esriDTAny = 1
        esriDTFeatureClass = 5
        esriDTTable = 10
    End Enum
    Public Enum esriFeatureType
        esriFTSimple = 1
    End Enum
    Public Enum esriSpatialRelEnum
        esriSpatialRelIntersects = 1
    End Enum

    Public Interface IGeometryDef
        Property AvgNumPoints As Integer
        Property GeometryType As esriGeometryType
        Property GridCount As Integer
        Property GridSize(Index As Integer) As Double
        Property HasM As Boolean
        Property HasZ As Boolean
        Property SpatialReference As ISpatialReference
    End Interface
    Public Interface IGeometryDefEdit : Inherits IGeometryDef : End Interface
    Public Class GeometryDef
        Implements IGeometryDefEdit
        Private ReadOnly grid As New Dictionary(Of Integer, Double)
        Public Property AvgNumPoints As Integer Implements IGeometryDef.AvgNumPoints
        Public Property GeometryType As esriGeometryType Implements IGeometryDef.GeometryType
        Public Property GridCount As Integer Implements IGeometryDef.GridCount
        Public Property GridSize(Index As Integer) As Double Implements IGeometryDef.GridSize
            Get
                Return If(grid.ContainsKey(Index), grid(Index), 0)
            End Get
            Set(v As Double)
                grid(Index) = v
            End Set
        End Property
        Public Property HasM As Boolean Implements IGeometryDef.HasM
        Public Property HasZ As Boolean Implements IGeometryDef.HasZ
        Public Property SpatialReference As ISpatialReference Implements IGeometryDef.SpatialReference
    End Class
    Public Class GeometryDefClass : Inherits GeometryDef : End Class

    Public Interface IField
        Property Name As String
        Property AliasName As String
        Property Type As esriFieldType
        Property Length As Integer
        Property IsNullable As Boolean
        Property Required As Boolean
        Property DefaultValue As Object
        Property GeometryDef As IGeometryDef
    End Interface
    Public Interface IFieldEdit : Inherits IField : End Interface
    Public Class Field
        Implements IFieldEdit
        Private _alias As String
        Public Property Name As String Implements IField.Name
        Public Property AliasName As String Implements IField.AliasName
            Get
                Return If(_alias, Name)
            End Get
            Set(v As String)
                _alias = v
            End Set
        End Property
        Public Property Type As esriFieldType Implements IField.Type
        Public Property Length As Integer Implements IField.Length
        Public Property IsNullable As Boolean = True Implements IField.IsNullable
        Public Property Required As Boolean Implements IField.Required
        Public Property DefaultValue As Object Implements IField.DefaultValue
        Public Property GeometryDef As IGeometryDef Implements IField.GeometryDef
    End Class
    Public Class FieldClass : Inherits Field : End Class

    Public Interface IFields
        ReadOnly Property FieldCount As Integer
        ReadOnly Property Field(Index As Integer) As IField
        Function FindField(Name As String) As Integer
    End Interface
    Public Interface IFieldsEdit : Inherits IFields
        Sub AddField(Field As IField)
    End Interface
    Public Class Fields
        Implements IFieldsEdit
        Friend ReadOnly List As New List(Of IField)
        Public ReadOnly Property FieldCount As Integer Implements IFields.FieldCount
            Get
                Return List.Count
            End Get
        End Property
        Public ReadOnly Property Field(Index As Integer) As IField Implements IFields.Field
            Get
                Return List(Index)
            End Get
        End Property
        Public Function FindField(Name As String) As Integer Implements IFields.FindField
            Return List.FindIndex(Function(f) String.Equals(f.Name, Name, StringComparison.OrdinalIgnoreCase))
        End Function
        Public Sub AddField(Field As IField) Implements IFieldsEdit.AddField
            List.Add(Field)
        End Sub
    End Class
    Public Class FieldsClass : Inherits Fields : End Class

    Public Interface IQueryFilter
        Property WhereClause As String
        Property OutputSpatialReference(FieldName As String) As ISpatialReference
    End Interface
    Public Interface ISpatialFilter : Inherits IQueryFilter
        Property Geometry As IGeometry
        Property GeometryField As String
        Property SpatialRel As esriSpatialRelEnum
    End Interface
    Public Class QueryFilter
        Implements ISpatialFilter
        Private ReadOnly osr As New Dictionary(Of String, ISpatialReference)(StringComparer.OrdinalIgnoreCase)
        Public Property WhereClause As String = "" Implements IQueryFilter.WhereClause
        Public Property OutputSpatialReference(FieldName As String) As ISpatialReference Implements IQueryFilter.OutputSpatialReference
            Get
                Return If(osr.ContainsKey(FieldName), osr(FieldName), Nothing)
            End Get
            Set(v As ISpatialReference)
                osr(FieldName) = v
            End Set
        End Property
        Friend ReadOnly Property AnyOutputSR As ISpatialReference
            Get
                Return osr.Values.FirstOrDefault()
            End Get
        End Property
        Public Property Geometry As IGeometry Implements ISpatialFilter.Geometry
        Public Property GeometryField As String = "SHAPE" Implements ISpatialFilter.GeometryField
        Public Property SpatialRel As esriSpatialRelEnum = esriSpatialRelEnum.esriSpatialRelIntersects Implements ISpatialFilter.SpatialRel
    End Class
    Public Class QueryFilterClass : Inherits QueryFilter : End Class
    Public Class SpatialFilter : Inherits QueryFilter : End Class
    Public Class SpatialFilterClass : Inherits QueryFilter : End Class

    ''' <summary>
    ''' Only Minimum and Maximum are offered in this stub; the ArcObjects IStatisticsResults also
    ''' gives Count, Sum, Mean and StandardDeviation.
    ''' </summary>
    Public Interface IStatisticsResults
        ReadOnly Property Minimum As Double
        ReadOnly Property Maximum As Double
    End Interface
    Public Interface IDataStatistics
        Property Field As String
        WriteOnly Property Cursor As ICursor
        ReadOnly Property Statistics As IStatisticsResults
    End Interface
    ''' <summary>Statistics of one field over a cursor's rows; dates count as OLE Automation numbers.</summary>
    Public Class DataStatistics
        Implements IDataStatistics, IStatisticsResults
        Private vals As New List(Of Double), cur As ICursor
        Public Property Field As String Implements IDataStatistics.Field
        Public WriteOnly Property Cursor As ICursor Implements IDataStatistics.Cursor
            Set(v As ICursor)
                cur = v
            End Set
        End Property
        Public ReadOnly Property Statistics As IStatisticsResults Implements IDataStatistics.Statistics
            Get
                If cur IsNot Nothing Then
                    vals.Clear()
                    Dim r = cur.NextRow()
                    Do While r IsNot Nothing
                        Dim v = r.Value(r.Fields.FindField(Field))
                        If TypeOf v Is Date Then vals.Add(CDate(v).ToOADate()) Else If Not IsDBNull(v) AndAlso v IsNot Nothing Then vals.Add(Convert.ToDouble(v))
                        r = cur.NextRow()
                    Loop
                    cur = Nothing
                End If
                Return Me
            End Get
        End Property
        Public ReadOnly Property Minimum As Double Implements IStatisticsResults.Minimum
            Get
                Return If(vals.Count = 0, 0, vals.Min())
            End Get
        End Property
        Public ReadOnly Property Maximum As Double Implements IStatisticsResults.Maximum
            Get
                Return If(vals.Count = 0, 0, vals.Max())
            End Get
        End Property
    End Class
    Public Class DataStatisticsClass : Inherits DataStatistics : End Class

    Public Interface IRowBuffer
        Property Value(Index As Integer) As Object
        ReadOnly Property Fields As IFields
    End Interface
    Public Interface IRow : Inherits IRowBuffer
        ReadOnly Property OID As Integer
        Sub Store()
    End Interface
    Public Interface IObject : Inherits IRow : End Interface
    Public Interface IFeature : Inherits IObject
        Property Shape As IGeometry
    End Interface
    Public Interface ICursor
        Function NextRow() As IRow
    End Interface
    Public Interface IFeatureCursor
        Function NextFeature() As IFeature
    End Interface
    Public Interface IClass
        ReadOnly Property Fields As IFields
        Sub AddField(Field As IField)
    End Interface
    Public Interface ITable : Inherits IClass
        Function CreateRow() As IRow
        Function Search(QueryFilter As IQueryFilter, Recycling As Boolean) As ICursor
    End Interface
    Public Interface IObjectClass : Inherits IClass : End Interface
    Public Interface IFeatureClass : Inherits IObjectClass
        ReadOnly Property ShapeType As esriGeometryType
        Function CreateFeature() As IFeature
        Function GetFeature(ID As Integer) As IFeature
        Function Search(filter As IQueryFilter, Recycling As Boolean) As IFeatureCursor
        Function Update(filter As IQueryFilter, Recycling As Boolean) As IFeatureCursor
        Function FeatureCount(QueryFilter As IQueryFilter) As Integer
    End Interface
    Public Interface IDataset
        ReadOnly Property Name As String
        ReadOnly Property Workspace As IWorkspace
    End Interface
    Public Interface IGeoDataset
        ReadOnly Property Extent As IEnvelope
        ReadOnly Property SpatialReference As ISpatialReference
    End Interface
    Public Interface IEnumDataset
        Function [Next]() As IDataset
    End Interface
    Public Interface ISelectionSet
        ReadOnly Property Count As Integer
        Sub Search(QueryFilter As IQueryFilter, Recycling As Boolean, ByRef Cursor As ICursor)
    End Interface
    Public Interface IWorkspace
        ReadOnly Property Datasets(DatasetType As esriDatasetType) As IEnumDataset
    End Interface
    Public Interface IWorkspace2 : Inherits IWorkspace
        ReadOnly Property NameExists(Type As esriDatasetType, Name As String) As Boolean
    End Interface
    Public Interface IFeatureWorkspace
        Function OpenTable(Name As String) As ITable
        Function OpenFeatureClass(Name As String) As IFeatureClass
        Function CreateTable(Name As String, Fields As IFields, CLSID As UID, EXTCLSID As UID, ConfigKeyword As String) As ITable
        Function CreateFeatureClass(Name As String, Fields As IFields, CLSID As UID, EXTCLSID As UID, FeatureType As esriFeatureType, ShapeFieldName As String, ConfigKeyword As String) As IFeatureClass
    End Interface
    Public Interface IWorkspaceName : Inherits IName : End Interface
    Public Interface IWorkspaceFactory
        Function OpenFromFile(fileName As String, hWnd As Integer) As IWorkspace
        Function Create(parentDirectory As String, Name As String, ConnectionProperties As IPropertySet, hWnd As Integer) As IWorkspaceName
    End Interface
    Public Interface IRaster : End Interface
End Namespace
