Imports Xunit
Imports TELRATRA.WildFire.Desktop.Description

''' <summary>Module info (002): DialogDescription driven as a user would; the licence file goes where LoadWildfire reads it.</summary>
Public Class DescriptionTests
    Inherits ShellFixture
    ' the path ModuleWildFire.CatalogTELRATRA & "\Wildfire.telratra" names
    Private Shared ReadOnly Licence As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\TELRATRA\WILDFIRE\Wildfire.telratra"

    ' Shows the dialog's licence page; the user does act there and closes it.
    Private Shared Sub OnLicencePage(act As Action(Of DialogDescription))
        WhenShown(Of DialogDescription)(Sub(d)
                                            d.viewInfo.SelectedPage = d.pageLicense
                                            act(d)
                                            d.Close()
                                        End Sub)
    End Sub

    <Fact>
    Public Sub QueryWithoutComputerDataTellsTheUser()
        ' InfoClass reads the processor and board ids through WMI, which Mono lacks (and the request is
        ' encrypted with a key that is zero in this copy): no request file, a message instead.
        Start()
        Dim query = IO.Path.Combine(TempDir(), "query.qlic"), before As String = Nothing, told = False
        OnLicencePage(Sub(d)
                          before = d.edLicensee.Text
                          WhenFileDialogShown(query)
                          WhenShownNamed("MessageBoxForm", Sub(m)
                                                               told = True
                                                               m.Close()
                                                           End Sub)
                          d.buQuery.PerformClick()
                      End Sub)
        Sys.ModuleInfo()
        Assert.Equal("Пользователь без лицензии", before)
        Assert.True(told)
        Assert.False(IO.File.Exists(query))
    End Sub

    ' Not through ModuleInfo: after an answer is installed it re-reads the licence (Refresh), whose all-zero RSA key
    ' Mono refuses to import (ArithmeticException); the licence check stays as it is.
    <Fact>
    Public Sub AnswerFileIsInstalledWhereTheLicenceIsRead()
        Dim answer = IO.Path.Combine(TempDir(), "answer.telratra")
        IO.File.WriteAllText(answer, "<?xml version='1.0'?><answer><cl>1A-2B</cl></answer>")
        IO.File.Delete(Licence)
        Try
            OnLicencePage(Sub(d)
                              WhenFileDialogShown(answer)
                              d.buAnswer.PerformClick()
                          End Sub)
            Assert.True(New DescriptionClass().MasterDescription())
            Assert.Equal(IO.File.ReadAllText(answer), IO.File.ReadAllText(Licence))
        Finally
            IO.File.Delete(Licence)
        End Try
    End Sub
End Class
