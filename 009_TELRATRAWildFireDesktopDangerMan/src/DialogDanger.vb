' Lets the user pick one calculation-result layer and a set of object layers, with an
' outside-search flag and a search distance. The caller sets Results and Objects, then calls Start
' before showing the dialog. Start validates both lists, fills the result combo and drops forecast
' and monitoring layers from Objects, then lists the rest. The chosen result name and the checked
' object names live in lastResult and checkObjects, so a later Start on the same instance restores
' them by name. OK is enabled only while at least one object is checked.
Imports TELRATRA.WildFire.Desktop.[Interface]
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geometry
Imports Telerik.WinControls.UI

Public Class DialogDanger

    Private listSelectedObjects As List(Of IFeatureLayer)
    Private lastResult As String
    Private checkObjects As New List(Of String)

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' StartObjects removes layers from this list in place, so the caller's list is changed.
    ''' </summary>
    Property Objects As List(Of ESRI.ArcGIS.Carto.IFeatureLayer)

    ''' <summary>
    ''' The combo items are built in the order of this list, so SelectedResult and the selection
    ''' handler read it by the combo's index.
    ''' </summary>
    Property Results As List(Of ESRI.ArcGIS.Carto.IFeatureLayer)

    Public Property FindOut() As Boolean
        Get
            Return Me.ckOut.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.ckOut.Checked = value
            ' The handler is called directly because setting Checked to its current value may
            ' raise no event, and seDistance must still follow the box.
            ckOut_ToggleStateChanged(Nothing, Nothing)
        End Set
    End Property

    Public Property FindDistance() As Double
        Get
            ' The spin editor holds the distance divided by 1000; an editor value of 2.5 returns
            ' 2500.
            Return seDistance.Value * 1000
        End Get
        Set(ByVal value As Double)
            ' A zero distance sets the editor to 10, so the getter then returns 10000.
            If value = 0 Then
                seDistance.Value = 10
            Else
                seDistance.Value = value / 1000
            End If
        End Set
    End Property

    ReadOnly Property SelectedResult() As IFeatureLayer
        Get
            Return Me.Results(cbResult.SelectedIndex)
        End Get
    End Property

    ReadOnly Property SelectedObjects() As List(Of IFeatureLayer)
        Get
            ' The same list instance is reused, so a list returned by an earlier call is cleared
            ' and refilled here.
            If listSelectedObjects Is Nothing Then listSelectedObjects = New List(Of IFeatureLayer)
            listSelectedObjects.Clear()

            For Each item As ListViewDataItem In lvObjects.Items
                If item.CheckState = Telerik.WinControls.Enumerations.ToggleState.On Then
                    ' Tag holds the layer that StartObjects stored with the item.
                    listSelectedObjects.Add(item.Tag)
                End If
            Next
            Return listSelectedObjects
        End Get
    End Property

    ''' <summary>
    ''' Returns False, the default, when validation fails or when filtering leaves no object layers.
    ''' </summary>
    Function Start(fr As IFireResult, GIS As IGIS) As Boolean
        If Not StartVerifyList() Then
            Exit Function
        Else
            StartResult(fr)
            StartObjects(GIS)
        End If

        If Objects.Count = 0 Then
            Exit Function
        End If

        Return True
    End Function

    ''' <summary>
    ''' An empty Objects list passes here; Start rejects it only after filtering.
    ''' </summary>
    Private Function StartVerifyList() As Boolean
        Dim _result As Boolean = False

        If Me.Results Is Nothing Then
            MessageBox.Show("Отсутствуют результаты расчетов")
        ElseIf Me.Results.Count = 0 Then
            MessageBox.Show("Отсутствуют результаты расчетов")
        ElseIf Me.Objects Is Nothing Then
            MessageBox.Show("Отсутствуют слои объектов")
        Else
            _result = True
        End If

        Return _result
    End Function

    Private Sub StartResult(fr As IFireResult)
        cbResult.Items.Clear()
        Dim item As RadListDataItem
        Dim index As Integer = 0

        For Each r As IFeatureLayer In Results
            item = New RadListDataItem
            item.Text = r.Name
            cbResult.Items.Add(item)

            ' With no fire result, the last chosen name is reselected; otherwise the result's zone
            ' layer name is matched. If nothing matches, item 0 is selected, and with duplicate
            ' names the last match wins.
            If fr Is Nothing Then
                If r.Name = lastResult Then index = cbResult.Items.Count - 1
            Else
                If r.Name = fr.LayerZone.Name Then index = cbResult.Items.Count - 1
            End If
        Next

        cbResult.SelectedIndex = index
    End Sub

    Private Sub StartObjects(GIS As IGIS)
        Dim item As ListViewDataItem
        Dim lv As IFeatureLayer

        lvObjects.Items.Clear()

        Dim index As Integer = 0
        ' The index moves on only when a layer is kept, because RemoveAt shifts the next layer
        ' into the current position.
        While index < Objects.Count

            If GIS.IsForecastLayer(Objects(index)) Then
                Objects.RemoveAt(index)
            ElseIf GIS.IsMonitoringLayer(Objects(index)) Then
                Objects.RemoveAt(index)
            Else
                lv = Objects(index)
                item = New ListViewDataItem
                item.Text = lv.Name
                item.Tag = lv
                ' Any geometry type other than point, polyline or polygon keeps the default image.
                If lv.FeatureClass.ShapeType = esriGeometryType.esriGeometryPoint Then item.ImageIndex = 0
                If lv.FeatureClass.ShapeType = esriGeometryType.esriGeometryPolyline Then item.ImageIndex = 1
                If lv.FeatureClass.ShapeType = esriGeometryType.esriGeometryPolygon Then item.ImageIndex = 2

                lvObjects.Items.Add(item)
                index = index + 1
            End If
        End While

        Dim sl As New List(Of String)
        ' A copy is iterated because setting CheckState may raise ItemCheckedChanged, which clears
        ' and rebuilds checkObjects.
        sl.AddRange(checkObjects)

        For Each litem As ListViewDataItem In lvObjects.Items
            For Each s As String In sl
                If litem.Text = s Then
                    litem.CheckState = Telerik.WinControls.Enumerations.ToggleState.On
                    Exit For
                End If
            Next
        Next

        ' The direct call rebuilds checkObjects and sets the OK state even if no check event
        ' fired.
        Call lvObjects_ItemCheckedChanged(Nothing, Nothing)
    End Sub

    Private Sub cbResult_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cbResult.SelectedIndexChanged
        ' The index is -1 while the combo is empty, for example after Items.Clear in StartResult.
        If cbResult.SelectedIndex = -1 Then Exit Sub
        lastResult = Results.Item(Me.cbResult.SelectedIndex).Name
    End Sub

    Private Sub lvObjects_ItemCheckedChanged(sender As Object, e As ListViewItemEventArgs) Handles lvObjects.ItemCheckedChanged
        ' Names are stored rather than layers, so checks can be restored after the list is
        ' rebuilt.
        checkObjects.Clear()

        For Each item As ListViewDataItem In lvObjects.Items
            If item.CheckState = Telerik.WinControls.Enumerations.ToggleState.On Then
                checkObjects.Add(item.Text)
            End If
        Next

        OK_Button.Enabled = checkObjects.Count > 0
    End Sub

    Private Sub ckOut_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles ckOut.ToggleStateChanged
        seDistance.Enabled = Me.ckOut.Checked
    End Sub

End Class
