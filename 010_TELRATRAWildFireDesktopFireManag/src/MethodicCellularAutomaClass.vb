' Simulates fire spreading over a rectangular grid of cells as a cellular automaton, with two fuel
' layers per cell. InitGrid must run first to size the grid and place the cell centres. SetRelief,
' SetVegetation, SetThreshold and SetHeat then fill in slope factors, fuel, per-cell parameters
' and starting heat from arrays indexed (column, row). Calculate advances time in fixed steps. In
' each step it picks or interpolates weather from a dated list, stages every cell's next heat from
' neighbour heat weighted by slope and wind plus the other layer's heat, and commits all staged
' heats only afterwards, so every cell reads values from the previous step. The node lists and
' DefineStatistic read the resulting grid state.
Partial Public Class MethodicCellularAutomaClass

#Region "Declarations"

 ''' <summary>
 ''' Weight passed to funcCA_02a together with the four edge neighbours.
 ''' </summary>
 Public Property RatioAlfa As Double
 ''' <summary>
 ''' Weight passed to funcCA_02b together with the four diagonal neighbours.
 ''' </summary>
 Public Property RatioBetta As Double
 ''' <summary>
 ''' Indexed (column, row). FireNode is a structure, so a node is changed by copying it out, editing
 ''' the copy and assigning it back.
 ''' </summary>
 Private pGrid(,) As FireNode
 Private pColumnCount As Integer
 Private pRowCount As Integer
 Private pCellSize As Double

#End Region

#Region "Standart Properties"

 Public ReadOnly Property GridWidth As Double
  Get
   Return pColumnCount * pCellSize
  End Get
 End Property
 Public ReadOnly Property GridHeight As Double
  Get
   Return pRowCount * pCellSize
  End Get
 End Property
 ''' <summary>
 ''' Returns the array itself rather than a copy, so edits made through it change the simulation
 ''' grid.
 ''' </summary>
 Public ReadOnly Property Grid As FireNode(,)
  Get
   Return pGrid
  End Get
 End Property

#End Region

#Region "Grid Initialization"

 Public Sub InitGrid(ByVal Xmin As Double, ByVal Ymin As Double, ByVal ColumnCount As Integer, ByVal RowCount As Integer, ByVal CellSize As Double)
  ' VB array bounds are inclusive, so the grid holds ColumnCount + 1 by RowCount + 1 nodes. Every
  ' loop in this class stops at the count minus one.
  ReDim pGrid(ColumnCount, RowCount)
  pColumnCount = ColumnCount
  pRowCount = RowCount
  pCellSize = CellSize

  For i As Integer = 0 To pColumnCount - 1 Step 1
   For j As Integer = 0 To pRowCount - 1 Step 1
    ' The node is the cell centre. Example: Xmin 100, CellSize 10, i 0 gives X 105, i 1 gives 115.
    pGrid(i, j).X = Xmin + (i * CellSize) + (CellSize / 2)
    pGrid(i, j).Y = Ymin + (j * CellSize) + (CellSize / 2)
    pGrid(i, j).Height = 0
    pGrid(i, j).InitLayers()

    pGrid(i, j).Layer1.SetEmpty()
    pGrid(i, j).Layer2.SetEmpty()
   Next j
  Next i
 End Sub

#End Region

