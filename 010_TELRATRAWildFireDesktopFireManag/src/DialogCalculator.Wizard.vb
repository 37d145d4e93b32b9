' Runs a multi-page wizard dialog that gathers the settings for a fire calculation: the model, the
' fire source (a graphic element or a feature layer with area and date fields), the period and
' time steps, the process mode, and the meteo, vegetation and relief inputs. Prepare rebuilds the
' cached layer lists from the GIS, fills each combo box from them and opens the model page. Init
' fills the model list, sets the wizard's localization provider and runs the visibility handlers
' once. Combo indexes are read back as direct indexes into Models, FeatureLayers, FireAreaFields
' and FireDateFields, so each list must keep the order it had when its combo was filled. Layers
' whose names equal lastFire, lastMeteo, lastVegetation or lastRelief are preselected, and the
' public properties expose the choices once the dialog closes.
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Geodatabase
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.Data
Imports TELRATRA.WildFire.Desktop.FireResult
Imports Telerik.WinControls.UI
Imports System.ComponentModel

Partial Public Class DialogCalculator
  Inherits Telerik.WinControls.UI.RadForm

  Public Sub Init()
    ' InitModels selects item 0 when there is a model, which raises cbModel_SelectedIndexChanged
    ' and fills the description before the rest of the setup.
    InitModels()
    ' Replaces the current RadWizard localization provider, which supplies the wizard's own texts,
    ' for every wizard that reads it afterwards.
    Telerik.WinControls.Localization.LocalizationProvider(Of Telerik.WinControls.UI.RadWizardLocalizationProvider).CurrentProvider = New MyWizardLocalizationProvider()
    ' Each handler is called with Nothing arguments and ignores them, so each run only brings
    ' dependent controls into line with the current check and spinner states.
    rbFire_CheckedChanged(Nothing, Nothing)
    seStepCalc_ValueChanged(Nothing, Nothing)
    seStepSave_ValueChanged(Nothing, Nothing)
    rbPeriod_CheckedChanged(Nothing, Nothing)
    rbMeteo_CheckedChanged(Nothing, Nothing)
    ckMeteoLayerDatetime_ToggleStateChanged(Nothing, Nothing)
  End Sub

#Region "Model"
  Private Sub InitModels()
    ' Items are added in the order of Models, because SelectedModel indexes Models with
    ' cbModel.SelectedIndex.
    For Each m As IFireModel In Models
      Dim dli As New DescriptionTextListDataItem
      dli.Text = m.Name
      dli.DescriptionText = m.FullName
      cbModel.Items.Add(dli)
    Next
    If (cbModel.Items.Count > 0) Then
      cbModel.SelectedIndex = 0
    End If
  End Sub

#End Region

