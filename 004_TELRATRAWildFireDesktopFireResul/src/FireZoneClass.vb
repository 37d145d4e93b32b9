Imports TELRATRA.WildFire.Desktop.[Interface]
Imports ESRI.ArcGIS.Geometry

''' <summary>
''' One zone of a forecast fire, as FireResultClass reads it from the zone class: the whole
''' contour with its date, hours and area, the parameters shown for it, and the shapes of its
''' states.
''' </summary>
Public Class FireZoneClass
    Implements IFireZone

    Public Property Shape As IGeometry Implements IFireZone.Shape
    Public Property FireID As Integer Implements IFireZone.FireID
    Public Property ZoneIndex As Integer Implements IFireZone.ZoneIndex
    Public Property ZoneDate As Date Implements IFireZone.ZoneDate
    Public Property ZoneHour As Double Implements IFireZone.ZoneHour
    ' площадь зоны в м кв.
    Public Property ZoneAreaM2 As Double Implements IFireZone.ZoneAreaM2

    Public ReadOnly Property ZoneAreaKM2 As Double Implements IFireZone.ZoneAreaKM2
        Get
            Return ZoneAreaM2 / 1000000
        End Get
    End Property
    Public ReadOnly Property ZoneAreaGA As Double Implements IFireZone.ZoneAreaGA
        Get
            Return ZoneAreaM2 / 10000
        End Get
    End Property
    Public ReadOnly Property ZoneDateTime As Date Implements IFireZone.ZoneDateTime
        Get
            Return New Date(ZoneDate.Year, ZoneDate.Month, ZoneDate.Day, ZoneDate.Hour, ZoneDate.Minute, ZoneDate.Second)
        End Get
    End Property

    ' одна строка "параметр: значение" на каждый параметр зоны
    Public ReadOnly Property ZoneDescription As String Implements IFireZone.ZoneDescription
        Get
            Dim s As String = ""
            For Each par In Parameters
                s = s & par.Key & ": " & par.ValueUnit & vbNewLine
            Next
            Return s
        End Get
    End Property

    Private listParameter As List(Of ITrioDictionary)
    Public ReadOnly Property Parameters As List(Of ITrioDictionary) Implements IFireZone.Parameters
        Get
            If listParameter Is Nothing Then listParameter = New List(Of ITrioDictionary)
            Return listParameter
        End Get
    End Property

    Private listState As List(Of IZoneState)
    Public ReadOnly Property StateShapes As List(Of IZoneState) Implements IFireZone.StateShapes
        Get
            If listState Is Nothing Then listState = New List(Of IZoneState)
            Return listState
        End Get
    End Property
End Class
