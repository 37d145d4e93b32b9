' Holds the result of checking one map object against a fire zone: the object and zone geometries,
' identifiers, the zone's date and hour, the sizes of the object and of its part inside the fire,
' and the distance and azimuth to the fire when the object is outside it. The read-only properties
' turn these values into display text, a parameter list and a map extent. Extent,
' ObjectDescription, Parameters and AzimutLabel are each built on first read and cached in private
' fields, so every settable property they use must be filled before that first read.
' FireDescription and ObjectName are recomputed on every read. ObjectDescription and Parameters
' both read AzimutLabel, so they share its cached label.
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Geodatabase

Public Class FireObjectClass
    Implements TELRATRA.WildFire.Desktop.Interface.IFireObject

    ' координата объекта и зоны
    Public Property ShapeObj As IGeometry Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.ShapeObj

    ' координата зоны пожара
    Public Property ShapeZone As IPolygon Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.ShapeZone

    ' идентификатор объекта
    Public Property ObjectOID As Integer Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.ObjectOID

    ' индекс слоя объекта
    Public Property LayerIndex As Integer Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.LayerIndex

    ' наименование слоя
    Public Property LayerName As String Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.LayerName

    ' наименование объекта
    Public Property Name As String Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.Name

    ' идентификатор зоны пожара
    Public Property ZoneOID As Integer Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.ZoneOID

    ' дата и время возникновения зоны пожара
    Public Property ZoneDate As Date Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.ZoneDate

    ' час "пожара"
    Public Property ZoneHour As Double Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.ZoneHour

    ' площадь объекта в м2
    Public Property ObjectArea As Double Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.ObjectArea

    ' длина объекта в м
    Public Property ObjectLength As Double Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.ObjectLength

    ' площадь объекта в пожаре
    Public Property FireArea As Double Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.FireArea

    ' длина объекта в пожаре
    Public Property FireLength As Double Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.FireLength

    ' в пожаре = true
    Public Property IsInFire As Boolean Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.IsInFire

    ' азимут объекта до пожара
    Public Property Azimut As Double Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.Azimut

    ' расстояние от объекта до пожара
    Public Property Distance As Double Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.Distance

    #Region "вычисляемые"

    ' описание объекта пожара
    Private sObjectDescription As String
    ' список параметров объекта пожара
    Private listParameter As List(Of TELRATRA.WildFire.Desktop.Interface.ITrioDictionary)
    ' название азимута объекта до пожара
    Private sAzimutLabel As String

    ''' <summary>
    ''' The envelope is computed by DefineExtent on the first read and kept in esriExtent, so later
    ''' changes to ShapeZone or ShapeObj do not change what is returned; both must be set before the
    ''' first read.
    ''' </summary>
    Public ReadOnly Property Extent() As IEnvelope Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.Extent
        Get
            If esriExtent Is Nothing Then
                esriExtent = DefineExtent(Me.ShapeZone, Me.ShapeObj)
            End If
            Return esriExtent
        End Get
    End Property
    Private esriExtent As IEnvelope

    ' возвращает название объекта 
    Public ReadOnly Property ObjectName() As String Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.ObjectName
        Get
            ' Joins the numeric id and the name with one space, so id 15 with name "A" gives "15
            ' A".
            Return Me.ObjectOID.ToString() + " " + Me.Name
        End Get
    End Property

    ' возвращает строку описания объекта
    Public ReadOnly Property FireDescription() As String Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.FireDescription
        Get
            ' Not cached: the prefix is completed below with a percentage chosen by the geometry
            ' type of ShapeObj.
            Dim result As String = "да ("
            If Me.IsInFire = True Then
                If TypeOf (Me.ShapeObj) Is IPoint Then
                    ' A point inside the fire is counted as wholly burning.
                    result += "100%)"
                End If
                If TypeOf (Me.ShapeObj) Is IPolyline Then
                    ' The share of the line length that is in the fire is rounded to a whole
                    ' number, so FireLength 250 and ObjectLength 1000 give "да (25 %)".
                    result += Format((100 * Me.FireLength / Me.ObjectLength), "N0") + " %)"
                End If
                If TypeOf (Me.ShapeObj) Is IPolygon Then
                    result += Format((100 * Me.FireArea / Me.ObjectArea), "N0") + " %)"
                End If
            Else
                ' Outside the fire the "да (" prefix is replaced entirely, and the distance is
                ' shown rounded to whole metres.
                result = "нет (" + Format(Me.Distance, "N0") + " м.)"
            End If
            Return result
        End Get
    End Property

    ' возвращает описание объекта пожара
    Public ReadOnly Property ObjectDescription() As String Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.ObjectDescription
        Get
            ' Nothing compares equal to "" in VB, so the text is built only on the first read and
            ' then reused.
            If sObjectDescription = "" Then
                sObjectDescription = "Слой: " + Me.LayerName + vbCrLf
                sObjectDescription += "Название: " + Me.Name + vbCrLf
                sObjectDescription += "Дата: " + Format(Me.ZoneDate, "dd.MM.yyyy HH:mm") + vbCrLf
                sObjectDescription += "Время: " + Format(Me.ZoneHour, "N1") + " ч." + vbCrLf
                If Me.IsInFire = True Then
                    sObjectDescription += "В пожаре: да" + vbCrLf
                    ' A point in the fire gets only the "да" line, because only the polyline and
                    ' polygon branches add size lines.
                    If TypeOf (Me.ShapeObj) Is IPolyline Then
                        sObjectDescription += "Протяженность объекта: " + Format(Me.ObjectLength, "N0") + " м." + vbCrLf
                        sObjectDescription += "Протяженность в пожаре: " + Format(Me.FireLength, "N0") + " м." + vbCrLf
                        sObjectDescription += "Процент протяженности в пожаре: " + Format((100 * Me.FireLength / Me.ObjectLength), "N0") + " %"
                    End If
                    If TypeOf (Me.ShapeObj) Is IPolygon Then
                        sObjectDescription += "Площадь объекта: " + Format(Me.ObjectArea, "N0") + " м2" + vbCrLf
                        sObjectDescription += "Площадь в пожаре: " + Format(Me.FireArea, "N0") + " м2" + vbCrLf
                        sObjectDescription += "Процент площади в пожаре: " + Format((100 * Me.FireArea / Me.ObjectArea), "N0") + " %"
                    End If
                Else
                    sObjectDescription += "В пожаре: нет" + vbCrLf
                    sObjectDescription += "Расстояние до пожара: " + Format(Me.Distance, "N0") + " м." + vbCrLf
                    sObjectDescription += "Азимут к пожару: " + Format(Me.Azimut, "N0") + " гр." + vbCrLf
                    ' Reads AzimutLabel, which fills and caches its own field.
                    sObjectDescription += "Пожар от объекта на: " + Me.AzimutLabel
                End If
            End If
            Return sObjectDescription
        End Get
    End Property

    ' возвращает список параметров объекта пожара
    Public ReadOnly Property Parameters() As List(Of TELRATRA.WildFire.Desktop.Interface.ITrioDictionary) Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.Parameters
        Get
            ' Built once on the first read; each entry pairs a caption with a value and a unit
            ' string.
            If listParameter Is Nothing Then
                listParameter = New List(Of [Interface].ITrioDictionary)
                listParameter.Add(New DictionaryClass("Слой", Me.LayerName, ""))
                listParameter.Add(New DictionaryClass("Идентификатор объекта", Me.ObjectOID, ""))
                listParameter.Add(New DictionaryClass("Название", Me.Name, ""))
                listParameter.Add(New DictionaryClass("Идентификатор зоны", Me.ZoneOID, ""))
                listParameter.Add(New DictionaryClass("Дата", Format(Me.ZoneDate, "dd.MM.yyyy HH:mm"), ""))
                ' Numeric values go through MyFormat, which rounds them by magnitude, while the
                ' date is formatted as text.
                listParameter.Add(New DictionaryClass("Время", Me.MyFormat(Me.ZoneHour), "ч"))

                If Me.IsInFire = True Then
                    listParameter.Add(New DictionaryClass("Нахождение в пожаре", "да", ""))
                Else
                    listParameter.Add(New DictionaryClass("Нахождение в пожаре", "нет", ""))
                End If

                ' показанные далее атрибуты меняются в зависимости от вида объекта (точка, линия, полигон)
                ' протяженность объекта у точки всегда будет равна 0
                listParameter.Add(New DictionaryClass("Протяженность объекта", Me.MyFormat(Me.ObjectLength), "м."))
                listParameter.Add(New DictionaryClass("Протяженность в пожаре", Me.MyFormat(Me.FireLength), "м."))
                ' процент протяженности у точки всегда будет равен 0
                If Me.ObjectLength = 0 Then
                    listParameter.Add(New DictionaryClass("Процент протяженности в пожаре", "0", "%"))
                Else
                    listParameter.Add(New DictionaryClass("Процент протяженности в пожаре", Me.MyFormat(100 * Me.FireLength / Me.ObjectLength), "%"))
                End If
                ' площадь объекта у точки и у линии всегда будет равна 0
                listParameter.Add(New DictionaryClass("Площадь объекта", Me.MyFormat(Me.ObjectArea), "м2"))
                listParameter.Add(New DictionaryClass("Площадь в пожаре", Me.MyFormat(Me.FireArea), "м2"))
                ' процент площади в пожаре у точки и у линии всегда будет равен 0
                If Me.ObjectArea = 0 Then
                    listParameter.Add(New DictionaryClass("Процент площади в пожаре", "0", "%"))
                Else
                    listParameter.Add(New DictionaryClass("Процент площади в пожаре", Me.MyFormat(100 * Me.FireArea / Me.ObjectArea), "%"))
                End If

                listParameter.Add(New DictionaryClass("Расстояние до пожара", Me.MyFormat(Me.Distance), "м."))
                listParameter.Add(New DictionaryClass("Азимут к пожару", Me.MyFormat(Me.Azimut), "гр."))
                listParameter.Add(New DictionaryClass("Пожар от объекта на", Me.AzimutLabel, ""))
            End If
            Return listParameter
        End Get
    End Property

    ' возвращает название азимута
    Public ReadOnly Property AzimutLabel() As String Implements TELRATRA.WildFire.Desktop.Interface.IFireObject.AzimutLabel
        Get
            ' The label is computed once and cached; an azimuth of exactly 0 is stored as a single
            ' space, so it is not recomputed either.
            If sAzimutLabel = "" Then
                If Me.Azimut = 0 Then
                    sAzimutLabel = " "
                Else
                    ' определяем азимут
                    Dim dAzimut As Double = Me.Azimut
                    ' определяем азимут
                    If dAzimut < 0 Then dAzimut += 360
                    ' прибавляем 22,5 для округления
                    dAzimut += 22.5
                    ' обрубаем дробную часть
                    Dim n As String() = {"Вос", "Сев-Вос", "Сев", "Сев-Зап", "Зап", "Юго-Зап", "Юг", "Юго-Вос"}
                    ' Each label covers a 45-degree sector centred on its direction, counted
                    ' counterclockwise from east at index 0. The 22.5 added above shifts sector
                    ' edges onto multiples of 45. For example, 100 becomes 122.5, and 122.5 / 45
                    ' truncates to 2, which gives the north label; -30 becomes 330 and then 352.5,
                    ' giving index 7.
                    Dim number As Integer = Math.Truncate(dAzimut / 45)
                    ' Values from 337.5 up to 360 reach index 8 after the shift, which wraps back
                    ' to the east label; 350, for example, gives 372.5 / 45, which truncates to 8
                    ' and becomes 0.
                    If number > 7 Then number = 0
                    ' в 0 направлении у нас "Восток", а мы привыкли "Север"
                    sAzimutLabel = n(number)
                End If
            End If
            Return sAzimutLabel
        End Get
    End Property

#Region "private functions"

    ' преобразование для красоты
    Private Function MyFormat(ByVal v As Double) As Double
        ' Keeps fewer decimals for larger values: 12345.678 becomes 12346, 56.789 becomes 56.79
        ' and 0.123456 becomes 0.1235. Zero and negative values fail every test and keep 4
        ' decimals.
        If v > 10000 Then
            Return Math.Round(v, 0)
        ElseIf v > 100 Then
            Return Math.Round(v, 1)
        ElseIf v > 10 Then
            Return Math.Round(v, 2)
        ElseIf v > 1 Then
            Return Math.Round(v, 3)
        End If
        Return Math.Round(v, 4)
    End Function

    ' Найти и определить экстент
    Private Function DefineExtent(ByVal shpZone As IGeometry, _
                                  ByVal shpObj As IGeometry) As IEnvelope
        ' Starts from the zone envelope; the object's bounds are then added only when the rules
        ' below allow it.
        Dim envRet As IEnvelope = shpZone.Envelope
        ' в случае если у объекта нет системы координат
        If shpObj.SpatialReference Is Nothing Then
            ' если нет системы координат, то смотрю по объекту пожара
            Dim X1 As Double = shpObj.Envelope.XMin + shpObj.Envelope.Width / 2
            ' Each centre is taken as XMin plus half the width and YMin plus half the height of
            ' the envelope.
            Dim Y1 As Double = shpObj.Envelope.YMin + shpObj.Envelope.Height / 2
            Dim X2 As Double = shpZone.Envelope.XMin + shpZone.Envelope.Width / 2
            Dim Y2 As Double = shpZone.Envelope.YMin + shpZone.Envelope.Height / 2
            Dim DeltaX As Double = X1 - X2
            Dim DeltaY As Double = Y1 - Y2
            ' This is the straight-line distance between the centres, in the coordinate units of
            ' the geometries.
            Dim DeltaLen As Double = Math.Sqrt(DeltaX * DeltaX + DeltaY * DeltaY)
            ' Only near objects widen the extent. For example, centres at (0,0) and (30000,40000)
            ' are 50000 apart, fail this test, and leave just the zone envelope.
            If DeltaLen < 50000 Then
                envRet.XMin = If(((shpZone.Envelope.XMin < shpObj.Envelope.XMin)), shpZone.Envelope.XMin, shpObj.Envelope.XMin)
                envRet.YMin = If(((shpZone.Envelope.YMin < shpObj.Envelope.YMin)), shpZone.Envelope.YMin, shpObj.Envelope.YMin)
                envRet.XMax = If(((shpZone.Envelope.XMax > shpObj.Envelope.XMax)), shpZone.Envelope.XMax, shpObj.Envelope.XMax)
                envRet.YMax = If(((shpZone.Envelope.YMax > shpObj.Envelope.YMax)), shpZone.Envelope.YMax, shpObj.Envelope.YMax)
            End If
        Else
            If shpObj.SpatialReference.Name <> shpZone.SpatialReference.Name Then
                ' Project converts the object geometry itself, so after the first Extent read
                ' ShapeObj stays in the zone's spatial reference. Spatial references are matched
                ' by name only.
                shpObj.Project(shpZone.SpatialReference)
            End If
            ' Grows the envelope to cover the object as well, so the result encloses both shapes.
            envRet.Union(shpObj.Envelope)
        End If
        Return envRet
    End Function

#End Region

#End Region ' вычисляемые

End Class