#Region "Layer Management"

  ''' <summary>
  ''' Returns False with the controls untouched when there are no models, and False after a message
  ''' when there is neither a graphic nor a feature layer for the fire. Otherwise it fills every
  ''' page and shows the model page.
  ''' </summary>
  Public Function Prepare(ByVal GIS As IGIS, ByVal mr As IMonitoringResult) As Boolean
    wfGIS = GIS
    Dim bRet = False
    If Models.Count = 0 Then
      Exit Function
    End If

    ' The lists must be rebuilt first, because PrepareFire, VerifyFire and the meteo, vegetation
    ' and relief steps read them. PrepareFire must run before VerifyFire, which reads
    ' geomGraphicFire.
    PrepareListsLayer(GIS)
    PrepareFire(GIS, mr)
    If Not VerifyFire(GIS) Then
      Exit Function
    End If

    PrepareMeteo()
    PrepareVegetation()
    PrepareRelief()

    ' Changing SelectedPage raises the wizard's page events, so the Next/Finish button state is
    ' set for the model page.
    wizData.SelectedPage = pageModel
    bRet = True
    Return bRet
  End Function

  'Слои
  Public ReadOnly Property PointLayers As List(Of IFeatureLayer)
    Get
      ' Created on first access, so callers and PrepareListsLayer never get Nothing. The same
      ' instance is reused and is only cleared and refilled.
      If listPointLayer Is Nothing Then
        listPointLayer = New List(Of IFeatureLayer)
      End If
      Return listPointLayer
    End Get
  End Property
  Public ReadOnly Property PolygonLayers As List(Of IFeatureLayer)
    Get
      If listPolyLayer Is Nothing Then
        listPolyLayer = New List(Of IFeatureLayer)
      End If
      Return listPolyLayer
    End Get
  End Property
  Public ReadOnly Property FeatureLayers As List(Of IFeatureLayer)
    Get
      If listFeatureLayer Is Nothing Then
        listFeatureLayer = New List(Of IFeatureLayer)
      End If
      Return listFeatureLayer
    End Get
  End Property
  Public ReadOnly Property RasterLayers As List(Of IRasterLayer)
    Get
      If listRasterLayer Is Nothing Then
        listRasterLayer = New List(Of IRasterLayer)
      End If
      Return listRasterLayer
    End Get
  End Property

  ''' <summary>
  ''' Each list is cleared before it is refilled, so calling Prepare again does not pile up
  ''' duplicates. A Nothing result from DefineLayers or DefineRasters leaves that list empty.
  ''' </summary>
  Private Sub PrepareListsLayer(ByVal GIS As IGIS)
    Dim listDefLayers As List(Of IFeatureLayer) = GIS.DefineLayers(False, False, True, False)
    PointLayers.Clear()
    If Not (listDefLayers Is Nothing) Then
      PointLayers.AddRange(listDefLayers)
    End If
    listDefLayers = GIS.DefineLayers(True, False, False, False)
    PolygonLayers.Clear()
    If Not (listDefLayers Is Nothing) Then
      PolygonLayers.AddRange(listDefLayers)
    End If
    listDefLayers = GIS.DefineLayers(True, True, True, False)
    FeatureLayers.Clear()
    If Not (listDefLayers Is Nothing) Then
      FeatureLayers.AddRange(listDefLayers)
    End If

    Dim rasterDefLayers As List(Of IRasterLayer) = GIS.DefineRasters()
    RasterLayers.Clear()
    If Not (rasterDefLayers Is Nothing) Then
      RasterLayers.AddRange(rasterDefLayers)
    End If
  End Sub
  ''' <summary>
  ''' Keeps fields in the feature class's field order, which the area combo depends on. With
  ''' IsNumber True it keeps Double, Integer, OID, Single and SmallInteger fields, and with False it
  ''' also keeps Date and String. Any other type is skipped. Example: OBJECTID, SHAPE, AREA
  ''' (Double), NAME (String) gives OBJECTID and AREA for True, and OBJECTID, AREA and NAME for
  ''' False.
  ''' </summary>
  Private Function GetLayerFields(ByVal fLay As IFeatureLayer, ByVal IsNumber As Boolean) As List(Of IField)
    Dim flds As IFields = fLay.FeatureClass.Fields
    Dim listfield As New List(Of IField)
    For i = 0 To flds.FieldCount - 1
      Select Case flds.Field(i).Type
        Case esriFieldType.esriFieldTypeDouble
          listfield.Add(flds.Field(i))
        Case esriFieldType.esriFieldTypeDate
          If IsNumber = False Then
            listfield.Add(flds.Field(i))
          End If
        Case esriFieldType.esriFieldTypeInteger
          listfield.Add(flds.Field(i))
        Case esriFieldType.esriFieldTypeOID
          listfield.Add(flds.Field(i))
        Case esriFieldType.esriFieldTypeSingle
          listfield.Add(flds.Field(i))
        Case esriFieldType.esriFieldTypeSmallInteger
          listfield.Add(flds.Field(i))
        Case esriFieldType.esriFieldTypeString
          If IsNumber = False Then
            listfield.Add(flds.Field(i))
          End If
      End Select
    Next
    Return listfield
  End Function
  ''' <summary>
  ''' Only Date fields, in field order. FireDateFields is built from this, and cbFireLayerDate
  ''' indexes into it.
  ''' </summary>
  Private Function GetLayerDateFields(ByVal fLay As IFeatureLayer) As List(Of IField)
    Dim flds As IFields = fLay.FeatureClass.Fields
    Dim listfield As New List(Of IField)
    For i = 0 To flds.FieldCount - 1
      If flds.Field(i).Type = esriFieldType.esriFieldTypeDate Then
        listfield.Add(flds.Field(i))
      End If
    Next
    Return listfield
  End Function

  Private Sub PrepareFire(ByVal GIS As IGIS, ByVal mr As IMonitoringResult)
    cbFireLayer.Items.Clear()
    ' When there is no graphic, seFireGraphicArea keeps its previous Enabled state. A polygon
    ' graphic disables the area spinner.
    geomGraphicFire = GIS.DefineGraphic(True, True, True)
    If Not (geomGraphicFire Is Nothing) Then
      seFireGraphicArea.Enabled = Not TypeOf (geomGraphicFire) Is IPolygon
    End If

    If FeatureLayers.Count = 0 Then
      Exit Sub
    End If

    Dim ind = -1
    Dim fLay As IFeatureLayer
    ' Points, polylines and polygons get images 0, 1 and 2. Any other shape type gets no image.
    For Each fLay In FeatureLayers
      Dim dli As New Telerik.WinControls.UI.RadListDataItem
      dli.Text = fLay.Name
      If fLay.FeatureClass.ShapeType = esriGeometryType.esriGeometryPoint Then
        dli.Image = imLayer.Images(0)
      End If
      If fLay.FeatureClass.ShapeType = esriGeometryType.esriGeometryPolyline Then
        dli.Image = imLayer.Images(1)
      End If
      If fLay.FeatureClass.ShapeType = esriGeometryType.esriGeometryPolygon Then
        dli.Image = imLayer.Images(2)
      End If
      cbFireLayer.Items.Add(dli)
      ' Without a monitoring result, the match is by the remembered name. With one, it is by
      ' equality with mr.LayerFire, and layer mode is forced below. When nothing matches, the
      ' first layer is used.
      If mr Is Nothing Then
        If fLay.Name = lastFire Then
          ind = cbFireLayer.Items.Count - 1
        End If
      Else
        If fLay.Equals(mr.LayerFire) Then
          ind = cbFireLayer.Items.Count - 1
        End If
      End If
    Next
    If Not (mr Is Nothing) Then
      rbFireLayer.Checked = True
    End If
    If ind <> - 1 Then
      ' Setting the index raises cbFireLayer_SelectedIndexChanged, which fills the area and date
      ' combos for that layer.
      cbFireLayer.SelectedIndex = ind
    Else
      cbFireLayer.SelectedIndex = 0
    End If
  End Sub

  ''' <summary>
  ''' Each source option is enabled only when it exists. When just one exists, it is checked. When
  ''' both exist, the previous choice, or the one set by PrepareFire, stays.
  ''' </summary>
  Private Function VerifyFire(ByVal GIS As IGIS) As Boolean
    Dim bRet = False
    rbFireGraphic.Enabled = Not (geomGraphicFire Is Nothing)
    rbFireLayer.Enabled = FeatureLayers.Count > 0
    If Not (rbFireGraphic.Enabled Or rbFireLayer.Enabled) Then
      MessageBox.Show("Отсутствуют векторные слои или активный графический элемент. Расчет невозможен")
      Exit Function
    End If
    If rbFireGraphic.Enabled And Not rbFireLayer.Enabled Then
      rbFireGraphic.Checked = True
    End If
    If rbFireLayer.Enabled And Not rbFireGraphic.Enabled Then
      rbFireLayer.Checked = True
    End If

    bRet = True
    Return bRet
  End Function

  Private Sub PrepareMeteo()
    cbMeteoLayer.Items.Clear()
    ' With no point layers the layer option is disabled. If it was checked, the choice falls back
    ' to the changing-meteo option, which the model page may in turn force to constant.
    rbMeteoLayer.Enabled = PointLayers.Count > 0
    If rbMeteoLayer.Checked And Not rbMeteoLayer.Enabled Then
      rbMeteoChange.Checked = True
    End If
    If PointLayers.Count = 0 Then
      Exit Sub
    End If

    Dim ind = -1
    Dim fLay As IFeatureLayer
    For Each fLay In PointLayers
      Dim dli As New Telerik.WinControls.UI.RadListDataItem
      dli.Text = fLay.Name
      cbMeteoLayer.Items.Add(dli)
      If fLay.Name = lastMeteo Then
        ind = cbMeteoLayer.Items.Count - 1
      End If
    Next
    If cbMeteoLayer.Items.Count > 0 Then
      If ind <> - 1 Then
        cbMeteoLayer.SelectedIndex = ind
      Else
        cbMeteoLayer.SelectedIndex = 0
      End If
    End If
  End Sub

  Private Sub PrepareVegetation()
    cbVegetationLayer.Items.Clear()
    ' With no polygon layers the whole vegetation group is disabled and the combo stays empty.
    gbVegetation.Enabled = PolygonLayers.Count > 0
    If PolygonLayers.Count = 0 Then
      Exit Sub
    End If

    Dim ind = -1
    Dim fLay As IFeatureLayer
    For Each fLay In PolygonLayers
      Dim dli As New Telerik.WinControls.UI.RadListDataItem
      dli.Text = fLay.Name
      cbVegetationLayer.Items.Add(dli)
      If fLay.Name = lastVegetation Then
        ind = cbVegetationLayer.Items.Count - 1
      End If
    Next
    If cbVegetationLayer.Items.Count > 0 Then
      If ind <> - 1 Then
        cbVegetationLayer.SelectedIndex = ind
      Else
        cbVegetationLayer.SelectedIndex = 0
      End If
    End If
  End Sub

  Private Sub PrepareRelief()
    cbReliefLayer.Items.Clear()
    ' This is the only place gbRelief is set to True. The model page only ANDs it with
    ' IsUseRelief, so once a model clears it, it stays off until Prepare runs again.
    gbRelief.Enabled = RasterLayers.Count > 0
    If RasterLayers.Count = 0 Then
      Exit Sub
    End If

    Dim ind = -1
    Dim rLay As IRasterLayer
    For Each rLay In RasterLayers
      Dim dli As New Telerik.WinControls.UI.RadListDataItem
      dli.Text = rLay.Name
      cbReliefLayer.Items.Add(dli)
      If rLay.Name = lastRelief Then
        ind = cbReliefLayer.Items.Count - 1
      End If
    Next
    If cbReliefLayer.Items.Count > 0 Then
      If ind <> - 1 Then
        cbReliefLayer.SelectedIndex = ind
      Else
        cbReliefLayer.SelectedIndex = 0
      End If
    End If
  End Sub