#Region "Set Values Methods"

 ''' <summary>
 ''' dem must be indexed (column, row) like the grid and use the same units as the cell size,
 ''' because height differences are divided by the cell size. InitGrid must run first.
 ''' </summary>
 Public Sub SetRelief(ByVal dem(,) As Double)
  Dim buf1(3, 3) As Double
  Dim buf2(3, 3) As Double
  For i As Integer = 0 To pColumnCount - 1 Step 1
   For j As Integer = 0 To pRowCount - 1 Step 1
    ' Prefill with the centre elevation so a neighbour outside dem keeps this value and yields a
    ' factor of 1.
    For v As Integer = 0 To 2 Step 1
     For t As Integer = 0 To 2 Step 1
      buf1(v, t) = dem(i, j)
     Next t
    Next v

    For v As Integer = 0 To 2 Step 1
     For t As Integer = 0 To 2 Step 1
      ' A neighbour outside dem's bounds, including index -1, throws on indexing. The empty Catch
      ' then leaves the prefilled centre value in place.
      Try
       buf1(v, t) = dem(i - 1 + v, j - 1 + t)
      Catch ex As Exception
      End Try
     Next t
    Next v
    For v As Integer = 0 To 2 Step 1
     For t As Integer = 0 To 2 Step 1
      Try
       ' 1 on flat ground, more when the neighbour is lower, 0 when it is a cell size higher or more.
       ' Example: centre 120, neighbour 100, cell 10 gives 3.
       buf2(v, t) = Math.Max(0, 1 + (buf1(1, 1) - buf1(v, t)) / pCellSize)
      Catch e As Exception
      End Try
     Next t
    Next v
    ' v offsets dem's first index and t its second. v values 0/1/2 map to N/centre/S and t values
    ' 0/1/2 map to W/centre/E, so SlopeNN is the neighbour (i - 1, j) and SlopeWW is (i, j - 1).
    Dim slope As New FireNodeSlope()
    slope.SlopeNW = buf2(0, 0)
    slope.SlopeNN = buf2(0, 1)
    slope.SlopeNE = buf2(0, 2)
    slope.SlopeWW = buf2(1, 0)
    slope.SlopeEE = buf2(1, 2)
    slope.SlopeSW = buf2(2, 0)
    slope.SlopeSS = buf2(2, 1)
    slope.SlopeSE = buf2(2, 2)
    pGrid(i, j).Slope = slope
   Next j
  Next i
 End Sub

 ''' <summary>
 ''' Fuel starts equal to the vegetation amount and is burned down by UpdateCellLayer, while
 ''' Vegetation keeps the original amount. Any layer value other than 1 writes layer 2.
 ''' </summary>
 Public Sub SetVegetation(ByVal veg(,) As Double, ByVal layer As Int16)
  Dim buf As FireNodeValue
  For i As Integer = 0 To pColumnCount - 1 Step 1
   For j As Integer = 0 To pRowCount - 1 Step 1
    If layer = 1 Then
     ' Layer1 is a structure property and returns a copy, which cannot be edited in place. The
     ' copy is therefore changed and then assigned back.
     buf = pGrid(i, j).Layer1
     buf.Vegetation = veg(i, j)
     buf.Fuel = veg(i, j)
     pGrid(i, j).Layer1 = buf
    Else
     buf = pGrid(i, j).Layer2
     buf.Vegetation = veg(i, j)
     buf.Fuel = veg(i, j)
     pGrid(i, j).Layer2 = buf
    End If
   Next j
  Next i
 End Sub

 ''' <summary>
 ''' Params must cover at least the grid's extent. Each node receives its own thresholds and burn
 ''' speed.
 ''' </summary>
 Public Sub SetThreshold(ByVal Params(,) As FireNodeParameter)
  For i As Integer = 0 To pColumnCount - 1 Step 1
   For j As Integer = 0 To pRowCount - 1 Step 1
    pGrid(i, j).Parameter = Params(i, j)
   Next j
  Next i
 End Sub

 ''' <summary>
 ''' Sets Heat directly instead of staging it through HeatTemp, so the value takes effect at once.
 ''' Any layer value other than 1 writes layer 2.
 ''' </summary>
 Public Sub SetHeat(ByVal heat(,) As Double, ByVal layer As Int16)
  Dim buf As FireNodeValue
  For i As Integer = 0 To pColumnCount - 1 Step 1
   For j As Integer = 0 To pRowCount - 1 Step 1
    If layer = 1 Then
     buf = pGrid(i, j).Layer1
     buf.Heat = heat(i, j)
     pGrid(i, j).Layer1 = buf
    Else
     buf = pGrid(i, j).Layer2
     buf.Heat = heat(i, j)
     pGrid(i, j).Layer2 = buf
    End If
   Next j
  Next i
 End Sub

