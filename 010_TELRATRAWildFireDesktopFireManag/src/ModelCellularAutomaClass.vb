' Implements a cellular-automaton fire-spread model on top of ModelFire, with its five tuning
' values held in two parameter sets. The configuration methods move these values between a lazily
' created dialog, an INI file and the two sets; edits to the defaults also reset the operating
' set. ModelCalculate takes each fire in turn and turns its shape into a start polygon. It lays a
' square grid around that polygon and fills relief, fuel, threshold and initial-heat arrays for a
' MethodicCellularAutomaClass instance. It then steps the automaton, capturing burning and burned
' cells as polygons before every step, and finally writes all captured zones as features into
' fcZone.
Imports TELRATRA.WildFire.Desktop.Data
Imports TELRATRA.WildFire.Desktop.Interface
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.DataSourcesRaster
Imports ESRI.ArcGIS.Geodatabase

Public Class ModelCellularAutomaClass
    Inherits ModelFire
    ''' <summary>
    ''' Values used by calculation, the description text and the dialog's normal setup;
    ''' ModelSetupAfterDefault and ModelLoadSetting overwrite them with the defaults.
    ''' </summary>
    Public OperateParameter As SSettingCellularAutoma
    ''' <summary>
    ''' Values persisted by ModelLoadSetting/ModelSaveSetting; seeded in ModelNew with heat 0.12,
    ''' burn 12, speed 1, fuel 16 and cell size 20.
    ''' </summary>
    Public DefaultParameter As SSettingCellularAutoma
    ''' <summary>
    ''' Created once by ModelDialogInit; the ModelSetup* methods assume it already exists.
    ''' </summary>
    Private diaSetup As DialogCellularAutoma

    ''' <summary>
    ''' Sets the model's display metadata and capability flags, then seeds the defaults and copies
    ''' them into the operating set so a fresh model calculates with the defaults.
    ''' </summary>
    Protected Overrides Sub ModelNew()
        Me.modelName = "Модель клеточных автоматов"
        Me.modelFullName = "Модель развития верховых и низовых пожаров"
        Me.modelDocument = "Научные исследования по созданию моделей развития мелкомасштабных пожаров. Миланский технический университет, 2002"
        Me.modelCanMeteoChange = True
        Me.modelCanCalculateTogether = True
        Me.modelIsParameterExist = True
        Me.modelIsUseRelief = True

        Me.DefaultParameter.HeatThreshold = 0.12
        Me.DefaultParameter.BurnThreshold = 12.0
        Me.DefaultParameter.BurnSpeed = 1.0
        Me.DefaultParameter.Fuel = 16.0
        Me.DefaultParameter.CellSize = 20.0
        Me.OperateParameter = Me.DefaultParameter
    End Sub
    ''' <summary>
    ''' Builds multi-line text from the document reference followed by one line per operating
    ''' parameter; the last line has no trailing line break.
    ''' </summary>
    Protected Overrides Function ModelDescription() As String
        Dim desc As String
        desc = "НОРМАТИВНЫЙ ДОКУМЕНТ" & vbCrLf
        desc = desc & Me.Document & vbCrLf & vbCrLf
        desc = desc & "ПАРАМЕТРЫ МОДЕЛИ" & vbCrLf
        desc = desc & "Порог нагревания: " & Me.OperateParameter.HeatThreshold.ToString & vbCrLf
        desc = desc & "Порог горения: " & Me.OperateParameter.BurnThreshold.ToString & vbCrLf
        desc = desc & "Скорость горения: " & Me.OperateParameter.BurnSpeed.ToString & vbCrLf
        desc = desc & "Запас топлива: " & Me.OperateParameter.Fuel.ToString & vbCrLf
        desc = desc & "Размер клетки: " & Me.OperateParameter.CellSize.ToString
        Return desc
    End Function
    Protected Overrides Function ModelNumber() As Integer
        Return 3
    End Function
#Region "Config"
    ''' <summary>
    ''' Creating the dialog only when absent means later setup calls reuse the same dialog and keep
    ''' its controls.
    ''' </summary>
    Protected Overrides Sub ModelDialogInit()
        If Me.diaSetup Is Nothing Then
            Me.diaSetup = New DialogCellularAutoma()
        End If
    End Sub
    ''' <summary>
    ''' True only when the user confirms with OK; the Before/After methods around this call do the
    ''' actual value transfer.
    ''' </summary>
    Protected Overrides Function ModelSetupOK() As Boolean
        Return (Me.diaSetup.ShowDialog() = Windows.Forms.DialogResult.OK)
    End Function
    ''' <summary>
    ''' Loads the operating values into the dialog controls before it is shown;
    ''' ModelSetupAfterOperate reads them back in the same field order.
    ''' </summary>
    Protected Overrides Sub ModelSetupBeforeOperate()
        Me.diaSetup.seHeatThreshold.Value = Me.OperateParameter.HeatThreshold
        Me.diaSetup.seBurnThreshold.Value = Me.OperateParameter.BurnThreshold
        Me.diaSetup.seBurnSpeed.Value = Me.OperateParameter.BurnSpeed
        Me.diaSetup.seFuel.Value = Me.OperateParameter.Fuel
        Me.diaSetup.seCellSize.Value = Me.OperateParameter.CellSize
    End Sub
    Protected Overrides Sub ModelSetupAfterOperate()
        Me.OperateParameter.HeatThreshold = Me.diaSetup.seHeatThreshold.Value
        Me.OperateParameter.BurnThreshold = Me.diaSetup.seBurnThreshold.Value
        Me.OperateParameter.BurnSpeed = Me.diaSetup.seBurnSpeed.Value
        Me.OperateParameter.Fuel = Me.diaSetup.seFuel.Value
        Me.OperateParameter.CellSize = Me.diaSetup.seCellSize.Value
    End Sub
    ''' <summary>
    ''' Loads the default values into the dialog, mirroring ModelSetupBeforeOperate.
    ''' </summary>
    Protected Overrides Sub ModelSetupBeforeDefault()
        Me.diaSetup.seHeatThreshold.Value = Me.DefaultParameter.HeatThreshold
        Me.diaSetup.seBurnThreshold.Value = Me.DefaultParameter.BurnThreshold
        Me.diaSetup.seBurnSpeed.Value = Me.DefaultParameter.BurnSpeed
        Me.diaSetup.seFuel.Value = Me.DefaultParameter.Fuel
        Me.diaSetup.seCellSize.Value = Me.DefaultParameter.CellSize
    End Sub
    Protected Overrides Sub ModelSetupAfterDefault()
        Me.DefaultParameter.HeatThreshold = Me.diaSetup.seHeatThreshold.Value
        Me.DefaultParameter.BurnThreshold = Me.diaSetup.seBurnThreshold.Value
        Me.DefaultParameter.BurnSpeed = Me.diaSetup.seBurnSpeed.Value
        Me.DefaultParameter.Fuel = Me.diaSetup.seFuel.Value
        Me.DefaultParameter.CellSize = Me.diaSetup.seCellSize.Value
        ' Saving new defaults also replaces the operating values, so a calculation run right after
        ' uses them.
        Me.OperateParameter = Me.DefaultParameter
    End Sub
    ''' <summary>
    ''' Each key in section "Parameter" falls back to the current default when absent, so a partial
    ''' file changes only the keys it contains; the operating values are then reset to the loaded
    ''' defaults.
    ''' </summary>
    Protected Overrides Function ModelLoadSetting(ByVal filename As String) As Boolean
        Dim Res As Boolean = False
        Dim iniFile As New ClassINI(filename)
        With Me.DefaultParameter
            .HeatThreshold = iniFile.ReadNumberKeyValue("Parameter", "HeatThreshold", .HeatThreshold)
            .BurnThreshold = iniFile.ReadNumberKeyValue("Parameter", "BurnThreshold", .BurnThreshold)
            .BurnSpeed = iniFile.ReadNumberKeyValue("Parameter", "BurnSpeed", .BurnSpeed)
            .Fuel = iniFile.ReadNumberKeyValue("Parameter", "Fuel", .Fuel)
            .CellSize = iniFile.ReadNumberKeyValue("Parameter", "CellSize", .CellSize)
        End With
        Me.OperateParameter = Me.DefaultParameter
        iniFile = Nothing
        ' The result is True on every path that reaches here; any error from ClassINI would
        ' propagate instead of returning False.
        Res = True
        Return Res
    End Function
    ''' <summary>
    ''' Writes only the defaults, not the operating values, using the same section and key names
    ''' that ModelLoadSetting reads.
    ''' </summary>
    Protected Overrides Function ModelSaveSetting(ByVal filename As String) As Boolean
        Dim Res As Boolean = False
        Dim iniFile As New ClassINI(filename)
        With Me.DefaultParameter
            iniFile.WriteNumberKeyValue("Parameter", "HeatThreshold", .HeatThreshold)
            iniFile.WriteNumberKeyValue("Parameter", "BurnThreshold", .BurnThreshold)
            iniFile.WriteNumberKeyValue("Parameter", "BurnSpeed", .BurnSpeed)
            iniFile.WriteNumberKeyValue("Parameter", "Fuel", .Fuel)
            iniFile.WriteNumberKeyValue("Parameter", "CellSize", .CellSize)
        End With
        iniFile = Nothing
        Res = True
        Return Res
    End Function
#End Region
#Region "Calculate"
    Protected Overrides Function ModelIsReady() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Runs the automaton once per fire; fires whose start polygon cannot be built are skipped, and
    ''' the zones of every processed fire go into the same zone feature class.
    ''' </summary>
    Protected Overrides Function ModelCalculate(ByVal AddState As Boolean, ByVal Indicator As IIndicator) As TELRATRA.WildFire.Desktop.Interface.IFireResult
        Dim FireResult As IFireResult = Nothing


        Me.Calculate_AddField()
        Me.Calculate_SaveParameters()
        Dim indexCell As Integer
        Dim pThreshold(,) As FireNodeParameter
        Dim ZoneCellularColl As New List(Of S_ZoneCellular)
        Dim Xmin, Ymin As Double
        Dim pFirePolygon As IPolygon
        Dim pVegetation(,) As Double
        Dim pFirePoly(,) As Double
        Dim pRelief(,) As Double
        '
        For Each fire As IFire In MyBase.Fires
            ' The zone list is reused across fires, so clearing it here restarts zone indexes at 1
            ' for each fire.
            ZoneCellularColl.Clear()
            pFirePolygon = Me.Calculate_DefineFirePolygon(fire)
            If pFirePolygon Is Nothing Then
                Continue For
            End If
            ' Records the fire in the model's saved data before its grid is built.
            Me.ModelSave_Fire(fire)

            ' Init grid
            Me.Calculate_DefineGrid(pFirePolygon, fire, Me.OperateParameter.CellSize, Xmin, Ymin, indexCell)
            Dim model As New MethodicCellularAutomaClass
            model.RatioAlfa = 1.0
            model.RatioBetta = 1.0
            ' The grid is square, indexCell cells per side, with its lower-left corner at (Xmin,
            ' Ymin).
            model.InitGrid(Xmin, Ymin, indexCell, indexCell, Me.OperateParameter.CellSize)
            ' Relief
            Indicator.ShowMessage("Подготовка данных ЦМР")
            ' Without a relief raster the terrain is flat at a constant 100 everywhere.
            If Not Me.Relief Is Nothing Then
                pRelief = Me.Calculate_ReliefDefine(Xmin, Ymin, Me.OperateParameter.CellSize, indexCell, Indicator)
            Else
                pRelief = Me.Calculate_ReliefConst(indexCell, Indicator)
            End If
            model.SetRelief(pRelief)
            ' Vegetation
            Indicator.ShowMessage("Подготовка данных растительности")
            ' Without a vegetation layer every cell gets the operating Fuel value; with one, only
            ' cells inside a vegetation polygon do.
            If Not Me.Vegetation Is Nothing Then
                pVegetation = Me.Calculate_VegetationDefine(Xmin, Ymin, Me.OperateParameter.CellSize, indexCell, Indicator)
            Else
                pVegetation = Me.Calculate_VegetationConst(indexCell, Indicator)
            End If
            model.SetVegetation(pVegetation, 1)
            ' Thresholds are uniform over the grid, taken from the operating parameters.
            pThreshold = Me.Calculate_ThresholdConst(indexCell, Indicator)
            model.SetThreshold(pThreshold)
            ' Fire
            pFirePoly = Me.Calculate_FireDefine(Xmin, Ymin, Me.OperateParameter.CellSize, indexCell, pFirePolygon, Indicator)
            model.SetHeat(pFirePoly, 1)


            ' Calculate
            Dim currentTime As New TimeSpan(0)
            Dim SaveDate As TimeSpan
            ' Period mode runs from 0 to Period inclusive; for example Period 24 h with StepSave 1
            ' h gives 25 snapshots at 0, 1, …, 24 h, while the indicator is prepared for 24 steps.
            If Timing.IsPeriod Then
                Indicator.Prepare(Timing.Period.TotalHours / Timing.StepSave.TotalHours)
                Do While currentTime <= Timing.Period
                    ' The snapshot is taken before advancing, so the first zone records the
                    ' initial state at time 0 and the last advance is never captured.
                    Me.Calculate_NewZone(AddState, ZoneCellularColl, model, currentTime, fire, pFirePolygon.SpatialReference)
                    model.Calculate(currentTime, Timing.StepSave, Timing.StepCalculate, False, fire.Meteos, fire.FireDate, fire.IsMeteoSmooth)
                    currentTime = currentTime + Timing.StepSave
                    Indicator.StepIndicator()
                Loop
            Else
                ' Stop-date mode: the progress count is based on the time from ignition to
                ' StopDate, capped at StopDateMaxHour.
                SaveDate = Timing.StopDate - fire.FireDate
                If SaveDate.TotalHours > Timing.StopDateMaxHour.TotalHours Then
                    SaveDate = Timing.StopDateMaxHour
                End If
                Indicator.Prepare(SaveDate.TotalHours / Timing.StepSave.TotalHours)
                ' The loop ends either at StopDateMaxHour or once ignition time plus elapsed time
                ' passes StopDate, whichever comes first.
                Do While currentTime < Timing.StopDateMaxHour
                    Me.Calculate_NewZone(AddState, ZoneCellularColl, model, currentTime, fire, pFirePolygon.SpatialReference)
                    model.Calculate(currentTime, Timing.StepSave, Timing.StepCalculate, False, fire.Meteos, fire.FireDate, fire.IsMeteoSmooth)
                    currentTime = currentTime + Timing.StepSave
                    Indicator.StepIndicator()
                    If fire.FireDate.Add(currentTime) > Timing.StopDate Then
                        Exit Do
                    End If
                Loop
            End If

            ' save zone
            Indicator.StopProcess()
            ' The indicator is restarted with the zone count, so this phase shows separate
            ' progress from the simulation.
            Indicator.Prepare(ZoneCellularColl.Count)
            For Each zone As S_ZoneCellular In ZoneCellularColl
                Me.Calculate_SaveZone(zone, fire)
                Indicator.StepIndicator()
            Next
            Indicator.StopProcess()
        Next

        'Fire
        Me.ModelSave_Data("Дата/время окончания расчета", Now.ToString)
        FireResult = Me.Model_GetNewResult
        Return FireResult
    End Function
    Private Sub Calculate_AddField()
    End Sub
    Private Sub Calculate_SaveParameters()

    End Sub
    ''' <summary>
    ''' Polygons are used as given; points and polylines are buffered into a polygon whose area
    ''' approximates FireArea. Shapes in a geographic coordinate system are first projected to
    ''' SRWGS, which changes the fire's own shape object in place.
    ''' </summary>
    Private Function Calculate_DefineFirePolygon(ByVal fire As IFire) As IPolygon
        Dim FirePolygon As IPolygon = Nothing
        ' Define FireRadius
        If TypeOf fire.Shape Is IPolygon Then
            FirePolygon = DirectCast(fire.Shape, IPolygon)
            If TypeOf FirePolygon.SpatialReference Is IGeographicCoordinateSystem Then
                FirePolygon.Project(Me.SRWGS)
            End If
        Else
            Dim ptr As IGeometry = fire.Shape
            If TypeOf ptr.SpatialReference Is IGeographicCoordinateSystem Then
                ptr.Project(Me.SRWGS)
            End If

            Dim FireRadius As Double
            ' Define Fire Radius with circle area
            If TypeOf ptr Is IPoint Then
                ' Radius of a circle with area FireArea; for example an area of 31,416 gives a
                ' radius of about 100.
                FireRadius = Math.Sqrt(fire.FireArea / Math.PI)
            Else
                ' A strip of half-width r along a line of length L covers about 2·r·L, so r = area
                ' / (2·L); for example area 10,000 and length 500 give 10. Buffer end caps add a
                ' little area beyond this.
                FireRadius = fire.FireArea / (2 * DirectCast(fire.Shape, IPolyline).Length)
            End If
            FirePolygon = DirectCast(DirectCast(ptr, ITopologicalOperator).Buffer(FireRadius), IPolygon)
        End If

        Return FirePolygon
    End Function

    ''' <summary>
    ''' Sizes the grid from the simulated duration: it assumes spread of at most 1000 units per
    ''' hour, capped at 72 hours, and centres the square on the fire polygon's centroid.
    ''' </summary>
    Private Sub Calculate_DefineGrid(ByVal poly As IPolygon, ByVal fire As IFire, ByVal CellSize As Double, ByRef Xmin As Double, ByRef Ymin As Double, ByRef Cnt As Integer)
        Dim CalculateHours As Double
        If Timing.IsPeriod Then
            CalculateHours = Timing.Period.TotalHours
        Else
            CalculateHours = (Timing.StopDate - fire.FireDate).TotalHours
        End If
        If CalculateHours > 72.0 Then CalculateHours = 72.0
        ' For example a 10-hour run gives radius 10,000. A 100-hour run is capped to 72 hours and
        ' gives 72,000.
        Dim FireRadius As Double = 1.0 * CalculateHours * 1000.0

        ' Side length over cell size, for example 20,000 / 20 = 1000 cells. Assigning the Double
        ' to the Integer rounds to the nearest whole number.
        Cnt = (FireRadius * 2.0) / Me.OperateParameter.CellSize
        Dim ptr As IPoint = DirectCast(poly, IArea).Centroid
        Xmin = ptr.X - FireRadius
        Ymin = ptr.Y - FireRadius
    End Sub
    ''' <summary>
    ''' Computes the same capped 1000-per-hour radius as Calculate_DefineGrid, but only returns it.
    ''' </summary>
    Private Function Calculate_DefineMaxRadius(ByVal fire As IFire) As Double
        Dim CalculateHours As Double
        If Timing.IsPeriod Then
            CalculateHours = Timing.Period.TotalHours
        Else
            CalculateHours = (Timing.StopDate - fire.FireDate).TotalHours
        End If
        If CalculateHours > 72.0 Then CalculateHours = 72.0
        Return 1.0 * CalculateHours * 1000.0
    End Function

#Region "Assign Parameter"

    ''' <summary>
    ''' VB array bounds give cnt+1 entries per side, and only indexes 0 to cnt-1 are filled. The
    ''' last row and column therefore keep the default 0, as in the other grid builders here.
    ''' </summary>
    Private Function Calculate_ReliefConst(ByVal cnt As Integer, ByVal Indicator As TELRATRA.WildFire.Desktop.Interface.IIndicator) As Double(,)
        Dim ret(cnt, cnt) As Double
        Dim X, Y As Integer
        Indicator.Prepare(cnt)
        For X = 0 To cnt - 1
            For Y = 0 To cnt - 1
                ret(X, Y) = 100.0
            Next
            Indicator.StepIndicator()
        Next
        Indicator.StopProcess()
        Return ret
    End Function
    ''' <summary>
    ''' Samples band 0 of the relief raster at each cell's lower-left corner (Xmin + X·cellSize,
    ''' Ymin + Y·cellSize), not its centre. The X index follows map X and the Y index follows map Y.
    ''' </summary>
    Private Function Calculate_ReliefDefine(ByVal Xmin As Double, ByVal Ymin As Double, ByVal cellSize As Double, ByVal Cnt As Integer, ByVal Indicator As TELRATRA.WildFire.Desktop.Interface.IIndicator) As Double(,)
        Dim ret(Cnt, Cnt) As Double
        Dim X, Y, columnPos, rowPos As Integer
        Dim raster2 As IRaster2 = Me.Relief
        Dim i As Double = Xmin
        X = 0
        Indicator.Prepare(Cnt)
        Do While X < Cnt
            Dim j As Double = Ymin
            Y = 0
            Do While Y < Cnt

                ' Any failure in mapping or reading a pixel, for example a point outside the
                ' raster, leaves that cell's elevation at 0 instead of stopping the run.
                Try
                    raster2.MapToPixel(i, j, columnPos, rowPos)
                    ret(X, Y) = CDbl(raster2.GetPixelValue(0, columnPos, rowPos))
                Catch ex As Exception
                    ret(X, Y) = 0.0
                End Try
                j = j + cellSize
                Y = Y + 1
            Loop
            i = i + cellSize
            X = X + 1
            Indicator.StepIndicator()
        Loop
        Indicator.StopProcess()
        Return ret
    End Function
    Private Function Calculate_VegetationConst(ByVal Cnt As Integer, ByVal Indicator As TELRATRA.WildFire.Desktop.Interface.IIndicator) As Double(,)
        Dim ret(Cnt, Cnt) As Double
        Dim X, Y As Integer
        Indicator.Prepare(Cnt)
        For X = 0 To Cnt - 1
            For Y = 0 To Cnt - 1
                ret(X, Y) = Me.OperateParameter.Fuel
            Next
            Indicator.StepIndicator()
        Next

        Indicator.StopProcess()
        Return ret
    End Function
    ''' <summary>
    ''' Fetches every vegetation feature intersecting the whole grid extent in one query and keeps
    ''' the polygons in memory. It then tests each cell's lower-left corner against them, giving
    ''' Fuel inside any polygon and 0 elsewhere.
    ''' </summary>
    Private Function Calculate_VegetationDefine(ByVal Xmin As Double, ByVal Ymin As Double, ByVal cellSize As Double, ByVal Cnt As Integer, ByVal Indicator As TELRATRA.WildFire.Desktop.Interface.IIndicator) As Double(,)
        Dim pFeatureCursor As IFeatureCursor
        Dim ptrCurr As IPointCollection
        Dim pFeature As IFeature
        Dim pSpatialFilter As ISpatialFilter
        Dim X, Y As Integer

        Dim ret(Cnt, Cnt) As Double
        Dim srInput As ISpatialReference
        srInput = DirectCast(Me.Vegetation, IGeoDataset).SpatialReference
        ' The query rectangle spans Cnt·cellSize on each side, from (Xmin, Ymin), and is built in
        ' the vegetation layer's spatial reference.
        ptrCurr = DirectCast(Me.GetSquarePolygon2(Xmin, Ymin, cellSize, Cnt, srInput), IPointCollection)
        pSpatialFilter = Nothing
        pFeatureCursor = Nothing
        pFeature = Nothing
        Try
            pSpatialFilter = New SpatialFilter
            pSpatialFilter.Geometry = ptrCurr
            pSpatialFilter.GeometryField = "SHAPE"
            pSpatialFilter.SpatialRel = esriSpatialRelEnum.esriSpatialRelIntersects
            ' The False argument asks for a non-recycling cursor, so each returned feature's shape
            ' stays valid after NextFeature moves on.
            pFeatureCursor = Me.Vegetation.Search(pSpatialFilter, False)

            pFeature = pFeatureCursor.NextFeature
            Dim Polys As New List(Of IPolygon)
            Do While Not pFeature Is Nothing
                Polys.Add(DirectCast(pFeature.Shape, IPolygon))
                pFeature = pFeatureCursor.NextFeature
            Loop


            Dim ptrPoint As IPoint = New Point
            ptrPoint.SpatialReference = srInput

            Indicator.Prepare(Cnt)
            For X = 0 To Cnt - 1
                ptrPoint.X = Xmin + X * cellSize
                For Y = 0 To Cnt - 1
                    ' Errors in a containment test are ignored, leaving the cell with no fuel.
                    Try
                        ptrPoint.Y = Ymin + Y * cellSize
                        ret(X, Y) = 0.0
                        For Each Pol As IPolygon In Polys
                            If DirectCast(Pol, IRelationalOperator).Contains(ptrPoint) Then
                                ret(X, Y) = Me.OperateParameter.Fuel
                                ' Any single containing polygon is enough, so overlapping polygons
                                ' do not add fuel.
                                Exit For
                            End If
                        Next
                    Catch ex As Exception

                    End Try
                Next
                Indicator.StepIndicator()
            Next

            Indicator.StopProcess()
        Finally
            If Not pFeature Is Nothing Then Runtime.InteropServices.Marshal.FinalReleaseComObject(pFeature)
            If Not pFeatureCursor Is Nothing Then Runtime.InteropServices.Marshal.FinalReleaseComObject(pFeatureCursor)
            If Not pSpatialFilter Is Nothing Then Runtime.InteropServices.Marshal.FinalReleaseComObject(pSpatialFilter)
        End Try
        Return ret
    End Function
    Private Function Calculate_ThresholdConst(ByVal Cnt As Integer, ByVal Indicator As TELRATRA.WildFire.Desktop.Interface.IIndicator) As FireNodeParameter(,)
        Dim ret(Cnt, Cnt) As FireNodeParameter
        Dim X, Y As Integer
        Indicator.Prepare(Cnt)
        For X = 0 To Cnt - 1
            For Y = 0 To Cnt - 1
                ' Each cell gets its own FireNodeParameter filled with the operating speed and
                ' thresholds.
                Dim pThreshold As New FireNodeParameter
                pThreshold.SpeedBurn = Me.OperateParameter.BurnSpeed
                pThreshold.ThresholdHeating = Me.OperateParameter.HeatThreshold
                pThreshold.ThresholdIgnition = Me.OperateParameter.BurnThreshold
                ret(X, Y) = pThreshold
            Next
            Indicator.StepIndicator()
        Next

        Indicator.StopProcess()
        Return ret
    End Function
    ''' <summary>
    ''' Marks the starting cells by testing each cell's centre, offset by half a cell from the
    ''' lower-left corner, against the fire polygon.
    ''' </summary>
    Private Function Calculate_FireDefine(ByVal Xmin As Double, ByVal Ymin As Double, ByVal cellSize As Double, ByVal Cnt As Integer, ByVal poly As IPolygon, ByVal Indicator As TELRATRA.WildFire.Desktop.Interface.IIndicator) As Double(,)
        Dim ret(Cnt, Cnt) As Double
        Dim Xi, Yi As Integer
        Dim ptrPoint As IPoint = New Point
        ptrPoint.SpatialReference = poly.SpatialReference
        Dim relPoly As IRelationalOperator = poly
        Dim sngDistance As Double
        Indicator.Prepare(Cnt)
        For Xi = 0 To Cnt - 1
            ptrPoint.X = Xmin + Xi * cellSize + cellSize / 2.0
            For Yi = 0 To Cnt - 1
                Try
                    ptrPoint.Y = Ymin + Yi * cellSize + cellSize / 2.0
                    If relPoly.Contains(ptrPoint) Then
                        ' 1.01 × HeatThreshold puts a starting cell just over the heating
                        ' threshold; with the default 0.12 that is 0.1212.
                        ret(Xi, Yi) = Me.OperateParameter.HeatThreshold * 1.01
                    End If
                Catch ex As Exception

                End Try
            Next
            Indicator.StepIndicator()
        Next
        Indicator.StopProcess()
        Return ret
    End Function
