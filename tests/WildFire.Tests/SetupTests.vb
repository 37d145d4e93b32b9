Imports Xunit
Imports ESRI.ArcGIS.CatalogUI
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.Setup
Imports TELRATRA.WildFire.Desktop.MonitoringManager
Imports TELRATRA.WildFire.Desktop.FireManager

''' <summary>Module setup (006) through SystemWildFire.ModuleSetup: DialogSetup and its buttons driven as a user would; settings kept in WildFire.user.</summary>
Public Class SetupTests
    Inherits ShellFixture

    ' ModuleSetup: the user does act in the dialog, then presses OK or Cancel.
    Private Shared Function Change(ok As Boolean, act As Action(Of DialogSetup)) As Boolean
        WhenShown(Of DialogSetup)(Sub(d)
                                      act(d)
                                      If ok Then d.OK_Button.PerformClick() Else d.Cancel_Button.PerformClick()
                                  End Sub)
        Return Sys.ModuleSetup()
    End Function

    <Fact>
    Public Sub ChangedSettingsReopenTheDatabaseAndTheNextSessionReadsThem()
        Start()
        Dim db = IO.Path.Combine(TempDir(), "fires.gdb"), said As String = Nothing
        Dim add = Not Sys.Setup.Setting.AddForecastState
        Assert.True(Change(True, Sub(d)
                                     ' the database picked with the "..." button (GxDialog), then created with its own button
                                     WhenShown(Of GxDialogForm)(Sub(g)
                                                                    g.PathBox.Text = db
                                                                    g.OkButton.PerformClick()
                                                                End Sub)
                                     d.buMonitoringDB.PerformClick()
                                     WhenMessage(Sub(t) said = t)
                                     d.buMonitoringCreate.PerformClick()
                                     d.ckAddForecastState.Checked = add
                                     d.nudMonitoringStartDay.Value = 29
                                     d.cbMonitoringStartMonth.SelectedIndex = 1
                                     d.nudMonitoringFinalDay.Value = 31
                                     d.cbMonitoringFinalMonth.SelectedIndex = 10
                                     ' the FIRMS source's setup, with its links in a dialog of their own
                                     WhenShown(Of DialogFIRMSsource)(Sub(s)
                                                                         s.edWeekLink.Text = "http://127.0.0.1:8000/week.zip"
                                                                         s.edWeekFile.Text = "week.shp"
                                                                         s.OK_Button.PerformClick()
                                                                     End Sub)
                                     WhenShown(Of DialogFIRMS)(Sub(s)
                                                                   s.buSourceSetup.PerformClick()
                                                                   s.rbPeriodWeek.IsChecked = True
                                                                   s.ckAreaAdd.Checked = True
                                                                   s.seDistanceUnion.Value = 1500
                                                                   s.OK_Button.PerformClick()
                                                               End Sub)
                                     d.lbResource.SelectedIndex = 0
                                     d.buResourceSetup.PerformClick()
                                     ' the cellular model's defaults from a preset
                                     WhenShown(Of DialogCellularAutoma)(Sub(s)
                                                                            s.miPastures.PerformClick()
                                                                            s.seCellSize.Value = 30
                                                                            s.OK_Button.PerformClick()
                                                                        End Sub)
                                     d.lbModel.SelectedIndex = 2
                                     d.buModelSetup.PerformClick()
                                 End Sub))
        Assert.Equal("Структура базы геоданных создана успешно!", said)
        Assert.True(Sys.Setup.ChangeDB)
        Assert.True(Sys.Monitoring.IsReady)
        Assert.False(Sys.IsReady(ECommand.EMonitoringImport))

        ' opened again it shows the path: OK leaves the database as it is, Cancel keeps nothing
        Dim shown As String = Nothing
        Assert.True(Change(True, Sub(d) shown = d.edMonitoringDB.Text))
        Assert.Equal(db, shown)
        Assert.False(Sys.Setup.ChangeDB)
        Assert.False(Change(False, Sub(d) d.edMonitoringDB.Text = db & "2"))

        ' ArcMap again: the settings, the database, the source and the model as set
        NextSession()
        Dim st = Sys.Setup.Setting
        Assert.Equal(db, st.MonitoringDB)
        Assert.True(Sys.Monitoring.IsReady)
        Assert.Equal(add, st.AddForecastState)
        ' only day and month are used (DialogVision: New Date(year, month, day)): 29 February and 31 November fit every year
        Assert.Equal(New Date(2023, 2, 28), New Date(2023, st.MonitoringDateStart.Month, st.MonitoringDateStart.Day))
        Assert.Equal(New Date(2023, 11, 30), New Date(2023, st.MonitoringDateFinal.Month, st.MonitoringDateFinal.Day))
        Dim src = CType(Sys.Monitoring.ResourcesData(0), ResourceFIRMSClass)
        Assert.False(src.IsPeriodDay)
        Assert.Equal("http://127.0.0.1:8000/week.zip", src.FireLink)
        Assert.Equal("week.shp", src.FireFile)
        Assert.True(src.IsArea)
        Assert.Equal(1500.0, src.DistanceUnion)
        Dim desc = Sys.Fire.Models(2).Description
        Assert.Contains("Порог горения: 7" & vbCrLf, desc)
        Assert.Contains("Размер клетки: 30", desc)
    End Sub
End Class