#End Region

#Region "Calculate Methods"

 ''' <summary>
 ''' Runs timeStop / timeCalc steps, rounded up, since the time starts at 0 and the loop stops before
 ''' timeStop. Example: 60 min and 10 min give 6 steps. timeCalc must be positive, or the loop never
 ''' ends.
 ''' </summary>
 Public Sub Calculate(ByVal currentTime As TimeSpan, ByVal timeStop As TimeSpan, ByVal timeCalc As TimeSpan, ByVal IsTwoLayer As Boolean, ByVal Meteos As List(Of TELRATRA.WildFire.Desktop.Interface.IMeteo), ByVal fireDate As DateTime, ByVal IsMeteoSmooth As Boolean)
  ' Elapsed simulation time. Weather is looked up at currentTime plus this offset, counted from
  ' fireDate.
  Dim pDynamicTime As New TimeSpan(0)
  Dim MaxHeat As Double = 0
  Dim MidHeat As Double = 0
  While pDynamicTime < timeStop
   Dim currentMeteo As TELRATRA.WildFire.Desktop.Interface.IMeteo = GetMeteo(Meteos, currentTime + pDynamicTime, fireDate, IsMeteoSmooth)
   DefineStatistic(MaxHeat, MidHeat)
   ' The first pass only stages each cell's next heat and burns fuel, so every neighbour is read
   ' with its previous-step heat whatever the loop order.
   For i As Integer = 0 To pColumnCount - 1 Step 1
    For j As Integer = 0 To pRowCount - 1 Step 1
     UpdateCell(i, j, IsTwoLayer, timeCalc, currentMeteo)
    Next j
   Next i
   ' The second pass commits the staged heats. In single-layer runs layer 2 is left untouched.
   For i As Integer = 0 To pColumnCount - 1 Step 1
    For j As Integer = 0 To pRowCount - 1 Step 1
     Dim nodeVal1 As FireNodeValue = pGrid(i, j).Layer1
     nodeVal1.UpdateHeat()
     pGrid(i, j).Layer1 = nodeVal1
     If IsTwoLayer Then
      Dim nodeVal2 As FireNodeValue = pGrid(i, j).Layer2
      nodeVal2.UpdateHeat()
      pGrid(i, j).Layer2 = nodeVal2
     End If
    Next j
   Next i
   DefineStatistic(MaxHeat, MidHeat)
   pDynamicTime = pDynamicTime + timeCalc
  End While
 End Sub

 Private Sub UpdateCell(ByVal col As Integer, ByVal row As Integer, ByVal IsTwoLayer As Boolean, ByVal timeStep As TimeSpan, ByVal mc As TELRATRA.WildFire.Desktop.Interface.IMeteo)
  Dim thresholds As FireNodeParameter = pGrid(col, row).Parameter
  Dim heatAnother As Double = 0
  ' In a single-layer run the other layer contributes heat 0.
  If IsTwoLayer Then
   Dim nodeValAnother As FireNodeValue = pGrid(col, row).Layer2
   heatAnother = nodeValAnother.Heat
  End If
  Dim nodeVal1 As FireNodeValue = pGrid(col, row).Layer1
  UpdateCellLayer(col, row, 1, timeStep, mc, heatAnother, thresholds, pGrid(col, row).Slope, nodeVal1)
  pGrid(col, row).Layer1 = nodeVal1

  ' Layer 1's new heat has only been staged at this point, so layer 2 still reads layer 1's
  ' previous-step heat, just as layer 1 read layer 2's.
  If IsTwoLayer Then
   Dim nodeValAnother As FireNodeValue = pGrid(col, row).Layer1
   heatAnother = nodeValAnother.Heat
   Dim nodeVal2 As FireNodeValue = pGrid(col, row).Layer2
   UpdateCellLayer(col, row, 2, timeStep, mc, heatAnother, thresholds, pGrid(col, row).Slope, nodeVal2)
   pGrid(col, row).Layer2 = nodeVal2
  End If
 End Sub

 ''' <summary>
 ''' value is passed ByRef, so its staged heat and reduced fuel return to UpdateCell, which writes
 ''' them into the grid.
 ''' </summary>
 Private Sub UpdateCellLayer(ByVal col As Integer, ByVal row As Integer, ByVal layer As Integer, ByVal timeStep As TimeSpan, ByVal mc As TELRATRA.WildFire.Desktop.Interface.IMeteo, ByVal heatAnother As Double, ByVal param As FireNodeParameter, ByVal slope As FireNodeSlope, ByRef value As FireNodeValue)
  If value.Fuel > 0 Then
   ' When IsNeighborsNormal returns true, the method leaves before staging any heat or burning any
   ' fuel.
   If IsNeighborsNormal(col, row, layer) Then Exit Sub
   Dim heatTemp As Double = 0
   Dim matWind(,) As Double = GetMatrixWind(col, row, mc)
   Dim matHeat(,) As Double = GetMatrixHeat(col, row, layer)
   ' matWind is indexed (row offset, column offset), the reverse of dem in SetRelief. So
   ' matWind(1, 0) weighs the neighbour (col - 1, row), the same cell as SlopeNN, and each edge
   ' neighbour is paired with its own slope and wind factor.
   Dim qNS As Double = TELRATRA.WildFire.Desktop.FireManager.functionCellularAutomat.funcCA_02a(RatioAlfa, slope.SlopeNN, slope.SlopeEE, slope.SlopeSS, slope.SlopeWW, matWind(1, 0), matWind(2, 1), matWind(1, 2), matWind(0, 1), matHeat(1, 0), matHeat(2, 1), matHeat(1, 2), matHeat(0, 1))
   ' The diagonals use the same pairing. For example, matWind(0, 0) is the neighbour (col - 1, row
   ' - 1), matched with SlopeNW, and matWind(2, 0) is (col - 1, row + 1), matched with SlopeNE.
   Dim qWE As Double = TELRATRA.WildFire.Desktop.FireManager.functionCellularAutomat.funcCA_02b(RatioBetta, slope.SlopeNW, slope.SlopeNE, slope.SlopeSE, slope.SlopeSW, matWind(0, 0), matWind(2, 0), matWind(2, 2), matWind(0, 2), matHeat(0, 0), matHeat(2, 0), matHeat(2, 2), matHeat(0, 2))
   ' Fixed weight that funcCA_02c applies to the other layer's heat.
   Dim ParamC As Double = 0.5
   Dim qOther As Double = TELRATRA.WildFire.Desktop.FireManager.functionCellularAutomat.funcCA_02c(ParamC, heatAnother)
   ' Temperature in kelvin over 273.13 and air dryness scale the heat, which stops at the ignition
   ' threshold. Example: 20 °C and 40 % give 1.073 and 0.6.
   heatTemp = Math.Min(param.ThresholdIgnition, TELRATRA.WildFire.Desktop.FireManager.functionCellularAutomat.funcCA_01(GetFaringateTemperature(mc.Temperature) / 273.13, 1 - mc.Humidity / 100, value.Heat, qNS, qWE, qOther, value.Fuel))
   ' The heat is only staged here. Heat keeps the previous step's value until Calculate calls
   ' UpdateHeat.
   value.SetHeatTemp(heatTemp)
   ' Tests the previous step's heat, so fuel starts burning one step after the cell reaches the
   ' ignition threshold. Example: SpeedBurn 3 and a 20-minute step remove 1 unit of fuel.
   If value.Heat >= param.ThresholdIgnition Then
    value.Fuel = value.Fuel - (param.SpeedBurn * timeStep.TotalHours)
   End If
  Else
   ' With no fuel left the staged heat is 0, so the cell drops to 0 when the heats are committed.
   value.SetHeatTemp(0)
  End If
 End Sub

#Region "Temperature Sources"

#Region "Matrix TempSources"

 ''' <summary>
 ''' Returns 3x3 wind weights around (ii, jj), with only indices 0 to 2 filled. With no wind every
 ''' weight is 1.
 ''' </summary>
 Private Function GetMatrixWind(ByVal ii As Integer, ByVal jj As Integer, ByVal mc As TELRATRA.WildFire.Desktop.Interface.IMeteo) As Double(,)
  Dim i As Integer
  Dim j As Integer
  Dim v(3, 3) As Double
  Dim s(3, 3) As Double
  ' direction the wind blows to, counter-clockwise from east
  Dim a As Double = (GetAriphmeticAngle(CInt(mc.WindDirection)) + 180) * Math.PI / 180
  For i = 0 To 2 Step 1
   For j = 0 To 2 Step 1
    ' weight of the neighbour (ii - 1 + j, jj - 1 + i) by the wind that carries its heat to the cell:
    ' at 10 m/s 2 for the neighbour straight upwind, 0 for the one straight downwind
    v(i, j) = Math.Max(0, 1 + mc.WindSpeed / 10 * ((1 - j) * Math.Cos(a) + (1 - i) * Math.Sin(a)) / Math.Max(1, Math.Sqrt((1 - i) ^ 2 + (1 - j) ^ 2)))
   Next
  Next

  Return v
 End Function

#End Region

#Region "Meteo"

#Region "Meteo Utils"

 ''' <summary>
 ''' Meteos must be non-empty and sorted by MeteoDate ascending. Before the first record or after
 ''' the last, that end record is used as is. Otherwise the record that starts the interval holding
 ''' the step time is used, or, when IsMeteoSmooth is set, a new record interpolated between it and
 ''' the next.
 ''' </summary>
 Private Function GetMeteo(ByVal Meteos As List(Of TELRATRA.WildFire.Desktop.Interface.IMeteo), ByVal stepTime As TimeSpan, ByVal fireDate As DateTime, ByVal IsMeteoSmooth As Boolean) As TELRATRA.WildFire.Desktop.Interface.IMeteo
  Dim result As TELRATRA.WildFire.Desktop.Interface.IMeteo = Nothing
  If Meteos.Count = 1 Then
   result = Meteos(0)
  Else
   Dim stepDateTime As DateTime = fireDate.AddSeconds(stepTime.TotalSeconds)
   If stepDateTime <= Meteos(0).MeteoDate Then
    result = Meteos(0)
   ElseIf stepDateTime >= Meteos(Meteos.Count - 1).MeteoDate Then
    result = Meteos(Meteos.Count - 1)
   Else
    For i As Integer = 0 To Meteos.Count - 2 Step 1
     If stepDateTime >= Meteos(i).MeteoDate And stepDateTime < Meteos(i + 1).MeteoDate Then
      Dim m1 As TELRATRA.WildFire.Desktop.Interface.IMeteo = Meteos(i)
      Dim m2 As TELRATRA.WildFire.Desktop.Interface.IMeteo = Meteos(i + 1)
      If IsMeteoSmooth Then
       Dim dltTime As Integer = CInt((m2.MeteoDate - m1.MeteoDate).TotalSeconds)
       Dim dltSecond As Integer = CInt((stepDateTime - m1.MeteoDate).TotalSeconds)
       ' Example: records at 12:00 and 13:00 with a step at 12:15 give 900 / 3600 = 0.25.
       Dim dltFract As Double = dltSecond / dltTime
       Dim m3 As TELRATRA.WildFire.Desktop.Interface.IMeteo = New TELRATRA.WildFire.Desktop.Data.MeteoClass
       ' Wind is interpolated as x and y vector components. For example, 5 m/s winds from east and
       ' from west give speed 0 halfway between the two records.
       Dim v1X As Double = m1.WindSpeed * Math.Cos(GetAriphmeticAngle(CInt(m1.WindDirection)) * Math.PI / 180)
       Dim v2X As Double = m1.WindSpeed * Math.Sin(GetAriphmeticAngle(CInt(m1.WindDirection)) * Math.PI / 180)
       Dim v1Y As Double = m2.WindSpeed * Math.Cos(GetAriphmeticAngle(CInt(m2.WindDirection)) * Math.PI / 180)
       Dim v2Y As Double = m2.WindSpeed * Math.Sin(GetAriphmeticAngle(CInt(m2.WindDirection)) * Math.PI / 180)
       Dim vect3X As Double = v1X + (v1Y - v1X) * dltFract
       Dim vect3Y As Double = v2X + (v2Y - v2X) * dltFract
       m3.WindSpeed = Math.Sqrt(vect3X * vect3X + vect3Y * vect3Y)
       ' Atan2 gives the math angle in degrees from -180 to 180, and GetAriphmeticAngle maps it
       ' back to a bearing. Example: 0 gives 90 and -90 gives 180.
       m3.WindDirection = GetAriphmeticAngle(CInt(Math.Atan2(vect3Y, vect3X) * 180 / Math.PI))
       m3.Temperature = m1.Temperature + (m2.Temperature - m1.Temperature) * dltFract
       m3.Humidity = m1.Humidity + (m2.Humidity - m1.Humidity) * dltFract

       result = m3
      Else
       result = m1
      End If
     End If
    Next
   End If
  End If
  Return result
 End Function
 ''' <summary>
 ''' Converts a compass bearing (clockwise from north) to a math angle (counter-clockwise from
 ''' east). Because 90 - x is its own inverse modulo 360, the same function also converts back.
 ''' Example: 0 gives 90 and 270 gives 180.
 ''' </summary>
 Private Function GetAriphmeticAngle(ByVal direction As Integer) As Integer
  Dim result As Integer = 90 - direction
  If result < 0 Then
   result = result + 360
  End If
  Return result
 End Function
