' Loads one fire-simulation result from a geodatabase workspace and builds an in-memory model of
' fires, their zones and zone states. OpenFromLayer takes a zone feature layer and looks in that
' layer's workspace for the "ClassFire" feature class and the "TableData" table, setting IsCorrect
' when all three are found. ReadData must run after OpenFromLayer and reads in a fixed order. It
' first reads fires, then parameter definitions, then zones, which are attached to fires by FireID
' and labelled using the parameter list, and finally the per-fire totals. Every cursor, row and
' feature it opens is released with FinalReleaseComObject in a Finally block.
Imports TELRATRA.WildFire.Desktop.[Interface]
Imports ESRI.ArcGIS.Geodatabase
Imports TELRATRA.WildFire.Desktop.Data
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geometry

Public Class FireResultClass
    Implements TELRATRA.WildFire.Desktop.[Interface].IFireResult

    Private sName As String
    Private sModel As String
    ''' <summary>
    ''' Backing field for the ClassFire property; it holds the class opened from "ClassFire".
    ''' </summary>
    Private esriClassRiver As IFeatureClass
    Private esriClassZone As IFeatureClass
    Private esriTableData As ITable
    Private esriLayerZone As IFeatureLayer
    ''' <summary>
    ''' bIsCorrect is set only by OpenFromLayer, and bIsRead only by ReadData when at least one fire
    ''' was read.
    ''' </summary>
    Private bIsCorrect As Boolean = False
    Private bIsRead As Boolean = False
    ''' <summary>
    ''' Set only when TableData has a "Состояние" row; otherwise it keeps its earlier value, which
    ''' starts as False.
    ''' </summary>
    Private bIsStates As Boolean
    ''' <summary>
    ''' Both lists are created lazily by Fires and Parameters and are cleared and refilled in place
    ''' by ReadData, so references taken earlier see the new contents.
    ''' </summary>
    Private listFire As List(Of IFire)
    Private listParameter As List(Of ITrioDictionary)

    Public Property Name As String Implements IFireResult.Name
        Get
            Return sName
        End Get
        Set(value As String)
            sName = value
        End Set
    End Property

    Public Property Model As String Implements IFireResult.Model
        Get
            Return sModel
        End Get
        Set(value As String)
            sModel = value
        End Set
    End Property
    Public Property ClassFire As IFeatureClass Implements IFireResult.ClassFire
        Get
            Return esriClassRiver
        End Get
        Set(value As IFeatureClass)
            esriClassRiver = value
        End Set
    End Property
    Public Property ClassZone As IFeatureClass Implements IFireResult.ClassZone
        Get
            Return esriClassZone
        End Get
        Set(value As IFeatureClass)
            esriClassZone = value
        End Set
    End Property
    Public Property TableData As ITable Implements IFireResult.TableData
        Get
            Return esriTableData
        End Get
        Set(value As ITable)
            esriTableData = value
        End Set
    End Property

    Public Property LayerZone As IFeatureLayer Implements IFireResult.LayerZone
        Get
            Return esriLayerZone
        End Get
        Set(value As IFeatureLayer)
            esriLayerZone = value
        End Set
    End Property

    Public ReadOnly Property IsCorrect As Boolean Implements IFireResult.IsCorrect
        Get
            Return bIsCorrect
        End Get
    End Property
    Public ReadOnly Property IsRead As Boolean Implements IFireResult.IsRead
        Get
            Return bIsRead
        End Get
    End Property

    Public ReadOnly Property IsStates As Boolean Implements IFireResult.IsStates
        Get
            Return bIsStates
        End Get
    End Property

    Public ReadOnly Property Fires As List(Of IFire) Implements IFireResult.Fires
        Get
            If listFire Is Nothing Then listFire = New List(Of IFire)
            Return listFire
        End Get
    End Property

    Public ReadOnly Property Parameters As List(Of ITrioDictionary) Implements IFireResult.Parameters
        Get
            If listParameter Is Nothing Then listParameter = New List(Of ITrioDictionary)
            Return listParameter
        End Get
    End Property

    ''' <summary>
    ''' Returns True whenever the layer and its feature class exist, even if the fire class or the
    ''' data table is missing; IsCorrect reports that separately. LayerZone is assigned before the
    ''' feature-class check, so a layer without a class still replaces LayerZone while ClassZone
    ''' keeps its old value.
    ''' </summary>
    Public Function OpenFromLayer(ByVal lay As IFeatureLayer) As Boolean Implements IFireResult.OpenFromLayer
        Dim bRes As Boolean = False
        If lay Is Nothing Then Return bRes
        '   задаем класс z на основе слоя
        LayerZone = lay
        If lay.FeatureClass Is Nothing Then Return bRes
        ClassZone = LayerZone.FeatureClass
        '   задаем имя
        Name = CType(ClassZone, IDataset).Name
        ' The zone class's workspace is the only place where ClassFire and TableData are looked
        ' for.
        Dim space As IWorkspace = CType(ClassZone, IDataset).Workspace

        '   класс пожара
        ClassFire = OpenFireFromSpace(space)
        '   таблицы
        TableData = OpenTableFromSpace(space)
        '   корректны ли данные?
        bIsCorrect = TableData IsNot Nothing And ClassFire IsNot Nothing And ClassZone IsNot Nothing
        ' The correctness test above uses non-short-circuit And, but each operand is only a
        ' Nothing check, so evaluating all three does no harm.
        bRes = True
        Return bRes
    End Function

    ''' <summary>
    ''' The order matters: zones need Fires to find their owner and Parameters to label their
    ''' values. IsRead becomes True only if at least one fire exists, while ReadTotalProperty always
    ''' runs and does nothing when there are no fires.
    ''' </summary>
    Public Sub ReadData() Implements IFireResult.ReadData
        '   считываем пожары
        ReadDataFire()
        '   считываем таблицу параметров
        ReadDataParameter()
        '   если есть параметрич зоны, то продолжаем. Иначе не имеет смысла.
        If Fires.Count > 0 Then
            ReadDataZone()
            bIsRead = True
        End If
        '   расчет сводных величин 
        ReadTotalProperty()
    End Sub

    ''' <summary>
    ''' Returns Nothing when no layer or class is set; otherwise it returns the layer class's
    ''' extent.
    ''' </summary>
    Public Function GetExtentClass() As IEnvelope Implements IFireResult.GetExtentClass
        Dim env As IEnvelope = Nothing
        If LayerZone Is Nothing Then Return env
        If LayerZone.FeatureClass Is Nothing Then Return env
        env = CType(LayerZone.FeatureClass, IGeoDataset).Extent
        Return env
    End Function

    ''' <summary>
    ''' Returns (date, value) pairs for one fire, taken from zone features whose State field is 0,
    ''' in the order the cursor returns them, with no sorting. For example, FireID 7 gives the
    ''' clause "FireID=7 AND State=0". Features whose DateZone or fieldName value cannot be read or
    ''' converted are skipped silently.
    ''' </summary>
    Public Function ParametersByFire(ByVal FireID As Integer, ByVal fieldName As String) As IEnumerable(Of IDateValue) Implements IFireResult.ParametersByFire
        Dim filter As IQueryFilter = Nothing
        Dim cur As IFeatureCursor = Nothing
        Dim esriFeature As IFeature = Nothing
        Try
            filter = New QueryFilterClass
            filter.WhereClause = "FireID=" & FireID.ToString & " AND State=0"
            cur = ClassZone.Search(filter, False)
            esriFeature = cur.NextFeature
            Dim listOfValues As New List(Of IDateValue)
            Do While esriFeature IsNot Nothing
                '   очередной параметр
                Try
                    Dim dt As Date = CDate(esriFeature.Value(esriFeature.Fields.FindField("DateZone")))
                    Dim Area As Double = esriFeature.Value(esriFeature.Fields.FindField(fieldName))
                    listOfValues.Add(New DateValueClass(dt, Area))
                Catch ex As Exception
                End Try
                esriFeature = cur.NextFeature
            Loop
            Return listOfValues
        Finally
            ' After a normal loop the feature is already Nothing, so this release only matters
            ' when an exception leaves a feature open.
            If esriFeature IsNot Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(esriFeature)
            If cur IsNot Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(cur)
            If filter IsNot Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(filter)
        End Try

    End Function