#End Region

#Region "Wizard Events"
  Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles wizData.Finish
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub
  
  Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles wizData.Cancel
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub
  ''' <summary>
  ''' Both checks act only when e.SelectedPage is the named page. Setting e.Cancel keeps the wizard
  ''' on its current page.
  ''' </summary>
  Private Sub wizData_SelectedPageChanging(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.SelectedPageChangingEventArgs) Handles wizData.SelectedPageChanging
    If e.SelectedPage Is Nothing Then
      Exit Sub
    End If

    If e.SelectedPage.Equals(pageModel) Then
      ' Carries the model's capabilities onto later pages. An option the model cannot use is
      ' disabled, and a checked option it cannot use is switched to the allowed one (single
      ' process, constant meteo, no datetime field).
      rbProcessTogether.Enabled = SelectedModel.CanCalculateTogether
      If Not rbProcessTogether.Enabled And rbProcessTogether.Checked Then
        rbProcessSingle.Checked = True
      End If
      gbRelief.Enabled = gbRelief.Enabled And SelectedModel.IsUseRelief
      rbMeteoChange.Enabled = SelectedModel.CanMeteoChange
      If Not SelectedModel.CanMeteoChange Then
        rbMeteoConst.Checked = True
      End If
      ckMeteoLayerDatetime.Enabled = SelectedModel.CanMeteoChange
      If Not SelectedModel.CanMeteoChange Then
        ckMeteoLayerDatetime.Checked = False
      End If
    End If

    If e.SelectedPage.Equals(pageMeteo) Then
      ' Rejects any pair of the four meteo field combos that share an index. Example: wind speed
      ' at 2 and humidity at 2 shows the message and cancels the move. Two combos both at -1 also
      ' count as equal.
      If rbMeteoLayer.Checked Then
        If (cbMeteoLayerWindSpeed.SelectedIndex = cbMeteoLayerWindDirection.SelectedIndex) _
          Or (cbMeteoLayerWindSpeed.SelectedIndex = cbMeteoLayerTemperature.SelectedIndex) _
          Or (cbMeteoLayerWindSpeed.SelectedIndex = cbMeteoLayerHumidity.SelectedIndex) _
          Or (cbMeteoLayerWindDirection.SelectedIndex = cbMeteoLayerTemperature.SelectedIndex) _
          Or (cbMeteoLayerWindDirection.SelectedIndex = cbMeteoLayerHumidity.SelectedIndex) _
          Or (cbMeteoLayerTemperature.SelectedIndex = cbMeteoLayerHumidity.SelectedIndex) Then
          MessageBox.Show("Для скорости, направления ветра, температуры и влажности не могут использоваться одинаковые поля")
          e.Cancel = True
        End If
      End If
    End If
  End Sub

  Private Sub wizData_SelectedPageChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.SelectedPageChangedEventArgs) Handles wizData.SelectedPageChanged
    ' Finish is shown only on pageEnvironment and Next everywhere else, so the environment page
    ' ends the wizard.
    If e.SelectedPage.Equals(pageEnvironment) Then
      wizData.NextButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
      wizData.FinishButton.Visibility = Telerik.WinControls.ElementVisibility.Visible
    Else
      wizData.NextButton.Visibility = Telerik.WinControls.ElementVisibility.Visible
      wizData.FinishButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
    End If
  End Sub
  Private Sub wizData_Next(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.WizardCancelEventArgs) Handles wizData.Next
  End Sub

