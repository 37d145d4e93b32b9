' Lets the user pick one feature layer from a list and set import options, then close with OK or
' Cancel. The caller passes the layers to Prepare, which fills lbLayers and selects the first
' entry. After the dialog closes, the caller reads SelectedLayer, UpdatePolygon, LimitDistance and
' LimitHour. Layers and lbLayers share the same order, so a list-box index is also a layer index.
Imports Telerik.WinControls.UI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geometry

Public Class DialogImport

    ''' <summary>
    ''' Set by Prepare; indexed by lbLayers.SelectedIndex in SelectedLayer and VerifyControl.
    ''' </summary>
    Private Layers As List(Of IFeatureLayer)

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public ReadOnly Property SelectedLayer As IFeatureLayer
        Get
            ' No selection gives Nothing rather than an index error.
            If lbLayers.SelectedIndex = -1 Then Return Nothing
            Return Layers(lbLayers.SelectedIndex)
        End Get
    End Property

    Public ReadOnly Property UpdatePolygon As Short
        Get
            ' 1 when rbPolygonUpdate is checked, 2 when rbPolygonNothing is, 0 when neither; if
            ' both were checked, 2 wins because it is tested last.
            Dim res As Short = 0
            If rbPolygonUpdate.IsChecked Then
                res = 1
            End If
            If rbPolygonNothing.IsChecked Then
                res = 2
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property LimitDistance As Double
        Get
            ' The spinner value is scaled by 1000, so 2.5 gives 2500.
            Return CDbl(seCompareDistance.Value * 1000)
        End Get
    End Property

    Public ReadOnly Property LimitHour As Double
        Get
            Return CDbl(seCompareHour.Value)
        End Get
    End Property


    Public Function Prepare(ByVal Lays As List(Of IFeatureLayer)) As Boolean
        Prepare = False
        Layers = Lays
        ' On Nothing this returns False and leaves the list box as it was.
        If Layers Is Nothing Then Exit Function
        lbLayers.Items.Clear()
        For Each fl As IFeatureLayer In Layers
            lbLayers.Items.Add(fl.Name)
        Next
        If Layers.Count > 0 Then lbLayers.SelectedIndex = 0
        Prepare = Layers.Count > 0
    End Function

    Private Sub rbInfoUpdate_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rbInfoUpdate.ToggleStateChanged, rbInfoAdd.ToggleStateChanged
        ' Handles both radio buttons, so rbCompare follows the update choice whichever one
        ' toggles.
        rbCompare.Enabled = rbInfoUpdate.IsChecked
        VerifyControl()
    End Sub

    Private Sub rbComparePlace_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rbComparePlace.ToggleStateChanged, rbCompareNumber.ToggleStateChanged
        seCompareDistance.Enabled = rbComparePlace.IsChecked
    End Sub

    Private Sub lbLayers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbLayers.SelectedIndexChanged
        VerifyControl()
    End Sub

    Private Sub VerifyControl()
        If lbLayers.SelectedIndex = -1 Then
            gbPoint.Enabled = False
            gbPolygon.Enabled = False
        Else
            Dim l As IFeatureLayer = Layers(lbLayers.SelectedIndex)
            ' Each group is enabled only in update mode and only for its geometry; visibility
            ' depends on geometry alone, so a layer of any other shape hides both.
            gbPoint.Enabled = rbInfoUpdate.IsChecked And l.FeatureClass.ShapeType = esriGeometryType.esriGeometryPoint
            gbPolygon.Enabled = rbInfoUpdate.IsChecked And l.FeatureClass.ShapeType = esriGeometryType.esriGeometryPolygon
            gbPoint.Visible = l.FeatureClass.ShapeType = esriGeometryType.esriGeometryPoint
            gbPolygon.Visible = l.FeatureClass.ShapeType = esriGeometryType.esriGeometryPolygon
        End If
    End Sub
End Class
