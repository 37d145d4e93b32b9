''' <summary>
''' Plain container for one weather reading: date and time, wind direction and speed, temperature
''' and humidity. The parameterless constructor leaves all five at their defaults. The other
''' constructor copies its five arguments into the properties in order, with no range checks or unit
''' conversion.
''' </summary>
Public Class MeteoClass
    Implements TELRATRA.WildFire.Desktop.Interface.IMeteo

    Public Sub New()
    End Sub

    Public Sub New(ByVal _MeteoDate As DateTime, ByVal _WindDirection As Double, _
                   ByVal _WindSpeed As Double, ByVal _Temperature As Double, ByVal _Humidity As Double)
        Me.MeteoDate = _MeteoDate
        Me.WindDirection = _WindDirection
        Me.WindSpeed = _WindSpeed
        Me.Temperature = _Temperature
        Me.Humidity = _Humidity
    End Sub

    Property MeteoDate As DateTime Implements TELRATRA.WildFire.Desktop.Interface.IMeteo.MeteoDate

    Property WindDirection As Double Implements TELRATRA.WildFire.Desktop.Interface.IMeteo.WindDirection

    Property WindSpeed As Double Implements TELRATRA.WildFire.Desktop.Interface.IMeteo.WindSpeed

    Property Temperature As Double Implements TELRATRA.WildFire.Desktop.Interface.IMeteo.Temperature

    Property Humidity As Double Implements TELRATRA.WildFire.Desktop.Interface.IMeteo.Humidity
End Class