#End Region

#Region "Model"
  Public Property ModelIndex As Integer
    Get
      Return cbModel.SelectedIndex
    End Get
    Set(ByVal value As Integer)
      cbModel.SelectedIndex = value
    End Set
  End Property

  ''' <summary>
  ''' Returns Nothing only when no item is selected. Otherwise the combo index maps straight into
  ''' Models.
  ''' </summary>
  Public ReadOnly Property SelectedModel As IFireModel
    Get
      If cbModel.SelectedIndex = -1 Then
        Return Nothing
      Else
        Return Models(cbModel.SelectedIndex)
      End If
    End Get
  End Property
  Private Sub cbModel_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cbModel.SelectedIndexChanged
    If SelectedModel Is Nothing Then
      Exit Sub
    End If
    ' The setup button is enabled only for models that report parameters. The description is
    ' refreshed after MasterSetup because setup may change it.
    buModelSetup.Enabled = SelectedModel.IsParameterExist
    edDescription.Text = SelectedModel.Description
  End Sub

  Private Sub buModelSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buModelSetup.Click
    If SelectedModel Is Nothing Then
      Exit Sub
    End If
    SelectedModel.MasterSetup(False)
    edDescription.Text = SelectedModel.Description
  End Sub
#End Region

#Region "Fire"
  Public Property IsFireLayer As Boolean
    Get
      Return rbFireLayer.Checked
    End Get
    Set(ByVal value As Boolean)
      ' Both radios are set explicitly so that the two modes are never checked together through
      ' this property.
      rbFireLayer.Checked = value
      rbFireGraphic.Checked = Not value
    End Set
  End Property
  Public ReadOnly Property SelectedFireLayer As IFeatureLayer
    Get
      If cbFireLayer.SelectedIndex = -1 Then
        Return Nothing
      End If
      ' Valid because cbFireLayer was filled from FeatureLayers in the same order by PrepareFire.
      Return FeatureLayers(cbFireLayer.SelectedIndex)
    End Get
  End Property

  Public ReadOnly Property ExistFireLayerSelect As Boolean
    Get
      Return bExistFireLayerSelect
    End Get
  End Property
  Public ReadOnly Property IsFireLayerSelect As Boolean
      Get
        ' bExistFireLayerSelect is computed when the fire layer changes, not when this is read, so
        ' a selection made later is not seen.
        Return ckFireSelect.Checked And ExistFireLayerSelect
      End Get
    End Property

    Public ReadOnly Property FireLayerFieldArea As IField
      Get
        If SelectedFireLayer Is Nothing Then
          Return Nothing
        End If
        ' The combo items before the trailing "постоянно для всех" item line up one-to-one with
        ' FireAreaFields, because both are built from the same list in
        ' cbFireLayer_SelectedIndexChanged.
        Return FireAreaFields(cbFireLayerArea.SelectedIndex)
      End Get

    End Property
    Public ReadOnly Property FireLayerFieldDate As IField
      Get
        If SelectedFireLayer Is Nothing Then
          Return Nothing
        End If
        ' Items before the trailing "постоянно для всех" item line up with FireDateFields.
        Return FireDateFields(cbFireLayerDate.SelectedIndex)
      End Get
    End Property

    Public Property FireLayerConstArea As Double
      Get
        Return seFireLayerArea.Value
      End Get
      Set(ByVal value As Double)
        seFireLayerArea.Value = value
      End Set
    End Property

    Public Property FireLayerConstDate As DateTime
      Get
        Return dtpFireLayerDate.Value
      End Get
      Set(ByVal value As DateTime)
        dtpFireLayerDate.Value = value
      End Set
    End Property

