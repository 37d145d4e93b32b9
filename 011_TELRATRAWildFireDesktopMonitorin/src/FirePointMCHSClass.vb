Imports ESRI.ArcGIS.Geometry

''' <summary>
''' Термоточка из листа МЧС. Строка - ячейки от столбца левее заголовка "Координаты", через ";":
''' номер; широта; долгота; нас. пункт; азимут; расстояние, км; лесничество; дата первого и
''' последнего наблюдения; площадь регистрации, га; состояние; дата состояния; площадь всего и лес;
''' прирост всего и лес, га; примечание
''' </summary>
Public Class FirePointMCHSClass
    Public Property Point As IPoint
    Public Property Number As String
    Public Property Latitude As Double
    Public Property Longitude As Double
    Public Property Town As String
    Public Property Azimut As Double
    Public Property Distance As Double
    Public Property ForestRegion As String
    Public Property DateFirst As Date
    Public Property DateLast As Date
    Public Property RegisterArea As Double
    Public Property State As String
    Public Property DateState As Date
    Public Property AreaAll As Double
    Public Property AreaForest As Double
    Public Property AddAll As Double
    Public Property AddForest As Double
    Public Property Comment As String

    Public Function DecodeLine(ByVal line As String) As Boolean
        Dim s() As String = (line & New String(";"c, 17)).Split(";"c)
        Number = Left(s(0).Trim, 10)
        If Number = "" OrElse Not Num(s(1), Latitude) OrElse Not Num(s(2), Longitude) Then Return False
        Town = Left(s(3).Trim, 50)
        Num(s(4), Azimut)
        Num(s(5), Distance)
        ForestRegion = Left(s(6).Trim, 100)
        If IsDate(s(7)) Then DateFirst = CDate(s(7))
        If IsDate(s(8)) Then DateLast = CDate(s(8))
        Num(s(9), RegisterArea)
        State = Left(s(10).Trim, 100)
        If IsDate(s(11)) Then DateState = CDate(s(11))
        Num(s(12), AreaAll)
        Num(s(13), AreaForest)
        Num(s(14), AddAll)
        Num(s(15), AddForest)
        Comment = Left(s(16).Trim, 100)
        Point = New PointClass
        Point.PutCoords(Longitude, Latitude)
        Return True
    End Function

    ' Число с точкой или запятой в дробной части
    Private Shared Function Num(ByVal s As String, ByRef v As Double) As Boolean
        Return Double.TryParse(s.Trim.Replace(",", "."), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, v)
    End Function
End Class
