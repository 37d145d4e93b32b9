Imports Xunit
Imports TELRATRA.WildFire.Desktop.Description

''' <summary>Module info (002): DialogDescription driven as a user would; the licence file goes where LoadWildfire reads it.</summary>
Public Class DescriptionTests
    ' the path ModuleWildFire.CatalogTELRATRA & "\Wildfire.telratra" names
    Private Shared ReadOnly Licence As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\TELRATRA\WILDFIRE\Wildfire.telratra"

    <Fact>
    Public Sub AnswerFileIsInstalledWhereTheLicenceIsRead()
        Dim answer = IO.Path.Combine(TempDir(), "answer.telratra")
        IO.File.WriteAllText(answer, "<?xml version='1.0'?><answer><cl>1A-2B</cl></answer>")
        IO.File.Delete(Licence)
        Dim before As String = Nothing
        Try
            WhenShown(Of DialogDescription)(Sub(d)
                                                before = d.edLicensee.Text
                                                d.viewInfo.SelectedPage = d.pageLicense
                                                WhenFileDialogShown(answer)
                                                d.buAnswer.PerformClick()
                                                d.Close()
                                            End Sub)
            Assert.True(New DescriptionClass().MasterDescription())
            Assert.Equal("Пользователь без лицензии", before)
            Assert.Equal(IO.File.ReadAllText(answer), IO.File.ReadAllText(Licence))
        Finally
            IO.File.Delete(Licence)
        End Try
    End Sub

    <Fact>
    Public Sub QueryWithoutComputerDataTellsTheUser()
        ' InfoClass reads the processor and board ids through WMI, which Mono lacks (and the request is
        ' encrypted with a key that is zero in this copy): no request file, a message instead.
        Dim query = IO.Path.Combine(TempDir(), "query.qlic")
        Dim told As Boolean = False
        WhenShown(Of DialogDescription)(Sub(d)
                                            d.viewInfo.SelectedPage = d.pageLicense
                                            WhenFileDialogShown(query)
                                            WhenShownNamed("MessageBoxForm", Sub(m)
                                                                                 told = True
                                                                                 m.Close()
                                                                             End Sub)
                                            d.buQuery.PerformClick()
                                            d.Close()
                                        End Sub)
        Assert.False(New DescriptionClass().MasterDescription())
        Assert.True(told)
        Assert.False(IO.File.Exists(query))
    End Sub
End Class
