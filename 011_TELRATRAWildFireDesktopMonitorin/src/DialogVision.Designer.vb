<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogVision
    Inherits Telerik.WinControls.UI.RadForm

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Office2010SilverTheme1 = New Telerik.WinControls.Themes.Office2010SilverTheme()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpEnd = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.dtpBegin = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RadDropDownButton1 = New Telerik.WinControls.UI.RadDropDownButton()
        Me.miToday = New Telerik.WinControls.UI.RadMenuItem()
        Me.miYesterday = New Telerik.WinControls.UI.RadMenuItem()
        Me.miWeekNow = New Telerik.WinControls.UI.RadMenuItem()
        Me.miWeekLast = New Telerik.WinControls.UI.RadMenuItem()
        Me.miMonthNow = New Telerik.WinControls.UI.RadMenuItem()
        Me.miMonthLast = New Telerik.WinControls.UI.RadMenuItem()
        Me.miQuarterNow = New Telerik.WinControls.UI.RadMenuItem()
        Me.miQuarterLast = New Telerik.WinControls.UI.RadMenuItem()
        Me.miYearNow = New Telerik.WinControls.UI.RadMenuItem()
        Me.miYearLast = New Telerik.WinControls.UI.RadMenuItem()
        Me.miMonitoringNow = New Telerik.WinControls.UI.RadMenuItem()
        Me.miMonitoringLast = New Telerik.WinControls.UI.RadMenuItem()
        Me.miMonitoringBefore = New Telerik.WinControls.UI.RadMenuItem()
        Me.laPeriod = New System.Windows.Forms.Label()
        Me.ckPoint = New Telerik.WinControls.UI.RadCheckBox()
        Me.ckPolygon = New Telerik.WinControls.UI.RadCheckBox()
        Me.laPolygon = New System.Windows.Forms.Label()
        Me.laPoint = New System.Windows.Forms.Label()
        Me.miAll = New Telerik.WinControls.UI.RadMenuItem()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dtpEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBegin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadDropDownButton1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckPoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckPolygon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 181)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(287, 40)
        Me.Panel1.TabIndex = 6
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(157, 6)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(124, 29)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(56, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "ОК"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(65, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(56, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Отмена"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Начальная дата"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Конечная дата"
        '
        'dtpEnd
        '
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEnd.Location = New System.Drawing.Point(119, 88)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(154, 20)
        Me.dtpEnd.TabIndex = 14
        Me.dtpEnd.TabStop = False
        Me.dtpEnd.Text = "18.11.2014 18:55"
        Me.dtpEnd.ThemeName = "Office2010Silver"
        Me.dtpEnd.Value = New Date(2014, 11, 18, 18, 55, 33, 909)
        '
        'dtpBegin
        '
        Me.dtpBegin.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpBegin.Location = New System.Drawing.Point(119, 59)
        Me.dtpBegin.Name = "dtpBegin"
        Me.dtpBegin.Size = New System.Drawing.Size(154, 20)
        Me.dtpBegin.TabIndex = 16
        Me.dtpBegin.TabStop = False
        Me.dtpBegin.Text = "18.11.2014 18:55"
        Me.dtpBegin.ThemeName = "Office2010Silver"
        Me.dtpBegin.Value = New Date(2014, 11, 18, 18, 55, 33, 909)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Italic)
        Me.Label3.Location = New System.Drawing.Point(12, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(129, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Допустимый диапазон: "
        '
        'RadDropDownButton1
        '
        Me.RadDropDownButton1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.miToday, Me.miYesterday, Me.miWeekNow, Me.miWeekLast, Me.miMonthNow, Me.miMonthLast, Me.miQuarterNow, Me.miQuarterLast, Me.miYearNow, Me.miYearLast, Me.miMonitoringNow, Me.miMonitoringLast, Me.miMonitoringBefore, Me.miAll})
        Me.RadDropDownButton1.Location = New System.Drawing.Point(15, 33)
        Me.RadDropDownButton1.Name = "RadDropDownButton1"
        Me.RadDropDownButton1.Size = New System.Drawing.Size(258, 20)
        Me.RadDropDownButton1.TabIndex = 18
        Me.RadDropDownButton1.Text = "Быстрый выбор дат"
        Me.RadDropDownButton1.ThemeName = "Office2010Silver"
        '
        'miToday
        '
        Me.miToday.AccessibleDescription = "сегодня"
        Me.miToday.AccessibleName = "сегодня"
        Me.miToday.Name = "miToday"
        Me.miToday.Text = "сегодня"
        Me.miToday.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miYesterday
        '
        Me.miYesterday.AccessibleDescription = "вчера, сегодня"
        Me.miYesterday.AccessibleName = "вчера, сегодня"
        Me.miYesterday.Name = "miYesterday"
        Me.miYesterday.Text = "вчера, сегодня"
        Me.miYesterday.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miWeekNow
        '
        Me.miWeekNow.AccessibleDescription = "на этой неделе"
        Me.miWeekNow.AccessibleName = "на этой неделе"
        Me.miWeekNow.Name = "miWeekNow"
        Me.miWeekNow.Text = "на этой неделе"
        Me.miWeekNow.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miWeekLast
        '
        Me.miWeekLast.AccessibleDescription = "за неделю"
        Me.miWeekLast.AccessibleName = "за неделю"
        Me.miWeekLast.Name = "miWeekLast"
        Me.miWeekLast.Text = "за неделю"
        Me.miWeekLast.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miMonthNow
        '
        Me.miMonthNow.AccessibleDescription = "в этом месяце"
        Me.miMonthNow.AccessibleName = "в этом месяце"
        Me.miMonthNow.Name = "miMonthNow"
        Me.miMonthNow.Text = "в этом месяце"
        Me.miMonthNow.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miMonthLast
        '
        Me.miMonthLast.AccessibleDescription = "за месяц"
        Me.miMonthLast.AccessibleName = "за месяц"
        Me.miMonthLast.Name = "miMonthLast"
        Me.miMonthLast.Text = "за месяц"
        Me.miMonthLast.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miQuarterNow
        '
        Me.miQuarterNow.AccessibleDescription = "в этом квартале"
        Me.miQuarterNow.AccessibleName = "в этом квартале"
        Me.miQuarterNow.Name = "miQuarterNow"
        Me.miQuarterNow.Text = "в этом квартале"
        Me.miQuarterNow.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miQuarterLast
        '
        Me.miQuarterLast.AccessibleDescription = "за квартал"
        Me.miQuarterLast.AccessibleName = "за квартал"
        Me.miQuarterLast.Name = "miQuarterLast"
        Me.miQuarterLast.Text = "за квартал"
        Me.miQuarterLast.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miYearNow
        '
        Me.miYearNow.AccessibleDescription = "в этом году"
        Me.miYearNow.AccessibleName = "в этом году"
        Me.miYearNow.Name = "miYearNow"
        Me.miYearNow.Text = "в этом году"
        Me.miYearNow.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miYearLast
        '
        Me.miYearLast.AccessibleDescription = "за год"
        Me.miYearLast.AccessibleName = "за год"
        Me.miYearLast.Name = "miYearLast"
        Me.miYearLast.Text = "за год"
        Me.miYearLast.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miMonitoringNow
        '
        Me.miMonitoringNow.AccessibleDescription = "пожароопасный период в этом году"
        Me.miMonitoringNow.AccessibleName = "пожароопасный период в этом году"
        Me.miMonitoringNow.Name = "miMonitoringNow"
        Me.miMonitoringNow.Text = "пожароопасный период в этом году"
        Me.miMonitoringNow.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miMonitoringLast
        '
        Me.miMonitoringLast.AccessibleDescription = "пожароопасный период в прошлом году"
        Me.miMonitoringLast.AccessibleName = "пожароопасный период в прошлом году"
        Me.miMonitoringLast.Name = "miMonitoringLast"
        Me.miMonitoringLast.Text = "пожароопасный период в прошлом году"
        Me.miMonitoringLast.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miMonitoringBefore
        '
        Me.miMonitoringBefore.AccessibleDescription = "пожароопасный период в позапрошлом году"
        Me.miMonitoringBefore.AccessibleName = "пожароопасный период в позапрошлом году"
        Me.miMonitoringBefore.Name = "miMonitoringBefore"
        Me.miMonitoringBefore.Text = "пожароопасный период в позапрошлом году"
        Me.miMonitoringBefore.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'laPeriod
        '
        Me.laPeriod.AutoSize = True
        Me.laPeriod.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Italic)
        Me.laPeriod.Location = New System.Drawing.Point(139, 11)
        Me.laPeriod.Name = "laPeriod"
        Me.laPeriod.Size = New System.Drawing.Size(55, 13)
        Me.laPeriod.TabIndex = 19
        Me.laPeriod.Text = "------------"
        '
        'ckPoint
        '
        Me.ckPoint.Location = New System.Drawing.Point(15, 136)
        Me.ckPoint.Name = "ckPoint"
        Me.ckPoint.Size = New System.Drawing.Size(100, 18)
        Me.ckPoint.TabIndex = 20
        Me.ckPoint.Text = "Точечный слой"
        Me.ckPoint.ThemeName = "Office2010Silver"
        '
        'ckPolygon
        '
        Me.ckPolygon.Location = New System.Drawing.Point(142, 136)
        Me.ckPolygon.Name = "ckPolygon"
        Me.ckPolygon.Size = New System.Drawing.Size(131, 18)
        Me.ckPolygon.TabIndex = 21
        Me.ckPolygon.Text = "Полигональный слой"
        Me.ckPolygon.ThemeName = "Office2010Silver"
        '
        'laPolygon
        '
        Me.laPolygon.AutoSize = True
        Me.laPolygon.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Italic)
        Me.laPolygon.Location = New System.Drawing.Point(139, 157)
        Me.laPolygon.Name = "laPolygon"
        Me.laPolygon.Size = New System.Drawing.Size(55, 13)
        Me.laPolygon.TabIndex = 22
        Me.laPolygon.Text = "------------"
        '
        'laPoint
        '
        Me.laPoint.AutoSize = True
        Me.laPoint.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Italic)
        Me.laPoint.Location = New System.Drawing.Point(12, 157)
        Me.laPoint.Name = "laPoint"
        Me.laPoint.Size = New System.Drawing.Size(55, 13)
        Me.laPoint.TabIndex = 23
        Me.laPoint.Text = "------------"
        '
        'miAll
        '
        Me.miAll.AccessibleDescription = "весь диапазон"
        Me.miAll.AccessibleName = "весь диапазон"
        Me.miAll.Name = "miAll"
        Me.miAll.Text = "весь диапазон"
        Me.miAll.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'DialogVision
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(287, 221)
        Me.Controls.Add(Me.laPoint)
        Me.Controls.Add(Me.laPolygon)
        Me.Controls.Add(Me.ckPolygon)
        Me.Controls.Add(Me.ckPoint)
        Me.Controls.Add(Me.laPeriod)
        Me.Controls.Add(Me.RadDropDownButton1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dtpBegin)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtpEnd)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "DialogVision"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Извлечение данных из хранилища"
        Me.ThemeName = "Office2010Silver"
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.dtpEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBegin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadDropDownButton1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckPoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckPolygon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Office2010SilverTheme1 As Telerik.WinControls.Themes.Office2010SilverTheme
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpEnd As Telerik.WinControls.UI.RadDateTimePicker
    Friend WithEvents dtpBegin As Telerik.WinControls.UI.RadDateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RadDropDownButton1 As Telerik.WinControls.UI.RadDropDownButton
    Friend WithEvents miToday As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miYesterday As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miWeekNow As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miWeekLast As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miMonthNow As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miMonthLast As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miQuarterNow As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miQuarterLast As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miYearNow As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miYearLast As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents laPeriod As System.Windows.Forms.Label
    Friend WithEvents ckPoint As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents ckPolygon As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents miMonitoringNow As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miMonitoringLast As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miMonitoringBefore As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents laPolygon As System.Windows.Forms.Label
    Friend WithEvents laPoint As System.Windows.Forms.Label
    Friend WithEvents miAll As Telerik.WinControls.UI.RadMenuItem

End Class
