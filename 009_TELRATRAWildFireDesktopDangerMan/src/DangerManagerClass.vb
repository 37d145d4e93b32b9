' Finds which features of the chosen map layers fall in or near forecast fire zones and gathers
' them into a danger result. MasterCalculate first runs a wizard dialog that picks the object
' layers, the zone layer, whether to search beyond each zone and how far; those search options are
' loaded from and saved to a per-user settings file. Calculate then walks every zone, queries each
' chosen layer with the zone or its buffer, and records each feature once by layer index and OID.
' The first hit builds the record; later hits from other zones only refine it, keeping the zone
' that burns the object or lies nearest. The wizard must run before Calculate, which reads all its
' inputs from the dialog.
Imports TELRATRA.WildFire.Desktop.Interface
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.esriSystem
Imports TELRATRA.WildFire.Desktop.Data
Public Class DangerManagerClass
    Implements IDangerManager
    ''' <summary>
    ''' Full path of the settings file, fixed once by the constructor; every load and save of wizard
    ''' options goes through it.
    ''' </summary>
    Private fileSetting As String
    ''' <summary>
    ''' Created on the first wizard run and reused afterwards, so its option values carry over from
    ''' one run to the next without rereading the file.
    ''' </summary>
    Private diaDanger As DialogDanger

    Public Sub New()
        ' Runs first so the settings folder exists before the wizard reads or writes options.
        VerifyCatalog()
    End Sub
    Private Sub VerifyCatalog()
        Dim pathWildFire As String
        Dim pathTemp As String
        pathTemp = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        pathWildFire = pathTemp & "\TELRATRA"
        ' CreateDirectory leaves an existing folder as it is, so this step runs on every
        ' construction without error; the parent folder is made before the child.
        If System.IO.File.Exists(pathWildFire) = False Then
            System.IO.Directory.CreateDirectory(pathWildFire)
        End If
        pathWildFire = pathWildFire & "\WILDFIRE"
        If System.IO.File.Exists(pathWildFire) = False Then
            System.IO.Directory.CreateDirectory(pathWildFire)
        End If
        ' The settings file is WildFire.user under the user's application data, in
        ' TELRATRA\WILDFIRE.
        Me.fileSetting = pathWildFire & "\" & "WildFire.user"
    End Sub

#Region "Public Function - MasterCalculate"
    ''' <summary>
    ''' Returns Nothing when the wizard stops early or is cancelled, so callers must read a missing
    ''' result as no calculation rather than an empty one.
    ''' </summary>
    Public Function MasterCalculate(ByVal GIS As IGIS, ByVal Indicator As IIndicator, ByVal fr As IFireResult) As IDangerResult Implements IDangerManager.MasterCalculate
        Dim results As IDangerResult = Nothing

        If MasterCalculateWizard(GIS, fr) = False Then Return results

        ' Only reached after OK, so the dialog's selected layers and search options are set when
        ' Calculate reads them.
        results = Calculate(Indicator)

        Return results
    End Function
#End Region