#End Region
    ''' <summary>
    ''' With AddState, the zone is the union of currently burning and already burned cells, and
    ''' keeps both parts separately for Calculate_SaveZone. Otherwise only the fire-node set is
    ''' captured and the part shapes stay Nothing. No zone is added when no cells qualify.
    ''' </summary>
    Private Sub Calculate_NewZone(ByVal AddState As Boolean, ByVal Zones As List(Of S_ZoneCellular), ByVal m As MethodicCellularAutomaClass, ByVal currentTime As TimeSpan, ByVal fire As IFire, ByVal sr As ISpatialReference)
        Dim pp1 As IPolygon = Nothing
        Dim pp2 As IPolygon = Nothing
        Dim ppUnion As IPolygon = Nothing
        Dim ptrNowBurn As List(Of FireNode)
        If AddState Then
            ptrNowBurn = m.GetBurningNodes
            ' The count checks are required because Calculate_CellsToPolygon reads Cells(0) and
            ' fails on an empty list.
            If ptrNowBurn.Count > 0 Then
                pp1 = Me.Calculate_CellsToPolygon(ptrNowBurn, sr)
            End If
            ptrNowBurn = m.GetDeadNodes
            If ptrNowBurn.Count > 0 Then
                pp2 = Me.Calculate_CellsToPolygon(ptrNowBurn, sr)
            End If
            If Not pp1 Is Nothing Then
                If Not pp2 Is Nothing Then
                    ppUnion = CType(CType(pp1, ITopologicalOperator).Union(pp2), IPolygon)
                Else
                    ppUnion = pp1
                End If
            ElseIf Not pp2 Is Nothing Then
                ppUnion = pp2
            End If
        Else
            ptrNowBurn = m.GetFireNodes
            If ptrNowBurn.Count > 0 Then
                ppUnion = Me.Calculate_CellsToPolygon(ptrNowBurn, sr)
            End If
        End If

        If ppUnion Is Nothing Then Exit Sub
        Dim zone As New S_ZoneCellular
        ' Indexes are 1-based and follow capture order within the current fire.
        zone.Index = Zones.Count + 1
        zone.Shape = ppUnion
        zone.ShapeBurning = pp1
        zone.ShapeBurned = pp2
        zone.Delta = currentTime
        zone.DateBegin = fire.FireDate
        ' DateDelta is the absolute time of this snapshot, for example ignition plus 3 h for
        ' currentTime 3:00.
        zone.DateDelta = fire.FireDate.AddHours(currentTime.TotalHours)
        Zones.Add(zone)

    End Sub
    ''' <summary>
    ''' Builds one square of side CellSize centred on each node's X,Y and unions them one at a time
    ''' into a single polygon. The cost grows with the node count because each union works on the
    ''' growing result.
    ''' </summary>
    Private Function Calculate_CellsToPolygon(ByVal Cells As List(Of FireNode), ByVal sr As ISpatialReference) As IPolygon
        Dim ptrPoint As IPoint = New Point
        ptrPoint.SpatialReference = sr
        ' The single point object is reused for every cell; GetSquarePolygon reads its coordinates
        ' into new vertices, so moving it afterwards does not alter earlier squares.
        ptrPoint.X = Cells(0).X
        ptrPoint.Y = Cells(0).Y
        Dim pSQPoly As IPolygon = Me.GetSquarePolygon(ptrPoint, OperateParameter.CellSize / 2.0, sr)
        For i As Integer = 1 To Cells.Count - 1
            ptrPoint.X = Cells(i).X
            ptrPoint.Y = Cells(i).Y
            Dim pSQCurrent As IPolygon = Me.GetSquarePolygon(ptrPoint, OperateParameter.CellSize / 2.0, sr)
            pSQPoly = CType(CType(pSQPoly, ITopologicalOperator).Union(pSQCurrent), IPolygon)
        Next
        Return pSQPoly
    End Function
    ''' <summary>
    ''' Radius is half the side length; vertices go lower-left, upper-left, upper-right,
    ''' lower-right.
    ''' </summary>
    Private Function GetSquarePolygon(ByVal pCenter As IPoint, ByVal Radius As Double, ByVal sr As ISpatialReference) As IPolygon
        Dim ptrPointCollection As IPointCollection = New Polygon
        DirectCast(ptrPointCollection, IGeometry).SpatialReference = sr
        ptrPointCollection.AddPoint(New Point With {.X = pCenter.X - Radius, .Y = pCenter.Y - Radius})
        ptrPointCollection.AddPoint(New Point With {.X = pCenter.X - Radius, .Y = pCenter.Y + Radius})
        ptrPointCollection.AddPoint(New Point With {.X = pCenter.X + Radius, .Y = pCenter.Y + Radius})
        ptrPointCollection.AddPoint(New Point With {.X = pCenter.X + Radius, .Y = pCenter.Y - Radius})
        Return ptrPointCollection
    End Function
    ''' <summary>
    ''' Returns the rectangle covering the whole grid, Cnt·cellSize wide and high from (Xmin, Ymin),
    ''' in the given reference.
    ''' </summary>
    Private Function GetSquarePolygon2(ByVal Xmin As Double, ByVal Ymin As Double, ByVal cellSize As Double, ByVal Cnt As Integer, ByVal sr As ISpatialReference) As IPolygon
        Dim ptrPointCollection As IPointCollection = New Polygon
        DirectCast(ptrPointCollection, IGeometry).SpatialReference = sr
        ptrPointCollection.AddPoint(New Point With {.X = Xmin, .Y = Ymin})
        ptrPointCollection.AddPoint(New Point With {.X = Xmin, .Y = Ymin + Cnt * cellSize})
        ptrPointCollection.AddPoint(New Point With {.X = Xmin + Cnt * cellSize, .Y = Ymin + Cnt * cellSize})
        ptrPointCollection.AddPoint(New Point With {.X = Xmin + Cnt * cellSize, .Y = Ymin})
        Return ptrPointCollection
    End Function

