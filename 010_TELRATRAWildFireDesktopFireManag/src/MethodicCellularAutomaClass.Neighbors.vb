Partial Public Class MethodicCellularAutomaClass

 ''' <summary>
 ''' Тепло слоя клетки и ее соседей: элемент (a, b) - клетка (col - 1 + b, row - 1 + a), в том же
 ''' порядке, что уклоны SetRelief (NN = (1, 0), EE = (2, 1), SS = (1, 2), WW = (0, 1)); вне сетки 0.
 ''' </summary>
 Private Function GetMatrixHeat(ByVal col As Integer, ByVal row As Integer, ByVal layer As Integer) As Double(,)
  Dim m(2, 2) As Double
  For a As Integer = 0 To 2
   For b As Integer = 0 To 2
    Dim i As Integer = col - 1 + b
    Dim j As Integer = row - 1 + a
    If i >= 0 And j >= 0 And i < pColumnCount And j < pRowCount Then
     m(a, b) = If(layer = 1, pGrid(i, j).Layer1.Heat, pGrid(i, j).Layer2.Heat)
    End If
   Next
  Next
  Return m
 End Function

 ''' <summary>
 ''' True, когда клетка и все ее соседи холоднее порога нагревания: клетку можно не пересчитывать.
 ''' </summary>
 Private Function IsNeighborsNormal(ByVal col As Integer, ByVal row As Integer, ByVal layer As Integer) As Boolean
  For Each h As Double In GetMatrixHeat(col, row, layer)
   If h >= pGrid(col, row).Parameter.ThresholdHeating Then Return False
  Next
  Return True
 End Function

End Class
