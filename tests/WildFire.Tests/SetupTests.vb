Imports Xunit
Imports TELRATRA.WildFire.Desktop.Setup
Imports ESRI.ArcGIS.CatalogUI

''' <summary>Module setup (006): DialogSetup driven as a user would; settings kept in WildFire.user.</summary>
Public Class SetupTests
    ' Shows the dialog through MasterChange; the user sets the rest (if given) and types the path (if given), then presses OK or Cancel.
    Private Shared Function Change(s As SetupClass, path As String, ok As Boolean, Optional more As Action(Of DialogSetup) = Nothing) As Boolean
        WhenShown(Of DialogSetup)(Sub(d)
                                      If more IsNot Nothing Then more(d)
                                      If path IsNot Nothing Then d.edMonitoringDB.Text = path
                                      If ok Then d.OK_Button.PerformClick() Else d.Cancel_Button.PerformClick()
                                  End Sub)
        Return s.MasterChange()
    End Function

    <Fact>
    Public Sub ChangedSettingsAreSavedAndLoadedByTheNextSetup()
        Dim db = IO.Path.Combine(TempDir(), "fires.gdb")
        Dim s As New SetupClass
        Dim add = Not s.Setting.AddForecastState
        Assert.True(Change(s, Nothing, True, Sub(d)
                                             ' the database is picked with the "..." button (GxDialog)
                                             WhenShown(Of GxDialogForm)(Sub(g)
                                                                            g.PathBox.Text = db
                                                                            g.OkButton.PerformClick()
                                                                        End Sub)
                                             d.buMonitoringDB.PerformClick()
                                             d.ckAddForecastState.Checked = add
                                             d.nudMonitoringStartDay.Value = 29
                                             d.cbMonitoringStartMonth.SelectedIndex = 1
                                             d.nudMonitoringFinalDay.Value = 31
                                             d.cbMonitoringFinalMonth.SelectedIndex = 10
                                         End Sub))
        Assert.True(s.ChangeDB)
        Dim st = New SetupClass().Setting
        Assert.Equal(db, st.MonitoringDB)
        Assert.Equal(add, st.AddForecastState)
        ' only day and month are used (DialogVision: New Date(year, month, day)): 29 February and 31 November fit every year
        Assert.Equal(New Date(2023, 2, 28), New Date(2023, st.MonitoringDateStart.Month, st.MonitoringDateStart.Day))
        Assert.Equal(New Date(2023, 11, 30), New Date(2023, st.MonitoringDateFinal.Month, st.MonitoringDateFinal.Day))
    End Sub

    <Fact>
    Public Sub SamePathOrCancelLeavesTheDatabase()
        Dim db = IO.Path.Combine(TempDir(), "fires.gdb")
        Dim s As New SetupClass
        Assert.True(Change(s, db, True))
        Dim shown As String = Nothing
        Assert.True(Change(s, db, True, Sub(d) shown = d.edMonitoringDB.Text))
        Assert.False(s.ChangeDB)
        Assert.Equal(db, shown)
        Assert.False(Change(s, db & "2", False))
        Assert.False(s.ChangeDB)
        Assert.Equal(db, s.Setting.MonitoringDB)
        Assert.Equal(db, New SetupClass().Setting.MonitoringDB)
    End Sub
End Class
