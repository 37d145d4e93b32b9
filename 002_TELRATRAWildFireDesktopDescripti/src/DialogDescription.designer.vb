Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogDescription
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogDescription))
        Me.Office2010SilverTheme1 = New Telerik.WinControls.Themes.Office2010SilverTheme()
        Me.viewInfo = New Telerik.WinControls.UI.RadPageView()
        Me.pageModule = New Telerik.WinControls.UI.RadPageViewPage()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.pageLicense = New Telerik.WinControls.UI.RadPageViewPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.laNumber = New System.Windows.Forms.Label()
        Me.laN = New System.Windows.Forms.Label()
        Me.buAnswer = New System.Windows.Forms.Button()
        Me.buQuery = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.edLifeTime = New System.Windows.Forms.TextBox()
        Me.edLimitation = New System.Windows.Forms.TextBox()
        Me.edLicensee = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pageComponents = New Telerik.WinControls.UI.RadPageViewPage()
        Me.edComponents = New System.Windows.Forms.TextBox()
        Me.pageDeveloper = New Telerik.WinControls.UI.RadPageViewPage()
        Me.llWWW = New System.Windows.Forms.LinkLabel()
        Me.llMail = New System.Windows.Forms.LinkLabel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pageMaterial = New Telerik.WinControls.UI.RadPageViewPage()
        Me.llDemoDetail = New System.Windows.Forms.LinkLabel()
        Me.llDemoMain = New System.Windows.Forms.LinkLabel()
        Me.llLiveWork = New System.Windows.Forms.LinkLabel()
        Me.llDescription = New System.Windows.Forms.LinkLabel()
        Me.llDoc = New System.Windows.Forms.LinkLabel()
        Me.s_File = New System.Windows.Forms.SaveFileDialog()
        Me.o_File = New System.Windows.Forms.OpenFileDialog()
        CType(Me.viewInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.viewInfo.SuspendLayout()
        Me.pageModule.SuspendLayout()
        Me.pageLicense.SuspendLayout()
        Me.pageComponents.SuspendLayout()
        Me.pageDeveloper.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pageMaterial.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'viewInfo
        '
        Me.viewInfo.Controls.Add(Me.pageModule)
        Me.viewInfo.Controls.Add(Me.pageLicense)
        Me.viewInfo.Controls.Add(Me.pageComponents)
        Me.viewInfo.Controls.Add(Me.pageDeveloper)
        Me.viewInfo.Controls.Add(Me.pageMaterial)
        Me.viewInfo.Location = New System.Drawing.Point(11, 14)
        Me.viewInfo.Name = "viewInfo"
        Me.viewInfo.SelectedPage = Me.pageModule
        Me.viewInfo.Size = New System.Drawing.Size(453, 191)
        Me.viewInfo.TabIndex = 0
        Me.viewInfo.Text = "RadPageView1"
        Me.viewInfo.ThemeName = "Office2010Silver"
        CType(Me.viewInfo.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement).StripButtons = Telerik.WinControls.UI.StripViewButtons.All
        '
        'pageModule
        '
        Me.pageModule.Controls.Add(Me.TextBox2)
        Me.pageModule.Controls.Add(Me.Label9)
        Me.pageModule.Controls.Add(Me.Label8)
        Me.pageModule.Controls.Add(Me.TextBox1)
        Me.pageModule.Location = New System.Drawing.Point(12, 40)
        Me.pageModule.Name = "pageModule"
        Me.pageModule.Size = New System.Drawing.Size(429, 139)
        Me.pageModule.Text = "Модуль"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(82, 13)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(61, 20)
        Me.TextBox2.TabIndex = 38
        Me.TextBox2.Text = "2.0"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 44)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 13)
        Me.Label9.TabIndex = 37
        Me.Label9.Text = "Назначение"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 13)
        Me.Label8.TabIndex = 36
        Me.Label8.Text = "Версия"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(82, 44)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(344, 82)
        Me.TextBox1.TabIndex = 35
        Me.TextBox1.Text = "мониторинг пожаров, прогноз распространения лесных пожаров, определение объектов в" & _
            " зоне риска"
        '
        'pageLicense
        '
        Me.pageLicense.Controls.Add(Me.Label1)
        Me.pageLicense.Controls.Add(Me.laNumber)
        Me.pageLicense.Controls.Add(Me.laN)
        Me.pageLicense.Controls.Add(Me.buAnswer)
        Me.pageLicense.Controls.Add(Me.buQuery)
        Me.pageLicense.Controls.Add(Me.Label4)
        Me.pageLicense.Controls.Add(Me.edLifeTime)
        Me.pageLicense.Controls.Add(Me.edLimitation)
        Me.pageLicense.Controls.Add(Me.edLicensee)
        Me.pageLicense.Controls.Add(Me.Label3)
        Me.pageLicense.Location = New System.Drawing.Point(12, 40)
        Me.pageLicense.Name = "pageLicense"
        Me.pageLicense.Size = New System.Drawing.Size(429, 139)
        Me.pageLicense.Text = "Лицензия"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 87)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 50
        Me.Label1.Text = "Срок действия"
        '
        'laNumber
        '
        Me.laNumber.AutoSize = True
        Me.laNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.laNumber.Location = New System.Drawing.Point(31, 3)
        Me.laNumber.Name = "laNumber"
        Me.laNumber.Size = New System.Drawing.Size(11, 13)
        Me.laNumber.TabIndex = 49
        Me.laNumber.Text = " "
        '
        'laN
        '
        Me.laN.AutoSize = True
        Me.laN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.laN.Location = New System.Drawing.Point(6, 3)
        Me.laN.Name = "laN"
        Me.laN.Size = New System.Drawing.Size(19, 13)
        Me.laN.TabIndex = 48
        Me.laN.Text = "№"
        '
        'buAnswer
        '
        Me.buAnswer.Location = New System.Drawing.Point(266, 110)
        Me.buAnswer.Name = "buAnswer"
        Me.buAnswer.Size = New System.Drawing.Size(160, 23)
        Me.buAnswer.TabIndex = 47
        Me.buAnswer.Text = "Получение лицензии"
        Me.buAnswer.UseVisualStyleBackColor = True
        '
        'buQuery
        '
        Me.buQuery.Location = New System.Drawing.Point(102, 110)
        Me.buQuery.Name = "buQuery"
        Me.buQuery.Size = New System.Drawing.Size(160, 23)
        Me.buQuery.TabIndex = 46
        Me.buQuery.Text = "Запрос лицензии"
        Me.buQuery.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 61)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 44
        Me.Label4.Text = "Ограничения"
        '
        'edLifeTime
        '
        Me.edLifeTime.Location = New System.Drawing.Point(102, 84)
        Me.edLifeTime.Name = "edLifeTime"
        Me.edLifeTime.ReadOnly = True
        Me.edLifeTime.Size = New System.Drawing.Size(324, 20)
        Me.edLifeTime.TabIndex = 43
        '
        'edLimitation
        '
        Me.edLimitation.Location = New System.Drawing.Point(102, 58)
        Me.edLimitation.Name = "edLimitation"
        Me.edLimitation.ReadOnly = True
        Me.edLimitation.Size = New System.Drawing.Size(324, 20)
        Me.edLimitation.TabIndex = 41
        '
        'edLicensee
        '
        Me.edLicensee.Location = New System.Drawing.Point(102, 3)
        Me.edLicensee.Multiline = True
        Me.edLicensee.Name = "edLicensee"
        Me.edLicensee.ReadOnly = True
        Me.edLicensee.Size = New System.Drawing.Size(324, 49)
        Me.edLicensee.TabIndex = 42
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Пользователь"
        '
        'pageComponents
        '
        Me.pageComponents.Controls.Add(Me.edComponents)
        Me.pageComponents.Location = New System.Drawing.Point(12, 40)
        Me.pageComponents.Name = "pageComponents"
        Me.pageComponents.Size = New System.Drawing.Size(429, 139)
        Me.pageComponents.Text = "Компоненты"
        '
        'edComponents
        '
        Me.edComponents.Location = New System.Drawing.Point(3, 3)
        Me.edComponents.Multiline = True
        Me.edComponents.Name = "edComponents"
        Me.edComponents.ReadOnly = True
        Me.edComponents.Size = New System.Drawing.Size(423, 133)
        Me.edComponents.TabIndex = 43
        '
        'pageDeveloper
        '
        Me.pageDeveloper.Controls.Add(Me.llWWW)
        Me.pageDeveloper.Controls.Add(Me.llMail)
        Me.pageDeveloper.Controls.Add(Me.Label7)
        Me.pageDeveloper.Controls.Add(Me.Label6)
        Me.pageDeveloper.Controls.Add(Me.PictureBox1)
        Me.pageDeveloper.Location = New System.Drawing.Point(12, 40)
        Me.pageDeveloper.Name = "pageDeveloper"
        Me.pageDeveloper.Size = New System.Drawing.Size(429, 139)
        Me.pageDeveloper.Text = "Разработчик"
        '
        'llWWW
        '
        Me.llWWW.AutoSize = True
        Me.llWWW.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.llWWW.Location = New System.Drawing.Point(229, 77)
        Me.llWWW.Name = "llWWW"
        Me.llWWW.Size = New System.Drawing.Size(102, 17)
        Me.llWWW.TabIndex = 29
        Me.llWWW.TabStop = True
        Me.llWWW.Text = "www.geofirm.example"
        '
        'llMail
        '
        Me.llMail.AutoSize = True
        Me.llMail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.llMail.Location = New System.Drawing.Point(229, 109)
        Me.llMail.Name = "llMail"
        Me.llMail.Size = New System.Drawing.Size(108, 17)
        Me.llMail.TabIndex = 28
        Me.llMail.TabStop = True
        Me.llMail.Text = "info@geofirm.example"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label7.Location = New System.Drawing.Point(0, 35)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(426, 31)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "Инновации Технологии Решения " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "в области Геоинформационн" & _
            "ых систем"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(423, 26)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Общество с ограниченной ответственностью"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(88, 77)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(121, 49)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 25
        Me.PictureBox1.TabStop = False
        '
        'pageMaterial
        '
        Me.pageMaterial.Controls.Add(Me.llDemoDetail)
        Me.pageMaterial.Controls.Add(Me.llDemoMain)
        Me.pageMaterial.Controls.Add(Me.llLiveWork)
        Me.pageMaterial.Controls.Add(Me.llDescription)
        Me.pageMaterial.Controls.Add(Me.llDoc)
        Me.pageMaterial.Location = New System.Drawing.Point(12, 40)
        Me.pageMaterial.Name = "pageMaterial"
        Me.pageMaterial.Size = New System.Drawing.Size(429, 139)
        Me.pageMaterial.Text = "Материалы"
        '
        'llDemoDetail
        '
        Me.llDemoDetail.AutoSize = True
        Me.llDemoDetail.Location = New System.Drawing.Point(3, 118)
        Me.llDemoDetail.Name = "llDemoDetail"
        Me.llDemoDetail.Size = New System.Drawing.Size(139, 13)
        Me.llDemoDetail.TabIndex = 43
        Me.llDemoDetail.TabStop = True
        Me.llDemoDetail.Text = "Презентация - описание"
        '
        'llDemoMain
        '
        Me.llDemoMain.AutoSize = True
        Me.llDemoMain.Location = New System.Drawing.Point(3, 91)
        Me.llDemoMain.Name = "llDemoMain"
        Me.llDemoMain.Size = New System.Drawing.Size(120, 13)
        Me.llDemoMain.TabIndex = 42
        Me.llDemoMain.TabStop = True
        Me.llDemoMain.Text = "Презентация - обзор"
        '
        'llLiveWork
        '
        Me.llLiveWork.AutoSize = True
        Me.llLiveWork.Location = New System.Drawing.Point(3, 64)
        Me.llLiveWork.Name = "llLiveWork"
        Me.llLiveWork.Size = New System.Drawing.Size(129, 13)
        Me.llLiveWork.TabIndex = 41
        Me.llLiveWork.TabStop = True
        Me.llLiveWork.Text = "Демонстрация работы"
        '
        'llDescription
        '
        Me.llDescription.AutoSize = True
        Me.llDescription.Location = New System.Drawing.Point(3, 37)
        Me.llDescription.Name = "llDescription"
        Me.llDescription.Size = New System.Drawing.Size(89, 13)
        Me.llDescription.TabIndex = 40
        Me.llDescription.TabStop = True
        Me.llDescription.Text = "Спецификация"
        '
        'llDoc
        '
        Me.llDoc.AutoSize = True
        Me.llDoc.Location = New System.Drawing.Point(3, 10)
        Me.llDoc.Name = "llDoc"
        Me.llDoc.Size = New System.Drawing.Size(149, 13)
        Me.llDoc.TabIndex = 39
        Me.llDoc.TabStop = True
        Me.llDoc.Text = "Руководство пользователя"
        '
        's_File
        '
        Me.s_File.Filter = "Файл запроса (*.qlic)|*.qlic"
        Me.s_File.Title = "Введите имя файла"
        '
        'o_File
        '
        Me.o_File.DefaultExt = "query"
        Me.o_File.Filter = "Файл ответа (*.telratra)|*.telratra"
        Me.o_File.Title = "Выберите файл"
        '
        'DialogDescription
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(476, 215)
        Me.Controls.Add(Me.viewInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "DialogDescription"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Информация"
        Me.ThemeName = "Office2010Silver"
        CType(Me.viewInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.viewInfo.ResumeLayout(False)
        Me.pageModule.ResumeLayout(False)
        Me.pageModule.PerformLayout()
        Me.pageLicense.ResumeLayout(False)
        Me.pageLicense.PerformLayout()
        Me.pageComponents.ResumeLayout(False)
        Me.pageComponents.PerformLayout()
        Me.pageDeveloper.ResumeLayout(False)
        Me.pageDeveloper.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pageMaterial.ResumeLayout(False)
        Me.pageMaterial.PerformLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Office2010SilverTheme1 As Telerik.WinControls.Themes.Office2010SilverTheme
    Friend WithEvents viewInfo As Telerik.WinControls.UI.RadPageView
    Friend WithEvents pageModule As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents pageLicense As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents laN As System.Windows.Forms.Label
    Friend WithEvents buAnswer As System.Windows.Forms.Button
    Friend WithEvents buQuery As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents edLifeTime As System.Windows.Forms.TextBox
    Friend WithEvents edLimitation As System.Windows.Forms.TextBox
    Friend WithEvents edLicensee As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pageDeveloper As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents llWWW As System.Windows.Forms.LinkLabel
    Friend WithEvents llMail As System.Windows.Forms.LinkLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pageMaterial As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents llDemoDetail As System.Windows.Forms.LinkLabel
    Friend WithEvents llDemoMain As System.Windows.Forms.LinkLabel
    Friend WithEvents llLiveWork As System.Windows.Forms.LinkLabel
    Friend WithEvents llDescription As System.Windows.Forms.LinkLabel
    Friend WithEvents llDoc As System.Windows.Forms.LinkLabel
    Friend WithEvents laNumber As System.Windows.Forms.Label
    Friend WithEvents s_File As System.Windows.Forms.SaveFileDialog
    Friend WithEvents o_File As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pageComponents As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents edComponents As System.Windows.Forms.TextBox

End Class
