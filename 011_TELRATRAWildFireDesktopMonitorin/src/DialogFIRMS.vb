''' <summary>
''' Modal settings dialog that holds four text values (a day link and file, and a week link and
''' file) and lets the user edit them in a secondary DialogFIRMSsource window. OK and Cancel set the
''' DialogResult and close the dialog. Checking ckAreaAdd enables the union-date and the two
''' distance editors, and unchecking it disables them.
''' </summary>
Public Class DialogFIRMS
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private sDayLink As String
    Public Property DayLink() As String
        Get
            Return sDayLink
        End Get
        Set(ByVal value As String)
            sDayLink = value
        End Set
    End Property
    Private sDayFile As String
    Public Property DayFile() As String
        Get
            Return sDayFile
        End Get
        Set(ByVal value As String)
            sDayFile = value
        End Set
    End Property
    Private sWeekLink As String
    Public Property WeekLink() As String
        Get
            Return sWeekLink
        End Get
        Set(ByVal value As String)
            sWeekLink = value
        End Set
    End Property
    Private sWeekFile As String
    Public Property WeekFile() As String
        Get
            Return sWeekFile
        End Get
        Set(ByVal value As String)
            sWeekFile = value
        End Set
    End Property
    ''' <summary>
    ''' Created on first use and then reused, so the same sub-dialog instance serves every later
    ''' setup click.
    ''' </summary>
    Private diaFIRMSsource As DialogFIRMSsource
    Private Sub buSourceSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buSourceSetup.Click
        If diaFIRMSsource Is Nothing Then
            diaFIRMSsource = New DialogFIRMSsource
        End If

        ' The properties are pushed into the editors before each showing, so text left over from
        ' an earlier cancelled edit is overwritten.
        diaFIRMSsource.edDayFile.Text = DayFile
        diaFIRMSsource.edDayLink.Text = DayLink
        diaFIRMSsource.edWeekFile.Text = WeekFile
        diaFIRMSsource.edWeekLink.Text = WeekLink

        ' Any result other than OK, including closing the window, leaves all four properties
        ' unchanged.
        If Not (diaFIRMSsource.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Exit Sub
        End If
        ' All four values are copied back together, even the ones the user did not edit.
        DayFile = diaFIRMSsource.edDayFile.Text
        DayLink = diaFIRMSsource.edDayLink.Text
        WeekFile = diaFIRMSsource.edWeekFile.Text
        WeekLink = diaFIRMSsource.edWeekLink.Text
    End Sub

    Private Sub ckAreaAdd_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles ckAreaAdd.ToggleStateChanged
        ckUnionDate.Enabled = ckAreaAdd.Checked
        seDistanceUnion.Enabled = ckAreaAdd.Checked
        seDistanceBuffer.Enabled = ckAreaAdd.Checked
    End Sub
End Class
