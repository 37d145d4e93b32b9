' Setup dialog that lists resource sources and fire models, lets the user pick a file geodatabase
' for monitoring data and create its structure, and runs the setup of the selected resource or
' model. The caller assigns Resources, Models and Monitoring, then calls Prepare before showing
' the dialog. Each list box is filled in the same order as its source list, so a selected index is
' used directly as an index into that list.
Imports TELRATRA.WildFire.Desktop.Interface
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Data
Imports ESRI.ArcGIS.Catalog
Imports ESRI.ArcGIS.CatalogUI

Public Class DialogSetup
   Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
      Me.DialogResult = System.Windows.Forms.DialogResult.OK
      Me.Close()
   End Sub

   Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
      Me.DialogResult = DialogResult.Cancel
      Me.Close()
   End Sub


   Public Property Monitoring As IMonitoringManager
   Public Property Resources As List(Of IResourceSource)
   Public Property Models As List(Of IFireModel)

   ''' <summary>
   ''' Call this once, after Resources and Models are assigned: each list is iterated and its items
   ''' are appended without clearing the list boxes first.
   ''' </summary>
   Public Sub Prepare()
      PrepareResource()
      PrepareModels()
   End Sub

   Private Sub PrepareResource()
      Dim item As DescriptionTextListDataItem
      ' Items are appended in list order, so entry i of lbResource is Resources(i), which
      ' SelectedResource relies on.
      For Each res As IResourceSource In Resources
         item = New DescriptionTextListDataItem
         item.Text = res.Name
         item.DescriptionText = res.FullName
         lbResource.Items.Add(item)
      Next
      ' With an empty list the selection stays at -1, so SelectedResource returns Nothing and the
      ' setup button does nothing.
      If lbResource.Items.Count > 0 Then
         lbResource.SelectedIndex = 0
      End If
   End Sub

   Private Sub PrepareModels()
      Dim item As DescriptionTextListDataItem
      For Each model As IFireModel In Models
         item = New DescriptionTextListDataItem
         item.Text = model.Name
         item.DescriptionText = model.FullName
         lbModel.Items.Add(item)
      Next
      ' Selecting the first model raises SelectedIndexChanged, which sets whether buModelSetup is
      ' enabled.
      If lbModel.Items.Count > 0 Then
         lbModel.SelectedIndex = 0
      End If
   End Sub

#Region "Monitoring"

   Private Sub buMonitoringDB_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buMonitoringDB.Click
      Dim pGxDialog As IGxDialog = New GxDialogClass()
      Dim filter As IGxObjectFilter = New GxFilterFileGeodatabasesClass()
      pGxDialog.ObjectFilter = filter
      pGxDialog.Title = "Выберите файловую базу геоданных для хранения данных мониторинга"
      Dim pEnumGxObject As IEnumGxObject = Nothing
      ' Only a confirmed choice fills the text box, with the full path of the first selected
      ' geodatabase. Cancelling leaves the previous text unchanged.
      If (pGxDialog.DoModalOpen(0, pEnumGxObject)) Then
         edMonitoringDB.Text = pEnumGxObject.Next().FullName
      End If
      pGxDialog = Nothing
      filter = Nothing
   End Sub

   Private Sub buMonitoringCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buMonitoringCreate.Click
      If Monitoring Is Nothing Then
         Exit Sub
      End If
      ' The path is taken from the text box as it stands, whether it was picked or typed. A
      ' success or failure message is shown.
      If Monitoring.VerifyOrCreateGDB(edMonitoringDB.Text) Then
         MessageBox.Show("Структура базы геоданных создана успешно!")
      Else
         MessageBox.Show("Не удалось создать структуру базы геоданных")
      End If
   End Sub

#End Region

#Region "Resources"

   Private ReadOnly Property SelectedResource As IResourceSource
      Get
         If lbResource.SelectedIndex = -1 Then
            Return Nothing
         End If
         Return Resources(lbResource.SelectedIndex)
      End Get
   End Property

   Private Sub buResourceSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buResourceSetup.Click
      If SelectedResource Is Nothing Then
         Exit Sub
      End If
      SelectedResource.MasterSetup()
   End Sub

#End Region

#Region "Model"

   Private ReadOnly Property SelectedModel As IFireModel
      Get
         If lbModel.SelectedIndex = -1 Then
            Return Nothing
         End If
         Return Models(lbModel.SelectedIndex)
      End Get
   End Property

   Private Sub lbModel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles lbModel.SelectedIndexChanged
      If SelectedModel Is Nothing Then
         buModelSetup.Enabled = False
      Else
         ' Model setup is offered only when the model reports that it has parameters.
         buModelSetup.Enabled = SelectedModel.IsParameterExist
      End If
   End Sub

   Private Sub buModelSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buModelSetup.Click
      If SelectedModel Is Nothing Then
         Exit Sub
      End If
      SelectedModel.MasterSetup(True)
   End Sub


#End Region

End Class
