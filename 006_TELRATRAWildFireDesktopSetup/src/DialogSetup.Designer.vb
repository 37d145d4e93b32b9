<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogSetup
    Inherits Telerik.WinControls.UI.RadForm

    'Форма переопределяет метод Dispose для очистки списка компонентов.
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
        Me.RadPageView1 = New Telerik.WinControls.UI.RadPageView()
        Me.pageMonitoring = New Telerik.WinControls.UI.RadPageViewPage()
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.buMonitoringCreate = New Telerik.WinControls.UI.RadButton()
        Me.buMonitoringDB = New System.Windows.Forms.Button()
        Me.edMonitoringDB = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pageResource = New Telerik.WinControls.UI.RadPageViewPage()
        Me.buResourceSetup = New Telerik.WinControls.UI.RadButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbResource = New Telerik.WinControls.UI.RadListControl()
        Me.pageForecast = New Telerik.WinControls.UI.RadPageViewPage()
        Me.ckAddForecastState = New Telerik.WinControls.UI.RadCheckBox()
        Me.buModelSetup = New Telerik.WinControls.UI.RadButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lbModel = New Telerik.WinControls.UI.RadListControl()
        Me.RadGroupBox2 = New Telerik.WinControls.UI.RadGroupBox()
        Me.nudMonitoringFinalDay = New System.Windows.Forms.NumericUpDown()
        Me.nudMonitoringStartDay = New System.Windows.Forms.NumericUpDown()
        Me.cbMonitoringFinalMonth = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbMonitoringStartMonth = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.RadPageView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadPageView1.SuspendLayout()
        Me.pageMonitoring.SuspendLayout()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.buMonitoringCreate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pageResource.SuspendLayout()
        CType(Me.buResourceSetup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbResource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pageForecast.SuspendLayout()
        CType(Me.ckAddForecastState, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.buModelSetup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbModel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox2.SuspendLayout()
        CType(Me.nudMonitoringFinalDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMonitoringStartDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 327)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(706, 40)
        Me.Panel1.TabIndex = 5
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(576, 6)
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
        'RadPageView1
        '
        Me.RadPageView1.Controls.Add(Me.pageMonitoring)
        Me.RadPageView1.Controls.Add(Me.pageResource)
        Me.RadPageView1.Controls.Add(Me.pageForecast)
        Me.RadPageView1.Location = New System.Drawing.Point(12, 12)
        Me.RadPageView1.Name = "RadPageView1"
        Me.RadPageView1.SelectedPage = Me.pageMonitoring
        Me.RadPageView1.Size = New System.Drawing.Size(680, 300)
        Me.RadPageView1.TabIndex = 6
        Me.RadPageView1.ThemeName = "Office2010Silver"
        CType(Me.RadPageView1.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement).StripButtons = CType(-1, Telerik.WinControls.UI.StripViewButtons)
        CType(Me.RadPageView1.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement).ItemAlignment = Telerik.WinControls.UI.StripViewItemAlignment.Near
        CType(Me.RadPageView1.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement).ItemFitMode = Telerik.WinControls.UI.StripViewItemFitMode.ShrinkAndFill
        CType(Me.RadPageView1.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement).StripAlignment = Telerik.WinControls.UI.StripViewAlignment.Left
        CType(CType(Me.RadPageView1.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement), Telerik.WinControls.UI.RadPageViewElement).ItemSizeMode = Telerik.WinControls.UI.PageViewItemSizeMode.EqualHeight
        CType(CType(Me.RadPageView1.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement), Telerik.WinControls.UI.RadPageViewElement).ItemContentOrientation = Telerik.WinControls.UI.PageViewContentOrientation.Horizontal
        CType(CType(Me.RadPageView1.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement), Telerik.WinControls.UI.RadPageViewElement).ItemBorderAndFillOrientation = Telerik.WinControls.UI.PageViewContentOrientation.Auto
        '
        'pageMonitoring
        '
        Me.pageMonitoring.Controls.Add(Me.RadGroupBox2)
        Me.pageMonitoring.Controls.Add(Me.RadGroupBox1)
        Me.pageMonitoring.Location = New System.Drawing.Point(133, 12)
        Me.pageMonitoring.Name = "pageMonitoring"
        Me.pageMonitoring.Size = New System.Drawing.Size(535, 276)
        Me.pageMonitoring.Text = "Мониторинг"
        '
        'RadGroupBox1
        '
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.Controls.Add(Me.buMonitoringCreate)
        Me.RadGroupBox1.Controls.Add(Me.buMonitoringDB)
        Me.RadGroupBox1.Controls.Add(Me.edMonitoringDB)
        Me.RadGroupBox1.Controls.Add(Me.Label3)
        Me.RadGroupBox1.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.RadGroupBox1.HeaderText = "База данных"
        Me.RadGroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.RadGroupBox1.Name = "RadGroupBox1"
        Me.RadGroupBox1.Size = New System.Drawing.Size(524, 87)
        Me.RadGroupBox1.TabIndex = 0
        Me.RadGroupBox1.Text = "База данных"
        Me.RadGroupBox1.ThemeName = "Office2010Silver"
        '
        'buMonitoringCreate
        '
        Me.buMonitoringCreate.Location = New System.Drawing.Point(102, 54)
        Me.buMonitoringCreate.Name = "buMonitoringCreate"
        Me.buMonitoringCreate.Size = New System.Drawing.Size(390, 24)
        Me.buMonitoringCreate.TabIndex = 10
        Me.buMonitoringCreate.Text = "Проверить или создать структуру для хранения данных"
        Me.buMonitoringCreate.ThemeName = "Office2010Silver"
        '
        'buMonitoringDB
        '
        Me.buMonitoringDB.Location = New System.Drawing.Point(495, 27)
        Me.buMonitoringDB.Name = "buMonitoringDB"
        Me.buMonitoringDB.Size = New System.Drawing.Size(24, 21)
        Me.buMonitoringDB.TabIndex = 7
        Me.buMonitoringDB.Text = "..."
        Me.buMonitoringDB.UseVisualStyleBackColor = True
        '
        'edMonitoringDB
        '
        Me.edMonitoringDB.Location = New System.Drawing.Point(102, 28)
        Me.edMonitoringDB.Name = "edMonitoringDB"
        Me.edMonitoringDB.Size = New System.Drawing.Size(390, 20)
        Me.edMonitoringDB.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Расположение"
        '
        'pageResource
        '
        Me.pageResource.Controls.Add(Me.buResourceSetup)
        Me.pageResource.Controls.Add(Me.Label1)
        Me.pageResource.Controls.Add(Me.lbResource)
        Me.pageResource.Location = New System.Drawing.Point(133, 12)
        Me.pageResource.Name = "pageResource"
        Me.pageResource.Size = New System.Drawing.Size(535, 276)
        Me.pageResource.Text = "Ресурсы"
        '
        'buResourceSetup
        '
        Me.buResourceSetup.Location = New System.Drawing.Point(383, 240)
        Me.buResourceSetup.Name = "buResourceSetup"
        Me.buResourceSetup.Size = New System.Drawing.Size(144, 24)
        Me.buResourceSetup.TabIndex = 3
        Me.buResourceSetup.Text = "Изменить параметры"
        Me.buResourceSetup.ThemeName = "Office2010Silver"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Выберите ресурс данных"
        '
        'lbResource
        '
        Me.lbResource.ItemHeight = 36
        Me.lbResource.Location = New System.Drawing.Point(6, 33)
        Me.lbResource.Name = "lbResource"
        Me.lbResource.Size = New System.Drawing.Size(521, 201)
        Me.lbResource.TabIndex = 0
        Me.lbResource.Text = "RadListControl1"
        Me.lbResource.ThemeName = "Office2010Silver"
        '
        'pageForecast
        '
        Me.pageForecast.Controls.Add(Me.ckAddForecastState)
        Me.pageForecast.Controls.Add(Me.buModelSetup)
        Me.pageForecast.Controls.Add(Me.Label8)
        Me.pageForecast.Controls.Add(Me.lbModel)
        Me.pageForecast.Location = New System.Drawing.Point(133, 12)
        Me.pageForecast.Name = "pageForecast"
        Me.pageForecast.Size = New System.Drawing.Size(535, 276)
        Me.pageForecast.Text = "Прогнозирование"
        '
        'ckAddForecastState
        '
        Me.ckAddForecastState.Location = New System.Drawing.Point(6, 245)
        Me.ckAddForecastState.Name = "ckAddForecastState"
        Me.ckAddForecastState.Size = New System.Drawing.Size(334, 18)
        Me.ckAddForecastState.TabIndex = 10
        Me.ckAddForecastState.Text = "Добавлять записи для каждого состояния (горит, сгорело ...)"
        Me.ckAddForecastState.ThemeName = "Office2010Silver"
        '
        'buModelSetup
        '
        Me.buModelSetup.Location = New System.Drawing.Point(383, 3)
        Me.buModelSetup.Name = "buModelSetup"
        Me.buModelSetup.Size = New System.Drawing.Size(144, 24)
        Me.buModelSetup.TabIndex = 9
        Me.buModelSetup.Text = "Настройки по умолчанию"
        Me.buModelSetup.ThemeName = "Office2010Silver"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(242, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Выберите модель долгосрочного прогноза"
        '
        'lbModel
        '
        Me.lbModel.ItemHeight = 36
        Me.lbModel.Location = New System.Drawing.Point(6, 35)
        Me.lbModel.Name = "lbModel"
        Me.lbModel.Size = New System.Drawing.Size(521, 191)
        Me.lbModel.TabIndex = 7
        Me.lbModel.Text = "RadListControl1"
        Me.lbModel.ThemeName = "Office2010Silver"
        '
        'RadGroupBox2
        '
        Me.RadGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox2.Controls.Add(Me.nudMonitoringFinalDay)
        Me.RadGroupBox2.Controls.Add(Me.nudMonitoringStartDay)
        Me.RadGroupBox2.Controls.Add(Me.cbMonitoringFinalMonth)
        Me.RadGroupBox2.Controls.Add(Me.Label5)
        Me.RadGroupBox2.Controls.Add(Me.cbMonitoringStartMonth)
        Me.RadGroupBox2.Controls.Add(Me.Label4)
        Me.RadGroupBox2.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.RadGroupBox2.HeaderText = "Пожароопасный период"
        Me.RadGroupBox2.Location = New System.Drawing.Point(3, 96)
        Me.RadGroupBox2.Name = "RadGroupBox2"
        Me.RadGroupBox2.Size = New System.Drawing.Size(524, 78)
        Me.RadGroupBox2.TabIndex = 2
        Me.RadGroupBox2.Text = "Пожароопасный период"
        Me.RadGroupBox2.ThemeName = "Office2010Silver"
        '
        'nudMonitoringFinalDay
        '
        Me.nudMonitoringFinalDay.Location = New System.Drawing.Point(274, 47)
        Me.nudMonitoringFinalDay.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.nudMonitoringFinalDay.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMonitoringFinalDay.Name = "nudMonitoringFinalDay"
        Me.nudMonitoringFinalDay.Size = New System.Drawing.Size(45, 20)
        Me.nudMonitoringFinalDay.TabIndex = 13
        Me.nudMonitoringFinalDay.Value = New Decimal(New Integer() {31, 0, 0, 0})
        '
        'nudMonitoringStartDay
        '
        Me.nudMonitoringStartDay.Location = New System.Drawing.Point(13, 47)
        Me.nudMonitoringStartDay.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.nudMonitoringStartDay.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMonitoringStartDay.Name = "nudMonitoringStartDay"
        Me.nudMonitoringStartDay.Size = New System.Drawing.Size(45, 20)
        Me.nudMonitoringStartDay.TabIndex = 12
        Me.nudMonitoringStartDay.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cbMonitoringFinalMonth
        '
        Me.cbMonitoringFinalMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMonitoringFinalMonth.FormattingEnabled = True
        Me.cbMonitoringFinalMonth.Items.AddRange(New Object() {"январь", "февраль", "март", "апрель", "май", "июнь", "июль", "август", "сентябрь", "октябрь", "ноябрь", "декабрь"})
        Me.cbMonitoringFinalMonth.Location = New System.Drawing.Point(325, 47)
        Me.cbMonitoringFinalMonth.Name = "cbMonitoringFinalMonth"
        Me.cbMonitoringFinalMonth.Size = New System.Drawing.Size(139, 21)
        Me.cbMonitoringFinalMonth.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(271, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(141, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Окончание (день, месяц)"
        '
        'cbMonitoringStartMonth
        '
        Me.cbMonitoringStartMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMonitoringStartMonth.FormattingEnabled = True
        Me.cbMonitoringStartMonth.Items.AddRange(New Object() {"январь", "февраль", "март", "апрель", "май", "июнь", "июль", "август", "сентябрь", "октябрь", "ноябрь", "декабрь"})
        Me.cbMonitoringStartMonth.Location = New System.Drawing.Point(64, 46)
        Me.cbMonitoringStartMonth.Name = "cbMonitoringStartMonth"
        Me.cbMonitoringStartMonth.Size = New System.Drawing.Size(139, 21)
        Me.cbMonitoringStartMonth.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(119, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Начало (день, месяц)"
        '
        'DialogSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(706, 367)
        Me.Controls.Add(Me.RadPageView1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "DialogSetup"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Настройки"
        Me.ThemeName = "Office2010Silver"
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.RadPageView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadPageView1.ResumeLayout(False)
        Me.pageMonitoring.ResumeLayout(False)
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        Me.RadGroupBox1.PerformLayout()
        CType(Me.buMonitoringCreate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pageResource.ResumeLayout(False)
        Me.pageResource.PerformLayout()
        CType(Me.buResourceSetup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbResource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pageForecast.ResumeLayout(False)
        Me.pageForecast.PerformLayout()
        CType(Me.ckAddForecastState, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.buModelSetup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbModel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox2.ResumeLayout(False)
        Me.RadGroupBox2.PerformLayout()
        CType(Me.nudMonitoringFinalDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMonitoringStartDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Office2010SilverTheme1 As Telerik.WinControls.Themes.Office2010SilverTheme
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents RadPageView1 As Telerik.WinControls.UI.RadPageView
    Friend WithEvents pageMonitoring As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents pageForecast As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents pageResource As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents lbResource As Telerik.WinControls.UI.RadListControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents edMonitoringDB As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents buMonitoringDB As System.Windows.Forms.Button
    Friend WithEvents buResourceSetup As Telerik.WinControls.UI.RadButton
    Friend WithEvents buMonitoringCreate As Telerik.WinControls.UI.RadButton
    Friend WithEvents buModelSetup As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbModel As Telerik.WinControls.UI.RadListControl
    Friend WithEvents ckAddForecastState As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents RadGroupBox2 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents nudMonitoringFinalDay As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudMonitoringStartDay As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbMonitoringFinalMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbMonitoringStartMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label


End Class
