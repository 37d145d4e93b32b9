' Builds an ArcGIS geodatabase schema for fire data and appends rows to it. The Field_ helpers
' make single field definitions, and the Create_ functions assemble them into the ClassZone and
' ClassFire feature classes and the TableData and TableLog tables in a given workspace. The Save_
' routines each add one row and look up columns by name, so they expect a dataset built by the
' matching Create_ function. The datasets are created under fixed names, so creation happens
' before any saving.
Imports ESRI.ArcGIS.Geodatabase, ESRI.ArcGIS.Geometry, ESRI.ArcGIS.esriSystem

Imports TELRATRA.WildFire.Desktop.Interface

Module functionFire

    ''' <summary>
    ''' Every class and table here starts with this ObjectID field; it is non-nullable because the
    ''' geodatabase assigns its values.
    ''' </summary>
    Function Field_AddOID() As IField

        Dim newField As IField
        Dim newFieldEdit As IFieldEdit
        '
        newField = New Field
        newFieldEdit = newField
        With newFieldEdit
            .Name = "OBJECTID"
            .Type = esriFieldType.esriFieldTypeOID
            .AliasName = "Object ID"
            .IsNullable = False
        End With
        Field_AddOID = newField

    End Function

    Function Field_AddShape(ByVal typeShape As esriGeometryType, ByVal SpatRef As ISpatialReference) As IField

        Dim SpatRef2 As ISpatialReference
        Dim newGeomDef As IGeometryDef
        Dim newGeomDefEdit As IGeometryDefEdit
        Dim newField As IField
        Dim newFieldEdit As IFieldEdit

        newGeomDefEdit = New GeometryDef
        SpatRef2 = SpatRef
        ' With no spatial reference from the caller, the geometry falls back to WGS 1984 World
        ' Mercator so the class can still be created.
        If SpatRef2 Is Nothing Then
            Dim spFactory As New SpatialReferenceEnvironmentClass
            SpatRef2 = spFactory.CreateProjectedCoordinateSystem(esriSRProjCSType.esriSRProjCS_WGS1984WorldMercator)
        End If
        With newGeomDefEdit
            .AvgNumPoints = 100
            .GeometryType = typeShape
            ' The spatial index has a single grid level of size 10000 in the units of the chosen
            ' spatial reference; no M or Z values are stored.
            .GridCount = 1
            .GridSize(0) = 10000
            .HasM = False
            .HasZ = False
            .SpatialReference = SpatRef2
        End With
        newGeomDef = newGeomDefEdit
        '
        newField = New Field
        newFieldEdit = newField
        With newFieldEdit
            .Name = "SHAPE"
            .Type = esriFieldType.esriFieldTypeGeometry
            .GeometryDef = newGeomDef
            .IsNullable = True
            .Required = True
            .AliasName = "Shape"
        End With
        Field_AddShape = newField

    End Function

    ''' <summary>
    ''' Each field made here is nullable. Length is set only when lengthF is positive, and a default
    ''' only when defValue is not Nothing, so 0 and Nothing leave the field's own defaults.
    ''' </summary>
    Function Field_New(ByVal nameF As String, ByVal aliasF As String, ByVal typeF As esriFieldType, ByVal lengthF As Integer, ByVal defValue As Object) As IField

        Dim newField As IField
        Dim newFieldEdit As IFieldEdit

        newField = New Field
        newFieldEdit = newField
        With newFieldEdit
            .Name = nameF
            .AliasName = aliasF
            .Type = typeF
            .IsNullable = True
            If lengthF > 0 Then .Length = lengthF
            If Not defValue Is Nothing Then .DefaultValue = defValue
        End With
        Field_New = newField

    End Function

    Function Create_ZoneClass(ByVal space As IFeatureWorkspace, ByVal spRef As ISpatialReference) As IFeatureClass

        Dim fieldsEdit As IFieldsEdit
        '
        fieldsEdit = New Fields
        fieldsEdit.AddField(Field_AddOID)
        fieldsEdit.AddField(Field_AddShape(esriGeometryType.esriGeometryPolygon, spRef))
        fieldsEdit.AddField(Field_New("FireID", "Код источника пожара", esriFieldType.esriFieldTypeInteger, 0, 0))
        fieldsEdit.AddField(Field_New("ZoneIndex", "Индекс зоны", esriFieldType.esriFieldTypeInteger, 0, 0))
        fieldsEdit.AddField(Field_New("State", "Состояние", esriFieldType.esriFieldTypeSmallInteger, 0, 0))
        fieldsEdit.AddField(Field_New("DateZone", "Дата/время", esriFieldType.esriFieldTypeDate, 0, 0))
        fieldsEdit.AddField(Field_New("TotalHours", "Время, ч", esriFieldType.esriFieldTypeDouble, 0, 0))
        fieldsEdit.AddField(Field_New("ZoneArea", "Площадь, м2", esriFieldType.esriFieldTypeDouble, 0, 0))
        '
        Dim ClsID As IUID = New UID
        ' Standard Feature object class; with esriFTSimple and "SHAPE" as the shape field name,
        ' this must match the name Field_AddShape gives the geometry field.
        ClsID.Value = "esriGeoDatabase.Feature"
        Create_ZoneClass = space.CreateFeatureClass("ClassZone", fieldsEdit, ClsID,
                                                       Nothing, esriFeatureType.esriFTSimple, "SHAPE", "")
        fieldsEdit = Nothing
        ClsID = Nothing

    End Function
    ''' <summary>
    ''' Unlike Create_ZoneClass, the caller picks the geometry type. Save_Fire and Save_Fire2 write
    ''' exactly these attribute names, so a rename here must be mirrored there.
    ''' </summary>
    Function Create_FireClass(ByVal space As IFeatureWorkspace, ByVal geomType As esriGeometryType, ByVal spRef As ISpatialReference) As IFeatureClass

        Dim fieldsEdit As IFieldsEdit
        '
        fieldsEdit = New Fields
        fieldsEdit.AddField(Field_AddOID)
        fieldsEdit.AddField(Field_AddShape(geomType, spRef))
        fieldsEdit.AddField(Field_New("FireID", "Код пожара", esriFieldType.esriFieldTypeInteger, 0, 0))
        fieldsEdit.AddField(Field_New("FireNumber", "№ пожара", esriFieldType.esriFieldTypeString, 10, ""))
        fieldsEdit.AddField(Field_New("FireDate", "Дата/время", esriFieldType.esriFieldTypeDate, 0, 0))
        fieldsEdit.AddField(Field_New("FireArea", "Площадь, м2", esriFieldType.esriFieldTypeDouble, 0, 0))
        fieldsEdit.AddField(Field_New("Source", "Источник данных", esriFieldType.esriFieldTypeString, 50, ""))
        fieldsEdit.AddField(Field_New("Latitude", "Широта", esriFieldType.esriFieldTypeDouble, 0, 0))
        fieldsEdit.AddField(Field_New("Longitude", "Долгота", esriFieldType.esriFieldTypeDouble, 0, 0))
        '
        Dim ClsID As IUID = New UID
        ClsID.Value = "esriGeoDatabase.Feature"
        Create_FireClass = space.CreateFeatureClass("ClassFire", fieldsEdit, ClsID, Nothing, esriFeatureType.esriFTSimple, "SHAPE", "")
        fieldsEdit = Nothing
        ClsID = Nothing

    End Function
    ''' <summary>
    ''' Plain key/value table of strings filled by Save_Data: names take up to 50 characters and
    ''' values up to 200.
    ''' </summary>
    Function Create_TableData(ByVal space As IFeatureWorkspace) As ITable

        Dim fieldsEdit As IFieldsEdit
        Dim ClsID As IUID
        '
        fieldsEdit = New Fields
        fieldsEdit.AddField(Field_AddOID)
        fieldsEdit.AddField(Field_New("DName", "Параметр", esriFieldType.esriFieldTypeString, 50, ""))
        fieldsEdit.AddField(Field_New("DValue", "Значение", esriFieldType.esriFieldTypeString, 200, ""))
        '
        Create_TableData = space.CreateTable("TableData", fieldsEdit, Nothing, Nothing, "")
        fieldsEdit = Nothing
        ClsID = Nothing

    End Function
    ''' <summary>
    ''' Message log written by Save_Log; the LType and LMessage lengths of 20 and 250 match the Left
    ''' calls there.
    ''' </summary>
    Function Create_TableLog(ByVal space As IFeatureWorkspace) As ITable

        Dim fieldsEdit As IFieldsEdit
        Dim ClsID As IUID
        '
        fieldsEdit = New Fields
        fieldsEdit.AddField(Field_AddOID)
        fieldsEdit.AddField(Field_New("LDatetime", "Дата/время", esriFieldType.esriFieldTypeDate, 50, Nothing))
        fieldsEdit.AddField(Field_New("LType", "Тип сообщения", esriFieldType.esriFieldTypeString, 20, ""))
        fieldsEdit.AddField(Field_New("LMessage", "Сообщение", esriFieldType.esriFieldTypeString, 250, ""))
        '
        Create_TableLog = space.CreateTable("TableLog", fieldsEdit, Nothing, Nothing, "")
        fieldsEdit = Nothing
        ClsID = Nothing

    End Function

    ''' <summary>
    ''' Each call creates and stores one new feature using the fire's own Shape; field indexes are
    ''' found by name on every call.
    ''' </summary>
    Public Sub Save_Fire(ByVal r As IFire, ByVal fcFire As IFeatureClass)
        With fcFire
            Dim fr As IFeature = .CreateFeature
            fr.Shape = r.Shape
            fr.Value(fr.Fields.FindField("FireID")) = r.FireID
            fr.Value(fr.Fields.FindField("FireNumber")) = r.FireNumber
            fr.Value(fr.Fields.FindField("FireDate")) = r.FireDate
            fr.Value(fr.Fields.FindField("FireArea")) = r.FireArea
            fr.Value(fr.Fields.FindField("Source")) = r.Source
            fr.Value(fr.Fields.FindField("Latitude")) = r.Latitude
            fr.Value(fr.Fields.FindField("Longitude")) = r.Longitude
            ' Store writes the new feature with its values; values set without this call are not
            ' saved.
            fr.Store()
        End With
    End Sub
    ''' <summary>
    ''' Same as Save_Fire except the geometry comes from the shape argument instead of r.Shape.
    ''' </summary>
    Public Sub Save_Fire2(ByVal r As IFire, ByVal shape As IGeometry, ByVal fcFire As IFeatureClass)
        With fcFire
            Dim fr As IFeature = .CreateFeature
            fr.Shape = shape
            fr.Value(fr.Fields.FindField("FireID")) = r.FireID
            fr.Value(fr.Fields.FindField("FireNumber")) = r.FireNumber
            fr.Value(fr.Fields.FindField("FireDate")) = r.FireDate
            fr.Value(fr.Fields.FindField("FireArea")) = r.FireArea
            fr.Value(fr.Fields.FindField("Source")) = r.Source
            fr.Value(fr.Fields.FindField("Latitude")) = r.Latitude
            fr.Value(fr.Fields.FindField("Longitude")) = r.Longitude
            fr.Store()
        End With
    End Sub
    Public Sub Save_Data(ByVal pName As String, ByVal pValue As String, ByVal taData As ITable)
        ' Passing Nothing for the table makes the call do nothing, so callers can skip saving
        ' without a check.
        If taData Is Nothing Then Exit Sub
        With taData
            Dim row As IRow = .CreateRow
            row.Value(row.Fields.FindField("DName")) = pName
            row.Value(row.Fields.FindField("DValue")) = pValue
            row.Store()
        End With
    End Sub
    Public Sub Save_Log(ByVal tMessage As String, ByVal message As String, ByVal taLog As ITable)
        If taLog Is Nothing Then Exit Sub
        With taLog
            Dim row As IRow = .CreateRow
            ' Time comes from the local clock at write time. Left keeps type and message within
            ' the 20 and 250 character field lengths, so a 300 character message keeps its first
            ' 250.
            row.Value(row.Fields.FindField("LDatetime")) = Now
            row.Value(row.Fields.FindField("LType")) = Left(tMessage, 20)
            row.Value(row.Fields.FindField("LMessage")) = Left(message, 250)
            row.Store()
        End With
    End Sub
End Module