#Region "Listbox"
    Public ReadOnly Property IsFireLayerPolygon As Boolean
      Get
        ' cbFireLayer_SelectedIndexChanged disables the area combo exactly for polygon layers, so
        ' this reflects the layer chosen when that handler last ran.
        Return Not cbFireLayerArea.Enabled
      End Get
    End Property
    Public ReadOnly Property IsFireLayerConstArea As Boolean
      Get
        ' True whenever the last item is selected. For a polygon layer the only item is
        ' "определяется из фигуры" (Items.Count 1, index 0), so this is True there as well, and
        ' IsFireLayerPolygon needs to be checked first.
        Return cbFireLayerArea.SelectedIndex = cbFireLayerArea.Items.Count - 1
      End Get
    End Property
    Public ReadOnly Property IsFireLayerConstDate As Boolean
      Get
        ' When the layer has no date fields, the combo holds only the constant item, so this is
        ' True.
        Return cbFireLayerDate.SelectedIndex = cbFireLayerDate.Items.Count - 1
      End Get
    End Property
#End Region

  Public ReadOnly Property GraphicFire As IGeometry
    Get
      Return geomGraphicFire
    End Get
  End Property

  Public Property GraphicFireArea As Double
    Get
      Return seFireGraphicArea.Value
    End Get
    Set(ByVal value As Double)
      seFireGraphicArea.Value = value
    End Set
  End Property

  Public Property GraphicFireDate As DateTime
    Get
      Return dtpFireGraphicDate.Value
    End Get
    Set(ByVal value As DateTime)
      dtpFireGraphicDate.Value = value
    End Set
  End Property