#End Region
 ''' <summary>
 ''' Adds 273.13 to the reading. Example: 20 gives 293.13.
 ''' </summary>
 Private Function GetFaringateTemperature(ByVal v As Double) As Double
  Return v + 273.13
 End Function
#End Region

#End Region

#End Region

#Region "Return Methods"

 ''' <summary>
 ''' A node is listed when either layer is burning, and only once if both are. Layer 2 is checked
 ''' even after single-layer runs.
 ''' </summary>
 Public Function GetBurningNodes() As List(Of FireNode)
  Dim buf As New List(Of FireNode)
  For i As Integer = 0 To pColumnCount - 1 Step 1
   For j As Integer = 0 To pRowCount - 1 Step 1
    If pGrid(i, j).State1 = ECellularState.csBurning Or pGrid(i, j).State2 = ECellularState.csBurning Then
     buf.Add(pGrid(i, j))
    End If
   Next j
  Next i
  Return buf
 End Function

 Public Function GetDeadNodes() As List(Of FireNode)
  Dim buf As New List(Of FireNode)
  For i As Integer = 0 To pColumnCount - 1 Step 1
   For j As Integer = 0 To pRowCount - 1 Step 1
    If pGrid(i, j).State1 = ECellularState.csDead Or pGrid(i, j).State2 = ECellularState.csDead Then
     buf.Add(pGrid(i, j))
    End If
   Next j
  Next i
  Return buf
 End Function

 ''' <summary>
 ''' Lists every node that GetBurningNodes or GetDeadNodes would return, each node once, in
 ''' column-then-row order.
 ''' </summary>
 Public Function GetFireNodes() As List(Of FireNode)
  Dim buf As New List(Of FireNode)
  Dim s1 As ECellularState
  Dim s2 As ECellularState
  For i As Integer = 0 To pColumnCount - 1 Step 1
   For j As Integer = 0 To pRowCount - 1 Step 1
    s1 = pGrid(i, j).State1
    s2 = pGrid(i, j).State2
    If s1 = ECellularState.csDead Or s2 = ECellularState.csDead Or s1 = ECellularState.csBurning Or s2 = ECellularState.csBurning Then
     buf.Add(pGrid(i, j))
    End If
   Next j
  Next i
  Return buf
 End Function

 ''' <summary>
 ''' Uses layer 1 heat only. mid is the mean over all cells. max starts at 0, so it is never
 ''' negative. An empty grid gives 0 / 0, which is NaN for Double.
 ''' </summary>
 Public Sub DefineStatistic(ByRef max As Double, ByRef mid As Double)
  Dim maxValue As Double = 0
  Dim midValue As Double = 0
  Dim buf As Double
  For i As Integer = 0 To pColumnCount - 1 Step 1
   For j As Integer = 0 To pRowCount - 1 Step 1
    buf = pGrid(i, j).Layer1.Heat
    If buf > maxValue Then maxValue = buf
    midValue = midValue + buf
   Next j
  Next i
  max = maxValue
  mid = midValue / (pColumnCount * pRowCount)
 End Sub


#End Region

End Class

''' <summary>
''' Heat is capped at ThresholdIgnition, and fuel burns once that value is reached. SpeedBurn is the
''' fuel burned per hour.
''' </summary>
Public Structure FireNodeParameter

 Public Property ThresholdHeating As Double
 Public Property ThresholdIgnition As Double
 Public Property SpeedBurn As Double

End Structure

''' <summary>
''' A structure, so every read through FireNode's properties yields a copy that must be assigned
''' back. Heat is the committed value that neighbours read, and HeatTemp holds the next step's value
''' until UpdateHeat copies it over.
''' </summary>
Public Structure FireNodeValue