#Region "Add Zone"
    ''' <summary>
    ''' Writes up to three features per zone with the same fire ID, index, date and hours: the whole
    ''' shape as Fire, the burning part as CurrentFire and the burned part as Burn. The area field
    ''' holds the area of each feature's own shape.
    ''' </summary>
    Private Sub Calculate_SaveZone(ByVal z As S_ZoneCellular, ByVal fire As IFire)
        Dim pFeature As IFeature
        pFeature = Me.fcZone.CreateFeature
        pFeature.Shape = z.Shape
        pFeature.Value(pFeature.Fields.FindField("FireID")) = fire.FireID
        pFeature.Value(pFeature.Fields.FindField("ZoneIndex")) = z.Index
        pFeature.Value(pFeature.Fields.FindField("State")) = EStateFire.Fire
        pFeature.Value(pFeature.Fields.FindField("DateZone")) = z.DateDelta
        pFeature.Value(pFeature.Fields.FindField("TotalHours")) = z.Delta.TotalHours
        pFeature.Value(pFeature.Fields.FindField("ZoneArea")) = DirectCast(z.Shape, IArea).Area
        pFeature.Store()

        ' These parts are set only when the zone was captured with AddState, so without it just
        ' the whole-shape feature is written.
        If Not z.ShapeBurning Is Nothing Then
            pFeature = Me.fcZone.CreateFeature
            pFeature.Shape = z.ShapeBurning
            pFeature.Value(pFeature.Fields.FindField("FireID")) = fire.FireID
            pFeature.Value(pFeature.Fields.FindField("ZoneIndex")) = z.Index
            pFeature.Value(pFeature.Fields.FindField("State")) = EStateFire.CurrentFire
            pFeature.Value(pFeature.Fields.FindField("DateZone")) = z.DateDelta
            pFeature.Value(pFeature.Fields.FindField("TotalHours")) = z.Delta.TotalHours
            pFeature.Value(pFeature.Fields.FindField("ZoneArea")) = DirectCast(z.ShapeBurning, IArea).Area
            pFeature.Store()
        End If
        If Not z.ShapeBurned Is Nothing Then
            pFeature = Me.fcZone.CreateFeature
            pFeature.Shape = z.ShapeBurned
            pFeature.Value(pFeature.Fields.FindField("FireID")) = fire.FireID
            pFeature.Value(pFeature.Fields.FindField("ZoneIndex")) = z.Index
            pFeature.Value(pFeature.Fields.FindField("State")) = EStateFire.Burn
            pFeature.Value(pFeature.Fields.FindField("DateZone")) = z.DateDelta
            pFeature.Value(pFeature.Fields.FindField("TotalHours")) = z.Delta.TotalHours
            pFeature.Value(pFeature.Fields.FindField("ZoneArea")) = DirectCast(z.ShapeBurned, IArea).Area
            pFeature.Store()
        End If
    End Sub
#End Region
#End Region
End Class
