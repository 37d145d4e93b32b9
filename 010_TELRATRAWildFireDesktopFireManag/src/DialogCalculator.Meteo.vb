' Holds the weather, vegetation and relief inputs of the calculator dialog. Weather comes in one
' of three modes: constant values, a table of changes over time, or fields read from a point
' layer. Most properties read and write the form controls directly, so the controls are the only
' storage. Radio buttons choose which mode's group box is shown. Rows for the change table come
' from a reused child dialog. Choosing a meteo layer refills the field combo boxes and guesses a
' default field for each one. A localization provider at the end supplies Russian wizard button
' captions.
Imports System.Drawing.Drawing2D
Imports TELRATRA.WildFire.Desktop.FireResult
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geodatabase
Imports TELRATRA.WildFire.Desktop.FireData
Imports Telerik.WinControls.Themes

Partial Public Class DialogCalculator
    Inherits Telerik.WinControls.UI.RadForm

#Region " Constant meteo "
    ''' <summary>
    ''' Constant-mode values keep no backing field: each get reads the spin editor and each set
    ''' writes it.
    ''' </summary>
    Public Property MeteoConstWindSpeed() As Double
        Get
            Return seMeteoConstWindSpeed.Value
        End Get
        Set(value As Double)
            seMeteoConstWindSpeed.Value = value
        End Set
    End Property
    Public Property MeteoConstWindDirection() As Double
        Get
            Return seMeteoConstWindDirection.Value
        End Get
        Set(value As Double)
            seMeteoConstWindDirection.Value = value
        End Set
    End Property
    Public Property MeteoConstTemperature() As Double
        Get
            Return seMeteoConstTemperature.Value
        End Get
        Set(value As Double)
            seMeteoConstTemperature.Value = value
        End Set
    End Property
    Public Property MeteoConstHumidity() As Double
        Get
            Return seMeteoConstHumidity.Value
        End Get
        Set(value As Double)
            seMeteoConstHumidity.Value = value
        End Set
    End Property
#End Region

#Region " Change gistory Meteo "
    ''' <summary>
    ''' Last values entered in the change dialog. DialogMeteoBefore seeds the dialog from them, and
    ''' DialogMeteoAfter stores the dialog's values back after OK.
    ''' </summary>
    Public Property MeteoSeveralWindSpeed() As Double
    Public Property MeteoSeveralWindDirection() As Double
    Public Property MeteoSeveralTemperature() As Double
    Public Property MeteoSeveralHumidity() As Double

    ''' <summary>
    ''' Each read clears and refills the same list instance from the grid, so a list obtained
    ''' earlier is overwritten by the next read. An empty grid gives an empty list. Cell order 0 to
    ''' 4 is date, wind speed, wind direction, temperature and humidity, matching SetMeteoChangeList
    ''' and buSeveralAdd_Click.
    ''' </summary>
    Public ReadOnly Property MeteoChangeList As List(Of SMeteo)
        Get
            If listMeteoChangeList Is Nothing Then listMeteoChangeList = New List(Of SMeteo)
            listMeteoChangeList.Clear()

            For Each r As Telerik.WinControls.UI.GridViewRowInfo In Me.taMeteoChange.Rows
                Dim m As New SMeteo()
                ' Cell values are Object and are converted implicitly to the SMeteo member types
                ' on assignment.
                m.MeteoDate = r.Cells(0).Value
                m.WindSpeed = r.Cells(1).Value
                m.WindDirection = r.Cells(2).Value
                m.Temperature = r.Cells(3).Value
                m.Humidity = r.Cells(4).Value

                listMeteoChangeList.Add(m)
            Next

            Return listMeteoChangeList
        End Get
    End Property

    ''' <summary>
    ''' Replaces every existing row. The column order must stay in step with what MeteoChangeList
    ''' reads back.
    ''' </summary>
    Public Sub SetMeteoChangeList(Meteos As List(Of SMeteo))
        Me.taMeteoChange.Rows.Clear()
        For Each m As SMeteo In Meteos
            Dim r As Telerik.WinControls.UI.GridViewRowInfo = Me.taMeteoChange.Rows.AddNew
            r.Cells(0).Value = m.MeteoDate
            r.Cells(1).Value = m.WindSpeed
            r.Cells(2).Value = m.WindDirection
            r.Cells(3).Value = m.Temperature
            r.Cells(4).Value = m.Humidity
        Next
    End Sub


    ''' <summary>
    ''' The setter writes both radio buttons, so exactly one of the pair ends up checked whatever
    ''' value is passed.
    ''' </summary>
    Public Property IsMeteoChangeSmooth() As Boolean
        Get
            Return rbMeteoChangeSmooth.Checked
        End Get
        Set(value As Boolean)
            rbMeteoChangeSmooth.Checked = value
            rbMeteoChangeSharp.Checked = Not value
        End Set
    End Property