#Region "Create Results"
    Private Function MasterCalculateWizard(ByVal GIS As IGIS, ByVal fr As IFireResult) As Boolean
        Dim bTrue As Boolean = False

        ' Options are read from the file only when the dialog is first built; later runs keep
        ' whatever the dialog held after the previous run.
        If diaDanger Is Nothing Then
            diaDanger = New DialogDanger
            MasterLoadBefore()
        End If

        ' Layer lists are refreshed from the map on every run, so layers added since the last run
        ' are offered.
        diaDanger.Objects = GIS.DefineLayers(True, True, True, False)
        diaDanger.Results = GIS.DefineForecastLayers
        ' If the dialog refuses to start, the method leaves before showing it and before
        ' MasterLoadAfter, so the settings file is not rewritten.
        If diaDanger.Start(fr, GIS) = False Then Return bTrue

        If diaDanger.ShowDialog = Windows.Forms.DialogResult.OK Then
            bTrue = True
        End If

        ' Runs after OK and after cancel alike, so options changed in a cancelled dialog are still
        ' saved.
        MasterLoadAfter()
        Return bTrue
    End Function

    Private Sub MasterLoadBefore()
        Dim item As ClassINI = New ClassINI(Me.fileSetting)
        ' Section and key names must match those in MasterLoadAfter; with nothing stored the
        ' search stays inside zones and the distance is 10000.
        diaDanger.FindOut = item.ReadBooleanKeyValue("WildFire_DangerWizard", "FindOut", False)
        diaDanger.FindDistance = item.ReadNumberKeyValue("WildFire_DangerWizard", "FindDistance", 10000)

        item = Nothing
    End Sub

    Private Sub MasterLoadAfter()
        Dim item As ClassINI = New ClassINI(Me.fileSetting)
        item.WriteBooleanKeyValue("WildFire_DangerWizard", "FindOut", diaDanger.FindOut)
        item.WriteNumberKeyValue("WildFire_DangerWizard", "FindDistance", diaDanger.FindDistance)
        item = Nothing
    End Sub

    Private Function Calculate(ByVal Indicator As IIndicator) As IDangerResult
        Dim results As IDangerResult = Nothing
        ' Object layers go into the result in the order of SelectedObjects, so the index k used
        ' below also points at the same layer in dr.Layers.
        Dim dr As IDangerResult = New TELRATRA.WildFire.Desktop.DangerResult.DangerResultClass
        dr.Layers.AddRange(diaDanger.SelectedObjects)

        Dim feaZone As IFeature
        Dim feaObj As IFeature
        Dim obj As IFireObject
        Dim layerZone As IFeatureLayer = diaDanger.SelectedResult
        Dim layerObjs As List(Of IFeatureLayer) = diaDanger.SelectedObjects
        Dim sFiter As ISpatialFilter = Nothing
        Dim cursorObj As IFeatureCursor = Nothing
        Dim cursorZone As IFeatureCursor = Nothing

        feaZone = Nothing
        feaObj = Nothing
        Try
            sFiter = New SpatialFilterClass
            sFiter.GeometryField = "SHAPE"
            sFiter.SpatialRel = esriSpatialRelEnum.esriSpatialRelIntersects
            ' Object geometries come back in the zone layer's spatial reference, so buffers,
            ' intersections and distances below compare shapes in one coordinate system.
            sFiter.OutputSpatialReference("SHAPE") = CType(layerZone.FeatureClass, IGeoDataset).SpatialReference

            ' No query filter, so every zone feature is visited; the indicator gets one step per
            ' zone, matching the FeatureCount passed to Prepare.
            cursorZone = layerZone.FeatureClass.Search(Nothing, False)
            feaZone = cursorZone.NextFeature
            Indicator.Prepare(layerZone.FeatureClass.FeatureCount(Nothing))
            Indicator.ShowMessage("Поиск объектов")
            Indicator.StartProcess()
            While feaZone Is Nothing = False

                If diaDanger.FindOut = True Then
                    ' The buffer distance is in the zone geometry's units: FindDistance 10000
                    ' finds objects up to 10000 units outside the zone boundary.
                    sFiter.Geometry = CType(feaZone.Shape, ITopologicalOperator).Buffer(diaDanger.FindDistance)
                Else
                    sFiter.Geometry = feaZone.Shape
                End If

                For k = 0 To layerObjs.Count - 1
                    Try
                        cursorObj = layerObjs.Item(k).FeatureClass.Search(sFiter, False)
                        feaObj = cursorObj.NextFeature
                        While feaObj Is Nothing = False
                            ' An object is keyed by layer index and OID together, since OIDs
                            ' repeat across layers. When zones overlap or buffers reach one
                            ' feature, the first zone creates the record and each later zone goes
                            ' to CalculateUpdateObject.
                            obj = dr.FindObject(k, feaObj.OID)
                            If obj Is Nothing Then
                                obj = CalculateNewObject(feaZone, feaObj, k, layerObjs.Item(k))
                                dr.Objects.Add(obj)
                            Else
                                CalculateUpdateObject(obj, feaZone, feaObj, k, layerObjs.Item(k))
                            End If
                            feaObj = cursorObj.NextFeature
                        End While
                    Finally
                        ' After a completed loop feaObj is already Nothing, so this release
                        ' matters when an exception leaves a feature in hand; the cursor is
                        ' released per layer so none stays open across zones.
                        If feaObj Is Nothing = False Then
                            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(feaObj)
                        End If

                        If cursorObj Is Nothing = False Then
                            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(cursorObj)
                        End If
                    End Try
                Next
                Indicator.StepIndicator()
                feaZone = cursorZone.NextFeature
            End While
            ' Not reached if an exception escapes; the Finally still releases the zone cursor, the
            ' current zone and the filter, and the exception passes on to the caller.
            Indicator.StopProcess()
        Finally
            If feaZone Is Nothing = False Then
                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(feaZone)
            End If

            If cursorZone Is Nothing = False Then
                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(cursorZone)
            End If

            If sFiter Is Nothing = False Then
                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(sFiter)
            End If
        End Try
        results = dr
        Return results
    End Function

    Private Function CalculateNewObject(ByVal feaZone As IFeature, ByVal feaObj As IFeature, ByVal indexLayer As Integer, ByVal flObject As IFeatureLayer) As IFireObject
        Dim result As IFireObject = New FireObjectClass
        result.ObjectOID = feaObj.OID
        result.LayerIndex = indexLayer
        result.LayerName = flObject.Name
        ' Shapes are cloned so the record keeps its own geometry after the features and cursors
        ' are released.
        result.ShapeObj = CType(CType(feaObj.Shape, IClone).Clone, IGeometry)
        result.ShapeZone = CType(CType(feaZone.Shape, IClone).Clone, IPolygon)
        Try
            ' FindField gives -1 when the display field is absent and reading that index throws,
            ' as does casting a null value; either way the name falls back to the default word.
            result.Name = CType(feaObj.Value(feaObj.Fields.FindField(flObject.DisplayField)), String)
        Catch ex As Exception
            result.Name = "объект"
        End Try

        result.ZoneOID = feaZone.OID
        ' DateZone and TotalHours must exist and hold values on the zone layer; unlike the name, a
        ' failure here is not caught and ends the whole calculation.
        result.ZoneDate = CType(feaZone.Value(feaZone.Fields.FindField("DateZone")), Date)
        result.ZoneHour = CType(feaZone.Value(feaZone.Fields.FindField("TotalHours")), Double)

        ' Lengths and areas are measured against the zone itself, not the search buffer: a road
        ' 5000 long with 1200 inside the zone gets ObjectLength 5000 and FireLength 1200, while
        ' one found only through the buffer gets FireLength 0. Points get neither value.
        If TypeOf feaObj.Shape Is IPolyline Then
            result.ObjectLength = CType(feaObj.Shape, IPolyline).Length
            Dim pline As IPolyline = CType(CType(feaObj.Shape, ITopologicalOperator).Intersect(CType(feaZone.Shape, IGeometry), esriGeometryDimension.esriGeometry1Dimension), IPolyline)
            result.FireLength = pline.Length
        End If
        If TypeOf feaObj.Shape Is IPolygon Then
            result.ObjectArea = CType(feaObj.Shape, IArea).Area
            Dim area1 As IArea = CType(CType(feaObj.Shape, ITopologicalOperator).Intersect(CType(feaZone.Shape, IGeometry), esriGeometryDimension.esriGeometry2Dimension), IArea)
            result.FireArea = area1.Area
        End If
        CalculateDefineInFireAndDistance(feaObj, feaZone, result)
        Return result
    End Function

    Private Sub CalculateUpdateObject(ByVal obj As IFireObject, ByVal feaZone As IFeature, ByVal feaObj As IFeature, ByVal indexLayer As Integer, ByVal flObject As IFeatureLayer)

        ' These defaults matter: in FindOut mode a shape that is neither point, line nor polygon
        ' leaves IsInFire False in the helper.
        Dim IsInFire As Boolean = False
        Dim Distance As Double = 0
        ' A burning object stays tied to its burning zone; ShapeZone, ZoneOID and the fire length
        ' and area are left as they are here.
        If obj.IsInFire Then
            CalculateDefineInFireAndDistance2(feaObj, feaZone, obj, IsInFire, Distance)
            If IsInFire Then
                ' Keeps the earliest arrival: a stored 12 hours against this burning zone's 6
                ' hours moves the date and hour to this zone.
                If obj.ZoneHour > feaZone.Value(feaZone.Fields.FindField("TotalHours")) Then
                    obj.ZoneDate = CType(feaZone.Value(feaZone.Fields.FindField("DateZone")), Date)
                    obj.ZoneHour = CType(feaZone.Value(feaZone.Fields.FindField("TotalHours")), Double)
                End If
            Else
                Exit Sub
            End If
        Else
            CalculateDefineInFireAndDistance2(feaObj, feaZone, obj, IsInFire, Distance)
            Dim dLength As Double = 0
            Dim dArea As Double = 0
            ' A zone that reaches a not-yet-burning object replaces the stored one whatever its
            ' hour.
            If IsInFire Then
                obj.ZoneDate = CType(feaZone.Value(feaZone.Fields.FindField("DateZone")), Date)
                obj.ZoneHour = CType(feaZone.Value(feaZone.Fields.FindField("TotalHours")), Double)
                obj.ShapeZone = CType(feaZone.Shape, IPolygon)
                obj.ZoneOID = feaZone.OID
                obj.IsInFire = IsInFire
                obj.Distance = 0
                obj.Azimut = 0
            Else
                ' Otherwise the nearer zone wins: stored distance 800 and this zone 300 away moves
                ' the record, azimuth included, to this zone; an equal distance keeps the earlier
                ' zone.
                If Distance < obj.Distance Then
                    obj.ZoneDate = CType(feaZone.Value(feaZone.Fields.FindField("DateZone")), Date)
                    obj.ZoneHour = CType(feaZone.Value(feaZone.Fields.FindField("TotalHours")), Double)
                    obj.ShapeZone = CType(feaZone.Shape, IPolygon)
                    obj.ZoneOID = feaZone.OID
                    obj.Distance = Distance
                    obj.Azimut = CalculateAzimut(feaObj.Shape, feaZone.Shape)
                End If
            End If
            ' Recomputed against the stored ShapeZone, which may have just changed, and kept only
            ' when larger, so in this branch FireLength and FireArea do not decrease.
            CalculateDefineInFireLengthArea(obj, dLength, dArea)
            If dLength > obj.FireLength Then obj.FireLength = dLength
            If dArea > obj.FireArea Then obj.FireArea = dArea
        End If
    End Sub
    Private Sub CalculateUpdateObject3(ByVal obj As IFireObject, ByVal feaZone As IFeature, ByVal feaObj As IFeature, ByVal indexLayer As Integer, ByVal flObject As IFeatureLayer)

        If obj.IsInFire Then
        Else
        End If
        If obj.ZoneHour < feaZone.Value(feaZone.Fields.FindField("TotalHours")) Then
            obj.ZoneDate = CType(feaZone.Value(feaZone.Fields.FindField("DateZone")), Date)
            obj.ZoneHour = CType(feaZone.Value(feaZone.Fields.FindField("TotalHours")), Double)
        End If
        If TypeOf feaObj.Shape Is IPolyline Then
            Dim pline As IPolyline = CType(CType(feaObj.Shape, ITopologicalOperator).Intersect(CType(feaZone.Shape, IGeometry), esriGeometryDimension.esriGeometry1Dimension), IPolyline)
            obj.FireLength = obj.FireLength + pline.Length
        End If
        If TypeOf feaObj.Shape Is IPolygon Then
            Dim area1 As IArea = CType(CType(feaObj.Shape, ITopologicalOperator).Intersect(CType(feaZone.Shape, IGeometry), esriGeometryDimension.esriGeometry2Dimension), IArea)
            obj.FireArea = obj.FireArea + area1.Area
        End If

        CalculateDefineInFireAndDistance(feaObj, feaZone, obj)

    End Sub
    Private Sub CalculateUpdateObject2(ByVal obj As IFireObject, ByVal feaZone As IFeature, ByVal feaObj As IFeature, ByVal indexLayer As Integer, ByVal flObject As IFeatureLayer)

        If obj.ZoneHour < feaZone.Value(feaZone.Fields.FindField("TotalHours")) Then
            If TypeOf feaObj.Shape Is IPolyline Then
                obj.ObjectLength = CType(feaObj.Shape, IPolyline).Length
                Dim pline As IPolyline = CType(CType(feaObj.Shape, ITopologicalOperator).Intersect(CType(feaZone.Shape, IGeometry), esriGeometryDimension.esriGeometry1Dimension), IPolyline)
                obj.FireLength = pline.Length
            End If
            If TypeOf feaObj.Shape Is IPolygon Then
                obj.ObjectArea = CType(feaObj.Shape, IArea).Area
                Dim area1 As IArea = CType(CType(feaObj.Shape, ITopologicalOperator).Intersect(CType(feaZone.Shape, IGeometry), esriGeometryDimension.esriGeometry2Dimension), IArea)
                obj.FireArea = area1.Area
            End If
            'Дистанция В области или Дистанвия до границы
            If diaDanger.FindOut Then
                obj.ZoneDate = CType(feaZone.Value(feaZone.Fields.FindField("DateZone")), Date)
                obj.ZoneHour = CType(feaZone.Value(feaZone.Fields.FindField("TotalHours")), Double)
                If CType(feaObj.Shape, IRelationalOperator).Crosses(CType(feaZone.Shape, IGeometry)) Then
                    obj.IsInFire = True
                    obj.Azimut = 0
                    obj.Distance = 0
                Else
                    obj.Distance = CType(feaObj.Shape, IProximityOperator).ReturnDistance(CType(feaZone.Shape, IGeometry))
                End If

            Else
                obj.IsInFire = True
                obj.Azimut = 0
                obj.Distance = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' With FindOut, points use Within, lines use Crosses and polygons use Overlaps against the
    ''' zone, or lie wholly inside it (a polygon also when it holds the whole zone). Anything not burning gets its gap to the zone in map units
    ''' and the direction to it.
    ''' </summary>
    Private Sub CalculateDefineInFireAndDistance(ByVal feaObj As IFeature, ByVal feaZone As IFeature, ByVal obj As IFireObject)
        ' With FindOut off the search used the bare zone, so each feature reaching here already
        ' intersects it and counts as burning.
        If diaDanger.FindOut Then
            ' Each test is a separate If, and a shape of another type leaves IsInFire unchanged. A
            ' point on the boundary or a line that only touches it fails these tests, so it is not
            ' burning yet gets Distance 0 below.
            If TypeOf feaObj.Shape Is IPoint Then obj.IsInFire = CType(feaObj.Shape, IRelationalOperator).Within(feaZone.Shape)
            If TypeOf feaObj.Shape Is IPolyline Then obj.IsInFire = CType(feaZone.Shape, IRelationalOperator).Crosses(feaObj.Shape) Or CType(feaZone.Shape, IRelationalOperator).Contains(feaObj.Shape)
            If TypeOf feaObj.Shape Is IPolygon Then obj.IsInFire = CType(feaZone.Shape, IRelationalOperator).Overlaps(feaObj.Shape) Or CType(feaZone.Shape, IRelationalOperator).Contains(feaObj.Shape) Or CType(feaZone.Shape, IRelationalOperator).Within(feaObj.Shape)
            ' Azimut is written only for objects not burning; a burning one keeps whatever value
            ' it already had.
            If obj.IsInFire Then
                obj.Distance = 0
            Else
                obj.Distance = CType(feaObj.Shape, IProximityOperator).ReturnDistance(feaZone.Shape)
                obj.Azimut = CalculateAzimut(feaObj.Shape, feaZone.Shape)
            End If

        Else
            obj.IsInFire = True
            obj.Distance = 0
        End If
    End Sub

    ''' <summary>
    ''' From the object's centre to the zone's, in degrees from east counter-clockwise, as AzimutLabel reads it.
    ''' </summary>
    Private Function CalculateAzimut(ByVal shpObj As IGeometry, ByVal shpZone As IGeometry) As Double
        ' Each min plus max sum is twice a centre coordinate, and the factor 2 cancels in Atan2.
        ' Object centred at (0,0) and zone at (100,100) gives Atan2(200,200), 45; results run from
        ' -180 to 180, and equal centres give 0.
        Dim o As IEnvelope = shpObj.Envelope
        Dim z As IEnvelope = shpZone.Envelope
        Return Math.Atan2(z.YMin + z.YMax - o.YMin - o.YMax, z.XMin + z.XMax - o.XMin - o.XMax) * 180 / Math.PI
    End Function

    Private Sub CalculateDefineInFireLengthArea(ByVal obj As IFireObject, ByRef dLength As Double, ByRef dArea As Double)
        ' Outputs are zeroed first, so points and other shapes report 0 for both.
        dLength = 0
        dArea = 0
        If TypeOf obj.ShapeObj Is IPolyline Then
            Dim pline As IPolyline = CType(CType(obj.ShapeObj, ITopologicalOperator).Intersect(obj.ShapeZone, esriGeometryDimension.esriGeometry1Dimension), IPolyline)
            dLength = pline.Length
        End If
        If TypeOf obj.ShapeObj Is IPolygon Then
            Dim area1 As IArea = CType(CType(obj.ShapeObj, ITopologicalOperator).Intersect(obj.ShapeZone, esriGeometryDimension.esriGeometry2Dimension), IArea)
            dArea = area1.Area
        End If
    End Sub

    ''' <summary>
    ''' Same tests as CalculateDefineInFireAndDistance, but results go to the ByRef outputs and no
    ''' azimuth is computed, so CalculateUpdateObject can compare this zone with the stored one
    ''' before touching the record.
    ''' </summary>
    Private Sub CalculateDefineInFireAndDistance2(ByVal feaObj As IFeature, ByVal feaZone As IFeature, ByVal obj As IFireObject, ByRef IsInFire As Boolean, ByRef Distance As Double)
        If diaDanger.FindOut Then
            If TypeOf feaObj.Shape Is IPoint Then IsInFire = CType(feaObj.Shape, IRelationalOperator).Within(feaZone.Shape)
            If TypeOf feaObj.Shape Is IPolyline Then IsInFire = CType(feaZone.Shape, IRelationalOperator).Crosses(feaObj.Shape) Or CType(feaZone.Shape, IRelationalOperator).Contains(feaObj.Shape)
            If TypeOf feaObj.Shape Is IPolygon Then IsInFire = CType(feaZone.Shape, IRelationalOperator).Overlaps(feaObj.Shape) Or CType(feaZone.Shape, IRelationalOperator).Contains(feaObj.Shape) Or CType(feaZone.Shape, IRelationalOperator).Within(feaObj.Shape)
            If IsInFire Then
                Distance = 0
            Else
                Distance = CType(feaObj.Shape, IProximityOperator).ReturnDistance(feaZone.Shape)
            End If
        Else
            IsInFire = True
            Distance = 0
        End If
    End Sub
#End Region

End Class