#End Region

#Region "Fire Layer"
  Private Sub rbFire_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbFireLayer.CheckedChanged, rbFireGraphic.CheckedChanged
    ' The layer group is shown whenever the graphic option is unchecked, including when neither
    ' option is checked.
    gbFireGraphic.Visible = rbFireGraphic.Checked
    gbFireLayer.Visible = Not rbFireGraphic.Checked
  End Sub

  Private Sub cbFireLayer_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cbFireLayer.SelectedIndexChanged
    If (SelectedFireLayer Is Nothing) Then
      Exit Sub
    End If
    lastFire = SelectedFireLayer.Name

    ' The cast to IFeatureSelection reads the layer's current selection set. The "selected only"
    ' checkbox is shown only when that set is not empty.
    bExistFireLayerSelect = CType(SelectedFireLayer, IFeatureSelection).SelectionSet.Count > 0
    ckFireSelect.Visible = ExistFireLayerSelect

    ' Polygon layers take their area from the shape, so the field combo and the constant spinner
    ' are both disabled for them.
    cbFireLayerArea.Enabled = SelectedFireLayer.FeatureClass.ShapeType <> esriGeometryType.esriGeometryPolygon
    seFireLayerArea.Enabled = SelectedFireLayer.FeatureClass.ShapeType <> esriGeometryType.esriGeometryPolygon

    FireAreaFields = GetLayerFields(SelectedFireLayer, True)
    FireDateFields = GetLayerDateFields(SelectedFireLayer)

    cbFireLayerArea.Items.Clear()
    If SelectedFireLayer.FeatureClass.ShapeType <> esriGeometryType.esriGeometryPolygon Then
      Dim fld As IField
      For Each fld In FireAreaFields
        Dim dli As New Telerik.WinControls.UI.RadListDataItem
        dli.Text = fld.AliasName
        cbFireLayerArea.Items.Add(dli)
      Next
      cbFireLayerArea.Items.Add("постоянно для всех")
    Else
      cbFireLayerArea.Items.Add("определяется из фигуры")
    End If
    ' The default is the last item, the constant or from-shape entry. Setting it raises
    ' cbFireLayerArea_SelectedIndexChanged, which shows the constant input.
    cbFireLayerArea.SelectedIndex = cbFireLayerArea.Items.Count - 1

    cbFireLayerDate.Items.Clear()
    For Each fld As IField In FireDateFields
      Dim dli As New Telerik.WinControls.UI.RadListDataItem
      dli.Text = fld.AliasName
      cbFireLayerDate.Items.Add(dli)
    Next
    cbFireLayerDate.Items.Add("постоянно для всех")
    cbFireLayerDate.SelectedIndex = cbFireLayerDate.Items.Count - 1

  End Sub

  Private Sub cbFireLayerArea_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cbFireLayerArea.SelectedIndexChanged
    ' The spinner and label are visible only while the last item is selected. For a polygon layer
    ' that item is the from-shape entry, so the spinner is visible but disabled.
    seFireLayerArea.Visible = cbFireLayerArea.SelectedIndex = cbFireLayerArea.Items.Count - 1
    laFireLayerArea.Visible = cbFireLayerArea.SelectedIndex = cbFireLayerArea.Items.Count - 1
  End Sub

  Private Sub cbFireLayerDate_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cbFireLayerDate.SelectedIndexChanged
    ' The constant date picker is shown only when the trailing constant item is selected.
    dtpFireLayerDate.Visible = cbFireLayerDate.SelectedIndex = cbFireLayerDate.Items.Count - 1
  End Sub
