Imports TELRATRA.WildFire.Desktop.[Interface]
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.esriSystem

''' <summary>
''' Objects of the chosen layers reached by the zones of a forecast; an object's LayerIndex points into Layers.
''' </summary>
Public Class DangerResultClass
    Implements IDangerResult

    ''' <summary>
    ''' Both lists are returned as they are, not copied. An object's LayerIndex is its position in
    ''' listLayer, so reordering Layers breaks the link.
    ''' </summary>
    Private listLayer As New List(Of IFeatureLayer)
    Private listObject As New List(Of IFireObject)

    Public ReadOnly Property Layers As List(Of IFeatureLayer) Implements IDangerResult.Layers
        Get
            Return listLayer
        End Get
    End Property

    Public ReadOnly Property Objects As List(Of IFireObject) Implements IDangerResult.Objects
        Get
            Return listObject
        End Get
    End Property

    Public ReadOnly Property CountObject As Integer Implements IDangerResult.CountObject
        Get
            Return listObject.Count
        End Get
    End Property

    Public Function CountByLayer(indexLayer As Integer) As Integer Implements IDangerResult.CountByLayer
        Return ObjectsByLayer(indexLayer).Count
    End Function

    Public Function ObjectsByLayer(indexLayer As Integer) As List(Of IFireObject) Implements IDangerResult.ObjectsByLayer
        ' FindAll builds a new list on every call; CountByLayer builds one only to take its Count.
        Return listObject.FindAll(Function(o) o.LayerIndex = indexLayer)
    End Function

    ' -1 (пункт "все объекты" окна) - экстент всех объектов; Nothing, если объектов нет
    Public Function ExtentByLayer(indexLayer As Integer) As IEnvelope Implements IDangerResult.ExtentByLayer
        Dim env As IEnvelope = Nothing
        For Each o As IFireObject In listObject
            ' -1 matches every object. Any other index that no object has gives Nothing.
            If indexLayer = -1 Or o.LayerIndex = indexLayer Then
                ' The first extent is cloned so that Union grows the copy and leaves the object's
                ' own envelope unchanged. For example, envelopes x 0–2 and x 5–6 give x 0–6.
                If env Is Nothing Then env = CType(CType(o.Extent, IClone).Clone, IEnvelope) Else env.Union(o.Extent)
            End If
        Next
        Return env
    End Function

    Public Function FindObject(indexLayer As Integer, OID As Integer) As IFireObject Implements IDangerResult.FindObject
        ' Returns Nothing when no object has both this layer index and this OID.
        Return listObject.Find(Function(o) o.LayerIndex = indexLayer And o.ObjectOID = OID)
    End Function
End Class