#End Region

#Region " Meteo layer "
    ''' <summary>
    ''' Indexing PointLayers by the combo position assumes the combo items were added in the same
    ''' order as PointLayers. With no selection (-1) the result is Nothing.
    ''' </summary>
    Public ReadOnly Property SelectedMeteoLayer() As IFeatureLayer
        Get
            If cbMeteoLayer.SelectedIndex = -1 Then Return Nothing
            Return PointLayers(cbMeteoLayer.SelectedIndex)
        End Get
    End Property

    Public Property MeteoLayerRadiusFind() As Integer
        Get
            Return seMeteoLayerRadiusFind.Value
        End Get
        Set(value As Integer)
            seMeteoLayerRadiusFind.Value = value
        End Set
    End Property

    Public Property MeteoLayerWindSpeed() As Double
        Get
            Return seMeteoLayerWindSpeed.Value
        End Get
        Set(value As Double)
            seMeteoLayerWindSpeed.Value = value
        End Set
    End Property

    Public Property MeteoLayerWindDirection() As Double
        Get
            Return seMeteoLayerWindDirection.Value
        End Get
        Set(value As Double)
            seMeteoLayerWindDirection.Value = value
        End Set
    End Property

    Public Property MeteoLayerTemperature() As Double
        Get
            Return seMeteoLayerTemperature.Value
        End Get
        Set(value As Double)
            seMeteoLayerTemperature.Value = value
        End Set
    End Property

    Public Property MeteoLayerHumidity() As Double
        Get
            Return seMeteoLayerHumidity.Value
        End Get
        Set(value As Double)
            seMeteoLayerHumidity.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Like IsMeteoChangeSmooth, this sets both buttons so that only one of them stays checked.
    ''' </summary>
    Public Property IsMeteoLayerSmooth() As Boolean
        Get
            Return rbMeteoLayerSmooth.Checked
        End Get
        Set(value As Boolean)
            rbMeteoLayerSmooth.Checked = Value
            rbMeteoLayerSharp.Checked = Not Value
        End Set
    End Property

    Public Property IsMeteoLayerDateChange() As Boolean
        Get
            Return ckMeteoLayerDatetime.Checked
        End Get
        Set(Value As Boolean)
            ckMeteoLayerDatetime.Checked = Value
        End Set
    End Property

    ''' <summary>
    ''' Indexes MeteoDateFields rather than MeteoFields, because the date combo is filled from the
    ''' date-field list.
    ''' </summary>
    Public ReadOnly Property MeteoLayerFieldDate() As IField
        Get
            If cbMeteoLayerDateTime.SelectedIndex = -1 Then Return Nothing
            Return MeteoDateFields(cbMeteoLayerDateTime.SelectedIndex)
        End Get
    End Property

    ''' <summary>
    ''' All four value combos list the same MeteoFields aliases in the same order, so a combo
    ''' position maps straight back to a field.
    ''' </summary>
    Public ReadOnly Property MeteoLayerFieldWindSpeed() As IField
        Get
            If cbMeteoLayerWindSpeed.SelectedIndex = -1 Then Return Nothing
            Return MeteoFields(cbMeteoLayerWindSpeed.SelectedIndex)
        End Get
    End Property

    Public ReadOnly Property MeteoLayerFieldWindDirection() As IField
        Get
            If cbMeteoLayerWindDirection.SelectedIndex = -1 Then Return Nothing
            Return MeteoFields(cbMeteoLayerWindDirection.SelectedIndex)
        End Get
    End Property

    Public ReadOnly Property MeteoLayerFieldTemperature() As IField
        Get
            If cbMeteoLayerTemperature.SelectedIndex = -1 Then Return Nothing
            Return MeteoFields(cbMeteoLayerTemperature.SelectedIndex)
        End Get
    End Property

    Public ReadOnly Property MeteoLayerFieldHumidity() As IField
        Get
            If cbMeteoLayerHumidity.SelectedIndex = -1 Then Return Nothing
            Return MeteoFields(cbMeteoLayerHumidity.SelectedIndex)
        End Get
    End Property

#End Region

#Region " Main meteo code "
    ''' <summary>
    ''' One handler serves all three mode buttons. It recomputes every box's visibility from the
    ''' current checked states, so the extra event from the button being unchecked does no harm.
    ''' </summary>
    Private Sub rbMeteo_CheckedChanged(sender As Object, e As EventArgs) Handles rbMeteoLayer.CheckedChanged, _
                                                                                       rbMeteoConst.CheckedChanged, _
                                                                                       rbMeteoChange.CheckedChanged
        gbMeteoConst.Visible = rbMeteoConst.Checked
        gbMeteoChange.Visible = rbMeteoChange.Checked
        gbMeteoLayer.Visible = rbMeteoLayer.Checked
    End Sub

#End Region

#Region " Constant meteo "
    ''' <summary>
    ''' The arrow's paint handler reads this value, so a repaint is forced on each change.
    ''' </summary>
    Private Sub seMeteoConstWindDirection_ValueChanged(sender As Object, e As EventArgs) Handles seMeteoConstWindDirection.ValueChanged
        paArrow.Refresh()
    End Sub

    ''' <summary>
    ''' Rotates about (26,26) by the direction plus 45 degrees. For example, a direction of 90 gives
    ''' a 135-degree turn. Scale is prepended by default, so drawing coordinates are reduced to a
    ''' quarter before that rotation applies.
    ''' </summary>
    Private Sub paArrow_Paint(sender As Object, e As PaintEventArgs) Handles paArrow.Paint
        Dim Angle As Double = seMeteoConstWindDirection.Value

        Dim mx As New Matrix
        Dim center As New Point(26, 26)
        mx.RotateAt(Angle + 45, center)
        mx.Scale(0.25, 0.25)
        e.Graphics.Transform = mx
        mx.Dispose()
        e.Graphics.DrawImage(PictureBox1.Image, center)
    End Sub

    ''' <summary>
    ''' Each of the eight menu items carries a direction in its Tag. Assigning that Tag to the spin
    ''' editor raises ValueChanged, which redraws the arrow.
    ''' </summary>
    Private Sub RadMenuItemDirect_Click(sender As Object, e As EventArgs) Handles RadMenuItem1.Click, RadMenuItem2.Click, _
                                                                                 RadMenuItem3.Click, RadMenuItem4.Click, _
                                                                                 RadMenuItem5.Click, RadMenuItem6.Click, _
                                                                                 RadMenuItem7.Click, RadMenuItem8.Click
        Dim mi As Telerik.WinControls.UI.RadMenuItem = sender
        Me.seMeteoConstWindDirection.Value = mi.Tag
    End Sub
#End Region

#Region " Change gistory Meteo "

    ''' <summary>
    ''' Copies the remembered values into the child dialog's editors. The date is not seeded.
    ''' </summary>
    Private Sub DialogMeteoBefore()
        diaMeteo.seWindSpeed.Value = MeteoSeveralWindSpeed
        diaMeteo.seWindDirection.Value = MeteoSeveralWindDirection
        diaMeteo.seTemperature.Value = MeteoSeveralTemperature
        diaMeteo.seHumidity.Value = MeteoSeveralHumidity
    End Sub
    Private Sub DialogMeteoAfter()
        MeteoSeveralWindSpeed = diaMeteo.seWindSpeed.Value
        MeteoSeveralWindDirection = diaMeteo.seWindDirection.Value
        MeteoSeveralTemperature = diaMeteo.seTemperature.Value
        MeteoSeveralHumidity = diaMeteo.seHumidity.Value
    End Sub

    ''' <summary>
    ''' The child dialog is created once and then reused. It is seeded from the saved values only on
    ''' first creation, and later opens show whatever it last held. Cancel adds nothing. On OK the
    ''' values are remembered and appended as a row in the column order that MeteoChangeList
    ''' expects.
    ''' </summary>
    Private Sub buSeveralAdd_Click(sender As Object, e As EventArgs) Handles buSeveralAdd.Click
        If diaMeteo Is Nothing Then
            diaMeteo = New DialogMeteo
            Me.DialogMeteoBefore()
        End If
        If Not (diaMeteo.ShowDialog = Windows.Forms.DialogResult.OK) Then Exit Sub

        Me.DialogMeteoAfter()
        Dim r As Telerik.WinControls.UI.GridViewRowInfo = taMeteoChange.Rows.AddNew
        r.Cells(0).Value = diaMeteo.dtpDate.Value
        r.Cells(1).Value = diaMeteo.seWindSpeed.Value
        r.Cells(2).Value = diaMeteo.seWindDirection.Value
        r.Cells(3).Value = diaMeteo.seTemperature.Value
        r.Cells(4).Value = diaMeteo.seHumidity.Value
    End Sub

    ''' <summary>
    ''' Deletes only the first selected row. With no selection it does nothing.
    ''' </summary>
    Private Sub buSeveralDelete_Click(sender As Object, e As EventArgs) Handles buSeveralDelete.Click
        If taMeteoChange.SelectedRows.Count = 0 Then Exit Sub
        taMeteoChange.SelectedRows(0).Delete()
    End Sub

    Private Sub buSeveralClear_Click(sender As Object, e As EventArgs) Handles buSeveralClear.Click
        taMeteoChange.Rows.Clear()
    End Sub

#End Region

#Region " Metro Layer "
    ''' <summary>
    ''' Remembers the layer name and rebuilds MeteoFields. The four value combos are filled with the
    ''' same aliases in the same order, so the Field properties can index MeteoFields directly. Each
    ''' combo then gets a default chosen by Russian or English name fragments.
    ''' </summary>
    Private Sub cbMeteoLayer_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cbMeteoLayer.SelectedIndexChanged
        If SelectedMeteoLayer Is Nothing Then Exit Sub
        lastMeteo = SelectedMeteoLayer.Name
        MeteoFields = GetLayerFields(SelectedMeteoLayer, True)

        cbMeteoLayerWindSpeed.Items.Clear()
        cbMeteoLayerWindDirection.Items.Clear()
        cbMeteoLayerTemperature.Items.Clear()
        cbMeteoLayerHumidity.Items.Clear()

        If MeteoFields.Count > 0 Then
            For Each fe As ESRI.ArcGIS.Geodatabase.IField In MeteoFields
                cbMeteoLayerWindSpeed.Items.Add(fe.AliasName)
                cbMeteoLayerWindDirection.Items.Add(fe.AliasName)
                cbMeteoLayerTemperature.Items.Add(fe.AliasName)
                cbMeteoLayerHumidity.Items.Add(fe.AliasName)
            Next

            cbMeteoLayerWindSpeed.SelectedIndex = DefineFieldNearName({"скорость", "speed"})
            cbMeteoLayerWindDirection.SelectedIndex = DefineFieldNearName({"направление", "direct"})
            cbMeteoLayerTemperature.SelectedIndex = DefineFieldNearName({"температура", "temperat"})
            cbMeteoLayerHumidity.SelectedIndex = DefineFieldNearName({"влажность", "humidity"})
        End If

        ' The date checkbox is enabled only when the layer has date fields. The date combo is
        ' enabled only while that checkbox is both checked and enabled.
        MeteoDateFields = GetLayerDateFields(SelectedMeteoLayer)
        ckMeteoLayerDatetime.Enabled = MeteoDateFields.Count > 0
        cbMeteoLayerDateTime.Enabled = ckMeteoLayerDatetime.Checked And ckMeteoLayerDatetime.Enabled
        cbMeteoLayerDateTime.Items.Clear()
        If MeteoDateFields.Count > 0 Then
            For Each fe As ESRI.ArcGIS.Geodatabase.IField In MeteoDateFields
                cbMeteoLayerDateTime.Items.Add(fe.AliasName)
            Next
            ' When date fields exist, the last one is preselected.
            cbMeteoLayerDateTime.SelectedIndex = cbMeteoLayerDateTime.Items.Count - 1
        End If

    End Sub

    ' Поиск индекса поля с наиболее похожим названием
    Private Function DefineFieldNearName(names As String()) As Integer
        ' Compares case-insensitively and checks the name or alias of each field, in MeteoFields
        ' order, against each fragment. The first field that matches wins. If nothing matches, the
        ' last field is used, and an empty list gives -1. Example: for fields ID, WIND_SPEED,
        ' TEMP, the fragments {"скорость","speed"} give 1, while {"влажность","humidity"} match
        ' nothing and give 2.
        Dim Result As Integer = -1
        For i = 0 To MeteoFields.Count - 1
            Dim field As IField = MeteoFields(i)
            For Each name As String In names
                If UCase(field.Name).Contains(UCase(name)) Or UCase(field.AliasName).Contains(UCase(name)) Then
                    Result = i
                    Exit For
                End If
            Next
            ' Leaving the outer loop on the first hit keeps the earliest matching field.
            If Not Result = -1 Then Exit For
        Next
        If Result = -1 Then Result = MeteoFields.Count - 1

        Return Result
    End Function

    Private Sub ckMeteoLayerDatetime_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles ckMeteoLayerDatetime.ToggleStateChanged
        ' Same enablement rule as in the layer handler, reapplied whenever the checkbox is
        ' toggled.
        cbMeteoLayerDateTime.Enabled = ckMeteoLayerDatetime.Checked And ckMeteoLayerDatetime.Enabled
    End Sub

