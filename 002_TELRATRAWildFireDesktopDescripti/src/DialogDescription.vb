' Opens a web page, a mail link, documentation PDFs or a folder in Explorer from link clicks, and
' shows or hides the licence-number labels. The document handlers pass a subfolder and file name
' to ShowFile, and the LiveWork handler passes a folder name to ShowCatalog. Both build paths
' under CatalogSystem, which is worked out once from the executing assembly's location and cached
' in sCatalogSystem. A missing target brings up a message box instead of a launch, and any
' exception thrown by Process.Start is caught and ignored.
Imports System.Windows.Forms
Imports System.Reflection
Imports System.Diagnostics
Imports System.IO
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Public Class DialogDescription
    ''' <summary>
    ''' Cache behind CatalogSystem, filled on its first read.
    ''' </summary>
    Private sCatalogSystem As String
    Public Sub LicNumber()
        ' The number labels appear only when edLicensee holds something other than the fixed
        ' unlicensed-user text, so edLicensee must be filled before this is called.
        laN.Visible = edLicensee.Text <> "Пользователь без лицензии"
        laNumber.Visible = edLicensee.Text <> "Пользователь без лицензии"
    End Sub
    Private Sub llWWW_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llWWW.LinkClicked
        Try
            Dim proc As New Process()
            proc.StartInfo.FileName = "www.geofirm.example"
            proc.StartInfo.CreateNoWindow = True
            ' Any exception from Start is caught and ignored, so a failed launch leaves the dialog
            ' open with no message.
            proc.Start()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub llMail_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llMail.LinkClicked
        Try
            Dim proc As New Process()
            proc.StartInfo.FileName = "mailto:info@geofirm.example"
            proc.StartInfo.CreateNoWindow = True
            proc.Start()
        Catch ex As Exception
        End Try
    End Sub

#Region "File"
    Private Sub ShowFile(ByVal subCatalog As String, ByVal nameDocument As String)
        ' For example, a root of C:\App gives C:\App\Doc\ followed by the file name.
        Dim sPath = CatalogSystem & "\" & subCatalog & "\" & nameDocument
        ' The existence check lets the user see which file and folder are missing, instead of the
        ' launch failing with no message.
        If Not File.Exists(sPath) Then
            MessageBox.Show("Не найден файл '" & nameDocument & "' в каталоге '" & CatalogSystem & "\" & subCatalog & "'")
            Return
        End If
        Try
            Dim proc As New Process()
            proc.StartInfo.FileName = sPath
            proc.StartInfo.CreateNoWindow = True
            proc.Start()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub ShowCatalog(ByVal nameCatalog As String)
        Dim sPath = CatalogSystem & "\" & nameCatalog
        If Not Directory.Exists(sPath) Then
            MessageBox.Show("Не найден каталог'" & sPath & "'")
            Return
        End If
        Try
            Dim proc As New Process()
            proc.StartInfo.FileName = "explorer.exe"
            ' The path is passed as Explorer's argument, so Explorer opens that folder.
            proc.StartInfo.Arguments = sPath
            proc.Start()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub llDoc_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llDoc.LinkClicked
        ShowFile("Doc", "модуль - руководство пользователя.pdf")
    End Sub
    Private Sub llDescription_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llDescription.LinkClicked
        ShowFile("Doc", "модуль - спецификация.pdf")
    End Sub

    Private Sub llLiveWork_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llLiveWork.LinkClicked
        ShowCatalog("LiveWork")
    End Sub

    Private Sub llDemoMain_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llDemoMain.LinkClicked
        ShowFile("Demo", "модуль - обзор.pdf")
    End Sub

    Private Sub llDemoDetail_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llDemoDetail.LinkClicked
        ShowFile("Demo", "модуль - описание.pdf")
    End Sub
#End Region
    Private ReadOnly Property CatalogSystem() As String
        Get
            ' In VB, Nothing compares equal to "", so the first read computes the value even
            ' though the field starts unset.
            If sCatalogSystem = "" Then
                Dim assm As Assembly = Assembly.GetExecutingAssembly()
                Dim assmInEx As New FileInfo(assm.Location)
                Dim ishodDir As String = assmInEx.DirectoryName
                ' For an assembly in C:\App\Bin, n is 6 and Left returns C:\App, the parent of the
                ' assembly's folder.
                Dim n = ishodDir.LastIndexOf("\")
                sCatalogSystem = Strings.Left(ishodDir, n)
            End If
            Return sCatalogSystem
        End Get
    End Property

End Class
