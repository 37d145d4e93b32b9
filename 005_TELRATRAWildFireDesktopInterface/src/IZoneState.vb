''' <summary>
''' Describes a zone by its geometry and EStateFire state. Area is settable only as ZoneAreaM2,
''' while ZoneAreaGA, ZoneAreaKM2 and StateName are read-only.
''' </summary>
Public Interface IZoneState
    Property Shape() As ESRI.ArcGIS.Geometry.IGeometry
    Property State() As TELRATRA.WildFire.Desktop.[Interface].EStateFire
    Property ZoneAreaM2() As Double
    ReadOnly Property ZoneAreaGA() As Double
    ReadOnly Property ZoneAreaKM2() As Double
    ReadOnly Property StateName() As String
End Interface
