Imports System.IO
Imports TELRATRA.WildFire.Desktop.Interface

''' <summary>
''' Описание модуля: сведения о лицензии (InfoClass), запрос и получение лицензии
''' </summary>
Public Class DescriptionClass
    Implements IDescription

    ''' <summary>
    ''' Shown in edLicensee when no licence can be read; buQuery_Click compares the box with this
    ''' text to tell a licensed name from none.
    ''' </summary>
    Private Const sNoLicence As String = "Пользователь без лицензии"
    Private dia As DialogDescription
    ''' <summary>
    ''' Taken from the dialog's buttons in MasterDescription; because they are WithEvents, that
    ''' assignment attaches the Click handlers below, and setting them to Nothing detaches them.
    ''' </summary>
    Private WithEvents buQuery As Button
    Private WithEvents buAnswer As Button
    ''' <summary>
    ''' Result of MasterDescription: reset there, and set True only when buAnswer_Click copies a
    ''' licence file.
    ''' </summary>
    Private bInstall As Boolean

    ''' <summary>
    ''' True, если установлен файл лицензии
    ''' </summary>
    Public Function MasterDescription() As Boolean Implements IDescription.MasterDescription
        bInstall = False
        dia = New DialogDescription
        ' The buttons must be taken before ShowDialog, which blocks until the dialog closes.
        buQuery = dia.buQuery
        buAnswer = dia.buAnswer
        ShowLicence()
        dia.ShowDialog()
        buQuery = Nothing
        buAnswer = Nothing
        dia.Dispose()
        Return bInstall
    End Function

    ' файл лицензии, который читает ModuleWildFire.LoadWildfire
    Private ReadOnly Property FileLicence() As String
        Get
            ' Common application data is shared by every user of the machine, while SetupClass
            ' keeps its settings in the per-user folder; both folders are made on each read, so
            ' File.Copy has a target.
            Dim pathIG As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\TELRATRA"
            If Not File.Exists(pathIG) Then Directory.CreateDirectory(pathIG)
            pathIG = pathIG & "\WILDFIRE"
            If Not File.Exists(pathIG) Then Directory.CreateDirectory(pathIG)
            Return pathIG & "\Wildfire.telratra"
        End Get
    End Property

    ' сведения о лицензии для показа; без WMI (InfoClass.New) или без файла - "без лицензии"
    Private Sub ShowLicence()
        Dim info As InfoClass = Nothing
        ' Any failure in creating or loading InfoClass is dropped here; with no file, info stays
        ' Nothing and the box shows sNoLicence.
        Try
            If File.Exists(FileLicence) Then
                info = New InfoClass
                info.LoadX(FileLicence)
            End If
        Catch ex As Exception
        End Try
        If info Is Nothing OrElse info.dataUser = "" Then
            dia.edLicensee.Text = sNoLicence
        Else
            dia.edLicensee.Text = info.dataUser
            dia.laNumber.Text = info.dataNumber
            dia.edLimitation.Text = info.dataLimit
            dia.edLifeTime.Text = info.dataDate
            Dim names() As String = {"мониторинг", "прогноз", "ВНИИ ГО ЧС", "ВНИИ ПБ ЧС", "Автомат"}
            Dim vals() As String = {info.sysMon, info.sysFor, info.modGALTAREX, info.modSOLTENOR, info.modCellul}
            dia.edComponents.Clear()
            ' names and vals are paired by index, so both must keep five entries in the same
            ' order; a component is listed only if its value reads, for example, "прогноз да".
            For i As Integer = 0 To 4
                If vals(i) = names(i) & " да" Then dia.edComponents.AppendText(names(i) & vbCrLf)
            Next
        End If
        dia.LicNumber()
    End Sub

    Private Sub buQuery_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buQuery.Click
        If dia.s_File.ShowDialog(dia) <> DialogResult.OK Then Exit Sub
        Try
            ' новый InfoClass: сведения этого компьютера (WMI), а не прочитанные из лицензии
            Dim info As New InfoClass
            ' With a licence read, the request carries the licensee from the file; otherwise it
            ' carries the Windows user name.
            info.dataUser = If(dia.edLicensee.Text = sNoLicence, Environment.UserName, dia.edLicensee.Text)
            info.SaveX(dia.s_File.FileName)
        Catch ex As Exception
            MessageBox.Show("Не удалось создать файл запроса: " & ex.Message)
        End Try
    End Sub

    Private Sub buAnswer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buAnswer.Click
        If dia.o_File.ShowDialog(dia) <> DialogResult.OK Then Exit Sub
        Try
            ' Overwrite is on, so a new answer replaces the installed licence; the file is copied
            ' unread, so if ShowLicence can't read it, it shows as without licence while bInstall
            ' stays True.
            File.Copy(dia.o_File.FileName, FileLicence, True)
            bInstall = True
        Catch ex As Exception
            MessageBox.Show("Не удалось установить файл лицензии: " & ex.Message)
            Exit Sub
        End Try
        ShowLicence()
    End Sub
End Class