#End Region

#Region " Vegetation "
    Public Property VegetationUse() As Boolean
        Get
            Return ckVegetationUse.Checked
        End Get
        Set(value As Boolean)
            ckVegetationUse.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Indexes PolygonLayers by combo position, so the combo must list the layers in that same
    ''' order.
    ''' </summary>
    Public ReadOnly Property SelectedVegetationClass() As IFeatureLayer
        Get
            If cbVegetationLayer.SelectedIndex = -1 Then Return Nothing
            Return PolygonLayers(cbVegetationLayer.SelectedIndex)
        End Get
    End Property

    Private Sub cbVegetationLayer_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cbVegetationLayer.SelectedIndexChanged
        If SelectedVegetationClass Is Nothing Then Exit Sub
        ' Stores the chosen layer's name in lastVegetation; nothing else changes.
        lastVegetation = SelectedVegetationClass.Name
    End Sub

#End Region

#Region " Relief "
    ''' <summary>
    ''' The getter also requires the checkbox to be enabled. Setting True on a disabled checkbox
    ''' therefore still reads back False.
    ''' </summary>
    Public Property ReliefUse() As Boolean
        Get
            Return ckReliefUse.Checked And ckReliefUse.Enabled
        End Get
        Set(value As Boolean)
            ckReliefUse.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Indexes RasterLayers by combo position. No selection gives Nothing.
    ''' </summary>
    Public ReadOnly Property SelectedReliefRaster() As IRasterLayer
        Get
            If cbReliefLayer.SelectedIndex = -1 Then Return Nothing
            Return RasterLayers(cbReliefLayer.SelectedIndex)
        End Get
    End Property

    Private Sub cbReliefLayer_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cbReliefLayer.SelectedIndexChanged
        If SelectedReliefRaster Is Nothing Then Exit Sub
        ' Stores the chosen raster layer's name in lastRelief.
        lastRelief = SelectedReliefRaster.Name
    End Sub

#End Region

End Class

''' <summary>
''' Supplies Russian captions for five wizard button ids. Any other id gets an empty string, so any
''' other wizard text it is asked for appears blank.
''' </summary>
Friend Class MyWizardLocalizationProvider
    Inherits Telerik.WinControls.UI.RadWizardLocalizationProvider

    Public Overrides Function GetLocalizedString(id As String) As String
        Select Case id
            Case "BackButtonText"
                Return "<   Назад"
            Case "NextButtonText"
                Return "Вперед   >"
            Case "CancelButtonText"
                Return "Отмена"
            Case "FinishButtonText"
                Return "Финиш"
            Case "HelpButtonText"
                ' The html tags make the Help caption render underlined.
                Return "<html><u>Справка</u></html>"
            Case Else
                Return String.Empty
        End Select
    End Function
End Class