#Region "приватные ф-ии"
    '   открывает класс пожаров
    Private Function OpenFireFromSpace(ByVal space As IWorkspace) As IFeatureClass
        Dim esriFireLayer As IFeatureClass = Nothing
        ' Checking NameExists first makes a missing class yield Nothing instead of an OpenTable
        ' failure. The class is also rejected when it has no FireID field.
        If Not CType(space, IWorkspace2).NameExists(esriDatasetType.esriDTFeatureClass, "ClassFire") Then Return esriFireLayer
        Dim esriClass As IFeatureClass = CType(space, IFeatureWorkspace).OpenTable("ClassFire")
        Dim fld As IFields = esriClass.Fields
        If fld.FindField("FireID") = -1 Then Return esriFireLayer
        esriFireLayer = esriClass
        Return esriFireLayer
    End Function

    '   открывает таблицу  data 
    Private Function OpenTableFromSpace(ByVal space As IWorkspace) As ITable
        Dim datatable As ITable = Nothing
        ' The table is accepted only if it exists and has both DName and DValue fields; otherwise
        ' the function returns Nothing.
        If Not CType(space, IWorkspace2).NameExists(esriDatasetType.esriDTTable, "TableData") Then Return datatable
        Dim esriTable As ITable = CType(space, IFeatureWorkspace).OpenTable("TableData")
        Dim fld As IFields = esriTable.Fields
        If fld.FindField("DName") = -1 Then Return datatable
        If fld.FindField("DValue") = -1 Then Return datatable
        datatable = esriTable
        Return datatable
    End Function

    Private Sub ReadDataFire()
        ' The list is cleared first so that calling ReadData again does not duplicate fires.
        Fires.Clear()
        '   если класс пожара задан
        If ClassFire Is Nothing Then Return
        Dim cur As IFeatureCursor = Nothing
        Dim esriFeature As IFeature = Nothing
        Try
            ' A Nothing filter returns every feature in the class.
            cur = ClassFire.Search(Nothing, False)
            esriFeature = cur.NextFeature
            Do While esriFeature IsNot Nothing
                Dim fr As IFire = New FireClass
                fr.Shape = esriFeature.Shape
                ' Values are converted implicitly from the field values, so a Null or
                ' non-convertible value throws and ends the read; the Finally block still releases
                ' the cursor.
                fr.FireID = esriFeature.Value(esriFeature.Fields.FindField("FireID"))
                fr.FireNumber = esriFeature.Value(esriFeature.Fields.FindField("FireNumber"))
                fr.FireDate = esriFeature.Value(esriFeature.Fields.FindField("FireDate"))
                fr.FireArea = esriFeature.Value(esriFeature.Fields.FindField("FireArea"))
                fr.Longitude = esriFeature.Value(esriFeature.Fields.FindField("Longitude"))
                fr.Latitude = esriFeature.Value(esriFeature.Fields.FindField("Latitude"))
                Fires.Add(fr)
                esriFeature = cur.NextFeature
            Loop
        Finally
            If esriFeature IsNot Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(esriFeature)
            If cur IsNot Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(cur)
        End Try
    End Sub

    '   чтение таблицы data
    Private Sub ReadDataParameter()
        ' The built-in ZoneArea entry goes first, so every zone gets an area parameter even when
        ' the table defines none.
        Parameters.Clear()
        '   первый параметр площадь
        Parameters.Add(New DictionaryClass("ZoneArea", "Площадь", "м2"))
        Dim cur As ICursor = Nothing
        Dim row As IRow = Nothing
        Try
            cur = TableData.Search(Nothing, False)
            row = cur.NextRow
            Do While row IsNot Nothing
                Dim DT As String = row.Value(row.Fields.FindField("DName"))
                If DT = "Параметр" Then
                    Dim DV As String = row.Value(row.Fields.FindField("DValue"))
                    ' DValue must split on ";" into exactly three parts, in the same order as the
                    ' ZoneArea entry: field name, caption, unit. For example, "A;B;C" is accepted,
                    ' while "A;B" is ignored.
                    Dim arr() As String = DV.Split(";")
                    If arr.Length = 3 Then
                        Dim par As ITrioDictionary = New DictionaryClass(arr(0), arr(1), arr(2))
                        Parameters.Add(par)
                    End If
                End If
                If DT = "Состояние" Then
                    ' Only the exact text "да" gives True; if there are several "Состояние" rows,
                    ' the last one read wins.
                    bIsStates = (row.Value(row.Fields.FindField("DValue")) = "да")
                End If
                row = cur.NextRow
            Loop
        Finally
            If row IsNot Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(row)
            If cur IsNot Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(cur)
        End Try
    End Sub
    '   читаем зоны 
    Private Sub ReadDataZone()
        ' Every zone feature is read in cursor order, and features whose FireID matches no loaded
        ' fire are skipped. indexIN starts at -2 so the first accepted feature opens a new zone.
        ' For example, rows (fire 1, index 0), (1, 0), (1, 1) give zone 0 with one state, then
        ' zone 1, while (1, 0) followed by (2, 0) gives two zones because the FireID changed.
        If ClassZone Is Nothing Then Return
        Dim cur As IFeatureCursor = Nothing
        Dim esriFeature As IFeature = Nothing
        Try
            cur = ClassZone.Search(Nothing, False)
            esriFeature = cur.NextFeature
            Dim zone1 As IFireZone = Nothing
            Dim fire As IFire = Nothing
            Dim indexIN As Integer = -2
            Do While esriFeature IsNot Nothing
                Dim fireID As Integer = esriFeature.Value(esriFeature.Fields.FindField("FireID"))
                ' This is a linear search over Fires for each feature.
                fire = Fires.FirstOrDefault(Function(f) f.FireID = fireID)
                If fire Is Nothing Then GoTo NEXT_Feature
                Dim index As Integer = esriFeature.Value(esriFeature.Fields.FindField("ZoneIndex"))
                ' A feature with the same FireID and ZoneIndex as the last zone opened is
                ' stored as a state of that zone, not as a new zone, so this depends on the
                ' cursor returning each zone's rows together, with the zone row first.
                If index <> indexIN OrElse (zone1 IsNot Nothing AndAlso zone1.FireID <> fireID) Then
                    '   это новая зона
                    zone1 = New FireZoneClass
                    zone1.Shape = esriFeature.Shape
                    zone1.FireID = fireID
                    zone1.ZoneIndex = index
                    zone1.ZoneDate = esriFeature.Value(esriFeature.Fields.FindField("DateZone"))
                    zone1.ZoneHour = esriFeature.Value(esriFeature.Fields.FindField("TotalHours"))
                    zone1.ZoneAreaM2 = esriFeature.Value(esriFeature.Fields.FindField("ZoneArea"))
                    '   добавляем 4 стандартных параметра
                    zone1.Parameters.Add(New DictionaryClass("Дата", Format(zone1.ZoneDate, "dd-MMM-yyyy HH:mm"), ""))
                    zone1.Parameters.Add(New DictionaryClass("Время", zone1.ZoneHour, "ч"))
                    zone1.Parameters.Add(New DictionaryClass("Площадь", Format(zone1.ZoneAreaKM2, "N2"), "км2"))
                    zone1.Parameters.Add(New DictionaryClass("Площадь", Format(zone1.ZoneAreaGA, "N1"), "ГА"))
                    '   запрашиваем остальные поля
                    For Each par In Parameters
                        Try
                            ' The entry is built from the caption, the value rounded by MyFormat,
                            ' and the unit. If the field is missing, Null or not numeric, the
                            ' exception drops only that parameter for this zone.
                            Dim parameter As ITrioDictionary = New DictionaryClass(par.Value, MyFormat(esriFeature.Value(esriFeature.Fields.FindField(par.Key))), par.Unit)
                            zone1.Parameters.Add(parameter)
                        Catch ex As Exception
                        End Try
                    Next
                    '   готово
                    fire.Zones.Add(zone1)
                    ' indexIN changes only when a zone opens, so a skipped feature does not reset
                    ' the grouping.
                    indexIN = index
                Else
                    '   значит это состояние ее
                    If zone1 IsNot Nothing Then
                        ' A state row keeps only its shape, its State value and its area.
                        Dim shape As IZoneState = New ZoneStateClass
                        shape.Shape = esriFeature.Shape
                        shape.State = esriFeature.Value(esriFeature.Fields.FindField("State"))
                        shape.ZoneAreaM2 = esriFeature.Value(esriFeature.Fields.FindField("ZoneArea"))
                        zone1.StateShapes.Add(shape)
                    End If
                End If
