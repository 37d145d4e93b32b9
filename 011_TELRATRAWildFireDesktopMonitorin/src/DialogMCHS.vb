' Lets the user choose an Excel file and fills the cbSheet combo box with the tables that the
' ArcGIS Excel workspace finds in it, then selects one. buOpen_Click takes a path from the oXLS
' file dialog and calls DefineSheet, which other code can also call with a sheet name to
' preselect. OK and Cancel set DialogResult and close the form.
Imports Telerik.WinControls.UI
Imports ESRI.ArcGIS.Geodatabase
Public Class DialogMCHS
    Public Sub New()

        ' Этот вызов является обязательным для конструктора форм Windows Form.
        InitializeComponent()

        ' Добавьте все инициализирующие действия после вызова InitializeComponent().
        cbSheet.Items.Clear()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub buOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buOpen.Click
        If oXLS.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        edFile.Text = oXLS.FileName

        ' An empty sheet name means the first listed table gets selected.
        DefineSheet(edFile.Text, "")
    End Sub
    Public Sub DefineSheet(ByVal filename As String, ByVal sheetName As String)
        cbSheet.Items.Clear()
        Dim workspaceFactory As IWorkspaceFactory
        workspaceFactory = New ESRI.ArcGIS.DataSourcesOleDB.ExcelWorkspaceFactoryClass
        Dim featureWorkspace As IWorkspace
        Try
            ' Create a workspace.
            featureWorkspace = workspaceFactory.OpenFromFile(filename, 0)
            Dim enumDataset As IEnumDataset = featureWorkspace.Datasets(esriDatasetType.esriDTTable)
            Dim dataset As IDataset = enumDataset.Next()
            ' Holds the index to select: it becomes 0 when no name is wanted, or Items.Count just
            ' before the match is added. For tables A, B, C with "B", it becomes 1.
            Dim idxt As Integer = -1
            While Not (dataset Is Nothing)
                If sheetName = "" Then
                    idxt = 0
                Else
                    If sheetName = dataset.Name Then
                        idxt = cbSheet.Items.Count
                    End If
                End If
                Dim lm As New Telerik.WinControls.UI.RadListDataItem
                lm.Text = dataset.Name
                cbSheet.Items.Add(lm)
                dataset = enumDataset.Next()

            End While
            ' With no match, idxt is still -1 and the first table is selected. If an exception
            ' occurs, it is swallowed and the list keeps whatever was added before the error.
            If cbSheet.Items.Count > 0 Then
                If idxt <> -1 Then
                    cbSheet.SelectedIndex = idxt
                Else
                    cbSheet.SelectedIndex = 0
                End If
            End If

        Catch ex As Exception

        Finally

            ' Releases the COM workspace even after an error.
            If featureWorkspace IsNot Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(featureWorkspace)
            featureWorkspace = Nothing

        End Try
    End Sub
End Class