#End Region

#Region "Period"
  Public Property IsPeriodValue As Boolean
    Get
      Return rbPeriodValue.Checked
    End Get
    Set(ByVal value As Boolean)
      ' Both radios are set so that exactly one period mode is checked.
      rbPeriodValue.Checked = value
      rbPeriodDate.Checked = Not value
    End Set
  End Property
  Public Property PeriodValue As Integer
    Get
      Return sePeriodValue.Value
    End Get
    Set(ByVal value As Integer)
      sePeriodValue.Value = value
    End Set
  End Property
  Public Property PeriodDate As DateTime
    Get
      Return dtpPeriodDate.Value
    End Get
    Set(ByVal value As DateTime)
      dtpPeriodDate.Value = value
    End Set
  End Property
  Public Property PeriodDateMax As Integer
    Get
      Return sePeriodDateMax.Value
    End Get
    Set(ByVal value As Integer)
      sePeriodDateMax.Value = value
    End Set
  End Property
  Public Property StepCalc As Integer
    Get
      Return seStepCalc.Value
    End Get
    Set(ByVal value As Integer)
      seStepCalc.Value = value
    End Set
  End Property
  Public Property StepSave As Integer
    Get
      Return seStepSave.Value
    End Get
    Set(ByVal value As Integer)
      seStepSave.Value = value
    End Set
  End Property
  Public Property StepSync As Boolean
    Get
      Return ckStepSync.Checked
    End Get
    Set(ByVal value As Boolean)
      ckStepSync.Checked = value
    End Set
  End Property

  Public Property IsProcessSingle As Boolean
    Get
      Return rbProcessSingle.Checked
    End Get
    Set(ByVal value As Boolean)
      rbProcessSingle.Checked = value
      rbProcessTogether.Checked = Not value
    End Set
  End Property
  Private Sub rbPeriod_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPeriodValue.CheckedChanged, rbPeriodDate.CheckedChanged
    ' The value mode shows the count spinner and its label. The date mode shows the end date, the
    ' maximum spinner and both of its labels.
    sePeriodValue.Visible = rbPeriodValue.Checked
    laPeriodValue.Visible = rbPeriodValue.Checked

    dtpPeriodDate.Visible = rbPeriodDate.Checked
    sePeriodDateMax.Visible = rbPeriodDate.Checked
    laPeriodDateMax.Visible = rbPeriodDate.Checked
    laPeriodDateMax2.Visible = rbPeriodDate.Checked
  End Sub
  Private Sub seStepCalc_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles seStepCalc.ValueChanged
    ' The step is in seconds and is shown as minutes and hours with one decimal. Example: 5400
    ' gives 90.0 min and 1.5 h, with separators following the current culture.
    laStepCalc.Text = "или " + Format(seStepCalc.Value / 60, "N1") + " мин.   или " + Format(seStepCalc.Value / 3600, "N1") + " ч."
    If ckStepSync.Checked Then
      ' While sync is on, the save step follows the calc step. Setting it raises
      ' seStepSave_ValueChanged, which updates its label.
      seStepSave.Value = seStepCalc.Value
    End If
  End Sub
  Private Sub seStepSave_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles seStepSave.ValueChanged
    ' Same conversion as the calc-step label: value/60 for minutes and value/3600 for hours.
    laStepSave.Text = "или " + Format(seStepSave.Value / 60, "N1") + " мин.   или " + Format(seStepSave.Value / 3600, "N1") + " ч."
  End Sub
  Private Sub ckStepSync_ToggleStateChanged(ByVal sender As System.Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles ckStepSync.ToggleStateChanged
    ' Turning sync on copies the value at once and locks the save spinner, so the save step then
    ' changes only through the calc step.
    If ckStepSync.Checked Then
      seStepSave.Value = seStepCalc.Value
    End If
    seStepSave.Enabled = Not ckStepSync.Checked
  End Sub
#End Region

  ''' <summary>
  ''' 0 is constant, 1 is changing and 2 is from a layer. Reading returns 2 when neither of the
  ''' first two radios is checked. The setter maps any value other than 1 or 2 to constant, so 5
  ''' gives 0.
  ''' </summary>
  Public Property TypeMeteo As Integer
    Get
      If rbMeteoConst.Checked Then Return 0
      If rbMeteoChange.Checked Then Return 1
      Return 2
    End Get
    Set(ByVal value As Integer)
      If value = 2 Then
        rbMeteoLayer.Checked = True
      ElseIf value = 1 Then
        rbMeteoChange.Checked = True
      Else
        rbMeteoConst.Checked = True
      End If
    End Set
  End Property
End Class