NEXT_Feature:
                esriFeature = cur.NextFeature
            Loop
        Finally
            If esriFeature IsNot Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(esriFeature)
            If cur IsNot Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(cur)
        End Try
    End Sub

    '   расчет сводных 
    Private Sub ReadTotalProperty()
        ' For each fire with zones, the zone envelopes are merged and the earliest and latest
        ' ZoneDate are found. Zone 0 seeds all three values and is visited again in the loop
        ' without changing the result. Fires without zones keep their previous ZoneExtent and
        ' dates.
        For Each fire In Fires
            If fire.Zones.Count > 0 Then
                Dim env As IEnvelope = fire.Zones(0).Shape.Envelope
                Dim dateFirst As Date = fire.Zones(0).ZoneDate
                Dim dateLast As Date = fire.Zones(0).ZoneDate
                For Each zone In fire.Zones
                    env.Union(zone.Shape.Envelope)
                    If zone.ZoneDate < dateFirst Then dateFirst = zone.ZoneDate
                    If zone.ZoneDate > dateLast Then dateLast = zone.ZoneDate
                Next
                '   общий экстент
                fire.ZoneExtent = env
                fire.DateFirst = dateFirst
                fire.DateLast = dateLast
            End If
        Next
    End Sub

    '   округление числа для вывода
    Private Function MyFormat(ByVal v As Double) As Double
        ' The larger the value, the fewer decimals are kept: 12345.678 gives 12346, 123.456 gives
        ' 123.5, 54.3219 gives 54.32, and 0.123456 gives 0.1235. Limits are exclusive, so exactly
        ' 100 falls to the two-decimal branch, and zero and negative values keep four decimals.
        If v > 10000 Then
            Return Math.Round(v, 0)
        ElseIf v > 100 Then
            Return Math.Round(v, 1)
        ElseIf v > 10 Then
            Return Math.Round(v, 2)
        ElseIf v > 1 Then
            Return Math.Round(v, 3)
        Else
            Return Math.Round(v, 4)
        End If
    End Function

#End Region

End Class
