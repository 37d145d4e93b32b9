' Runs a two-page wizard that picks a data resource and then the area to work with: a polygon
' layer, a graphic polygon or nothing. The caller fills ResourcesData, calls Prepare once, then
' Start, shows the dialog, and reads the result properties after OK. The combo box positions line
' up with the ResourcesData positions, and SelectedResource and the setup button rely on that. The
' field oldName keeps the last chosen layer name between Start calls so the same layer is chosen
' again.
Imports TELRATRA.WildFire.Desktop.Interface
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geometry
Imports Telerik.WinControls
Imports Telerik.WinControls.UI.Data
Imports Telerik.WinControls.UI

Public Class DialogSource
    Public Property ResourcesData As List(Of IResourceSource)

    Private Layers As List(Of IFeatureLayer)
    Private oldName As String

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Sets the shared provider for every RadWizard in the process, not just this one, each
        ' time a dialog is built.
        Telerik.WinControls.Localization.LocalizationProvider(Of RadWizardLocalizationProvider).CurrentProvider = New MyWizardLocalizationProvider()
        wizData.HelpButton.Visibility = ElementVisibility.Collapsed
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Sub Prepare()
        For Each res In ResourcesData
            Dim item As New DescriptionTextListDataItem()
            item.Text = res.Name
            item.DescriptionText = res.FullName
            cbResource.Items.Add(item)
        Next
        ' Selects the first resource, which raises cbResource_SelectedIndexChanged to fill the
        ' description and setup button.
        cbResource.SelectedIndex = 0
    End Sub

    Private grPolygon As IPolygon
    ''' <summary>
    ''' The radio buttons are set in two passes. For example, with no layers and no zone, rbGraphic
    ''' is first checked and rbLayer disabled; then rbGraphic is disabled and rbNothing checked.
    ''' </summary>
    Public Sub Start(Lays As List(Of IFeatureLayer), zone As IPolygon)
        wizData.SelectedPage = pageResource
        If Lays Is Nothing Then
            rbGraphic.Checked = True
            rbLayer.Enabled = False
        Else
            rbLayer.Enabled = True
        End If
        If Not Lays Is Nothing Then
            Layers = Lays
            ' Falls back to the first layer when no name matches oldName; with duplicate names the
            ' last match wins.
            Dim index As Integer = 0
            lbLayers.Items.Clear()
            For i = 0 To Layers.Count - 1
                lbLayers.Items.Add(Layers(i).Name)
                If Layers(i).Name = oldName Then
                    index = i
                End If
            Next
            lbLayers.SelectedIndex = index
        End If
        grPolygon = zone

        If zone Is Nothing Then
            rbGraphic.Enabled = False
            If rbLayer.Enabled Then
                rbLayer.Checked = True
            Else
                rbNothing.Checked = True
            End If
        Else
            rbGraphic.Enabled = True
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles wizData.Finish
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles wizData.Cancel
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub wizData_SelectedPageChanged(sender As Object, e As SelectedPageChangedEventArgs) Handles wizData.SelectedPageChanged
        If e.SelectedPage.Equals(Me.pageArea) Then
            wizData.NextButton.Visibility = ElementVisibility.Collapsed
            wizData.FinishButton.Visibility = ElementVisibility.Visible
        Else
            wizData.NextButton.Visibility = ElementVisibility.Visible
            wizData.FinishButton.Visibility = ElementVisibility.Collapsed
        End If

    End Sub

    ''' <summary>
    ''' SelectedPage is the page being left, so the checks run only when leaving pageResource;
    ''' setting Cancel keeps the wizard on that page.
    ''' </summary>
    Private Sub wizData_SelectedPageChanging(sender As Object, e As SelectedPageChangingEventArgs) Handles wizData.SelectedPageChanging
        If e.SelectedPage Is Nothing Then Return


        If e.SelectedPage.Equals(pageResource) Then
            If SelectedResource Is Nothing Then
                MessageBox.Show("Не выбран источник", "Предупреждение", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                e.Cancel = True
            ElseIf SelectedResource.CanRead = False Then
                MessageBox.Show("Ресурс не доступен. Проверьте ссылку на источник данных", "Предупреждение", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                e.Cancel = True
            End If


        End If
    End Sub


    Public ReadOnly Property SelectedResource As IResourceSource
        Get
            ' Maps the combo position straight into ResourcesData, which holds only while the two
            ' stay in the same order.
            Return If(cbResource.SelectedIndex = -1, Nothing, ResourcesData(cbResource.SelectedIndex))
        End Get
    End Property

    Private Sub cbResource_SelectedIndexChanged(sender As Object, e As PositionChangedEventArgs) Handles cbResource.SelectedIndexChanged
        If SelectedResource Is Nothing Then Return
        buResourceSetup.Enabled = SelectedResource.ExistsSetting
        edDescription.Text = SelectedResource.Description
    End Sub

    Private Sub buResourceSetup_Click(sender As Object, e As EventArgs) Handles buResourceSetup.Click
        If cbResource.SelectedIndex = -1 Then Return
        Dim res As IResourceSource = ResourcesData(cbResource.SelectedIndex)
        res.MasterSetup()
    End Sub


    ''' <summary>
    ''' Checked radio buttons are tested in this order, and rbNothing or no checked button gives
    ''' ETypeArea.Nothing.
    ''' </summary>
    Public ReadOnly Property TypeArea As ETypeArea
        Get
            If rbLayer.Checked Then
                Return ETypeArea.PolygonLayer
            ElseIf rbGraphic.Checked Then
                Return ETypeArea.GraphicPolygon
            Else
                Return ETypeArea.Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property SelectedLayer As IFeatureLayer
        Get
            If rbLayer.Checked Then

                ' Gives a layer only in layer mode, so it is Nothing whenever TypeArea is not
                ' PolygonLayer.
                Return If(lbLayers.SelectedIndex = -1, Nothing, Layers(lbLayers.SelectedIndex))
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property IsUseSelect As Boolean
        Get
            ' True only when the chosen layer has selected features and the box is ticked; a
            ' ticked box on a layer with no selection gives False.
            Return ckSelect.Enabled And ckSelect.Checked
        End Get
    End Property

    Public ReadOnly Property GraphicPolygon As IPolygon
        Get
            Return grPolygon
        End Get
    End Property

    ''' <summary>
    ''' Handles all three radio buttons so the list and checkbox follow the mode. The list handler
    ''' is called with Nothing arguments only to refresh ckSelect.Enabled.
    ''' </summary>
    Private Sub rbLayer_CheckedChanged(sender As Object, e As EventArgs) Handles rbLayer.CheckedChanged, rbGraphic.CheckedChanged, rbNothing.CheckedChanged
        lbLayers.Visible = rbLayer.Checked
        ckSelect.Visible = rbLayer.Checked

        lbLayers_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub lbLayers_SelectedIndexChanged(sender As Object, e As PositionChangedEventArgs) Handles lbLayers.SelectedIndexChanged
        If lbLayers.SelectedIndex = -1 Then Return
        ' Saved so a later Start call can pick this layer again.
        oldName = lbLayers.SelectedValue
        ' Assumes every layer in Layers also implements IFeatureSelection; otherwise the cast
        ' throws.
        Dim lay As IFeatureSelection = DirectCast(Layers(lbLayers.SelectedIndex), IFeatureSelection)
        ckSelect.Enabled = lay.SelectionSet.Count > 0
    End Sub

End Class
