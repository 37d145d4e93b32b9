' Describes one fire-zone state: its geometry, its area in square metres and a state code from
' EStateFire. The read-only properties derive a display name for the state and the same area in
' hectares and square kilometres, recomputed on every read from ZoneAreaM2.
Imports ESRI.ArcGIS.Geometry

Public Class ZoneStateClass
    Implements TELRATRA.WildFire.Desktop.Interface.IZoneState

    ' координата зоны пожара
    Public Property Shape As IGeometry Implements TELRATRA.WildFire.Desktop.Interface.IZoneState.Shape
    ' площадь зоны в м кв.
    Public Property ZoneAreaM2 As Double Implements TELRATRA.WildFire.Desktop.Interface.IZoneState.ZoneAreaM2
    ' состояние зоны
    Public Property State As [Interface].EStateFire Implements TELRATRA.WildFire.Desktop.Interface.IZoneState.State

#Region "вычисляемые"

    ' расшифровка состояния
    Public ReadOnly Property StateName() As String Implements TELRATRA.WildFire.Desktop.Interface.IZoneState.StateName
        Get
            ' Each of the four listed codes has its own name; any other value falls through to
            ' "неизвестно".
            Select Case Me.State
                Case [Interface].EStateFire.EStateFire_Area : Return "общий контур"
                Case [Interface].EStateFire.EStateFire_Heat : Return "нагревается"
                Case [Interface].EStateFire.EStateFire_Fire : Return "горит"
                Case [Interface].EStateFire.EStateFire_Burne : Return "сгорело"
            End Select
            Return "неизвестно"
        End Get
    End Property

    ' площадь зоны в гектарах
    Public ReadOnly Property ZoneAreaGA() As Double Implements TELRATRA.WildFire.Desktop.Interface.IZoneState.ZoneAreaGA
        Get
            ' One hectare is 10000 m2, so 25000 m2 gives 2.5 ha.
            Return ZoneAreaM2 / 10000
        End Get
    End Property

    ' площадь зоны в кв. километрах
    Public ReadOnly Property ZoneAreaKM2() As Double Implements TELRATRA.WildFire.Desktop.Interface.IZoneState.ZoneAreaKM2
        Get
            ' One square kilometre is 1000000 m2, so 25000 m2 gives 0.025 km2.
            Return ZoneAreaM2 / 1000000
        End Get
    End Property

#End Region

End Class