#Region "Declarations"

 Public Property Vegetation As Double
 Public Property Fuel As Double
 Public Property Heat As Double
 Private HeatTemp As Double

#End Region

#Region "Methods"

 Public Sub SetHeatTemp(ByVal v As Double)
  HeatTemp = v
 End Sub

 Public Sub UpdateHeat()
  Heat = HeatTemp
 End Sub

 Public Sub SetHeat(ByVal v As Double)
  Heat = v
 End Sub

 Public Sub SetFuel(ByVal v As Double)
  Fuel = v
 End Sub

 Public Sub SetVegetation(ByVal v As Double)
  Vegetation = v
 End Sub

 ''' <summary>
 ''' HeatTemp is left as it is.
 ''' </summary>
 Public Sub SetEmpty()
  Vegetation = 0
  Fuel = 0
  Heat = 0
 End Sub


#End Region

End Structure

''' <summary>
''' One factor per neighbour, filled by SetRelief. The names follow the mapping used there: N and S
''' for the first index, W and E for the second.
''' </summary>
Public Structure FireNodeSlope

 Public Property SlopeNW As Double
 Public Property SlopeNN As Double
 Public Property SlopeNE As Double
 Public Property SlopeWW As Double
 Public Property SlopeEE As Double
 Public Property SlopeSW As Double
 Public Property SlopeSS As Double
 Public Property SlopeSE As Double

End Structure

''' <summary>
''' State1 and State2 are not stored; they are computed from the layer values and thresholds on
''' every read.
''' </summary>
Public Structure FireNode

 Public Property X As Double
 Public Property Y As Double
 Public Property Height As Double
 Public Property Parameter As FireNodeParameter
 Public Property Layer1 As FireNodeValue
 Public Property Layer2 As FireNodeValue
 Public Property Slope As FireNodeSlope

 ''' <summary>
 ''' Replaces both layers with zeroed values.
 ''' </summary>
 Public Sub InitLayers()
  Layer1 = New FireNodeValue
  Layer2 = New FireNodeValue
 End Sub

 Public ReadOnly Property State1 As ECellularState
  Get
   Return functionCellularAutomat.funcCA_State(Layer1.Vegetation, Layer1.Fuel, Layer1.Heat, Parameter.ThresholdHeating, Parameter.ThresholdIgnition)
  End Get
 End Property
 Public ReadOnly Property State2 As ECellularState
  Get
   Return functionCellularAutomat.funcCA_State(Layer2.Vegetation, Layer2.Fuel, Layer2.Heat, Parameter.ThresholdHeating, Parameter.ThresholdIgnition)
  End Get
 End Property

End Structure
