Partial Class DialogCalculator
    Inherits Telerik.WinControls.UI.RadForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogCalculator))
        Dim GridViewDateTimeColumn3 As Telerik.WinControls.UI.GridViewDateTimeColumn = New Telerik.WinControls.UI.GridViewDateTimeColumn()
        Dim GridViewDecimalColumn1 As Telerik.WinControls.UI.GridViewDecimalColumn = New Telerik.WinControls.UI.GridViewDecimalColumn()
        Dim GridViewDecimalColumn2 As Telerik.WinControls.UI.GridViewDecimalColumn = New Telerik.WinControls.UI.GridViewDecimalColumn()
        Dim GridViewDecimalColumn3 As Telerik.WinControls.UI.GridViewDecimalColumn = New Telerik.WinControls.UI.GridViewDecimalColumn()
        Dim GridViewDecimalColumn4 As Telerik.WinControls.UI.GridViewDecimalColumn = New Telerik.WinControls.UI.GridViewDecimalColumn()
        Me.Office2010SilverTheme1 = New Telerik.WinControls.Themes.Office2010SilverTheme()
        Me.imLayer = New System.Windows.Forms.ImageList(Me.components)
        Me.wizData = New Telerik.WinControls.UI.RadWizard()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.edDescription = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.buModelSetup = New Telerik.WinControls.UI.RadButton()
        Me.cbModel = New Telerik.WinControls.UI.RadDropDownList()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.gbFireLayer = New Telerik.WinControls.UI.RadGroupBox()
        Me.dtpFireLayerDate = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.cbFireLayerDate = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.laFireLayerArea = New System.Windows.Forms.Label()
        Me.seFireLayerArea = New Telerik.WinControls.UI.RadSpinEditor()
        Me.ckFireSelect = New Telerik.WinControls.UI.RadCheckBox()
        Me.cbFireLayerArea = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.laRiverGraphicName = New System.Windows.Forms.Label()
        Me.cbFireLayer = New Telerik.WinControls.UI.RadDropDownList()
        Me.gbFireGraphic = New Telerik.WinControls.UI.RadGroupBox()
        Me.dtpFireGraphicDate = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.seFireGraphicArea = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.rbFireLayer = New System.Windows.Forms.RadioButton()
        Me.rbFireGraphic = New System.Windows.Forms.RadioButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.gbProcess = New Telerik.WinControls.UI.RadGroupBox()
        Me.rbProcessSingle = New System.Windows.Forms.RadioButton()
        Me.rbProcessTogether = New System.Windows.Forms.RadioButton()
        Me.gbStep = New Telerik.WinControls.UI.RadGroupBox()
        Me.ckStepSync = New Telerik.WinControls.UI.RadCheckBox()
        Me.laStepSave = New System.Windows.Forms.Label()
        Me.laStepCalc = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.seStepSave = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.seStepCalc = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.gbPeriod = New Telerik.WinControls.UI.RadGroupBox()
        Me.laPeriodDateMax = New System.Windows.Forms.Label()
        Me.laPeriodDateMax2 = New System.Windows.Forms.Label()
        Me.sePeriodDateMax = New Telerik.WinControls.UI.RadSpinEditor()
        Me.dtpPeriodDate = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.laPeriodValue = New System.Windows.Forms.Label()
        Me.sePeriodValue = New Telerik.WinControls.UI.RadSpinEditor()
        Me.rbPeriodValue = New System.Windows.Forms.RadioButton()
        Me.rbPeriodDate = New System.Windows.Forms.RadioButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.gbMeteoConst = New Telerik.WinControls.UI.RadGroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.paArrow = New System.Windows.Forms.Panel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.buMeteoConstWindDirection = New Telerik.WinControls.UI.RadSplitButton()
        Me.RadMenuItem1 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItem2 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItem3 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItem4 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItem5 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItem6 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItem7 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItem8 = New Telerik.WinControls.UI.RadMenuItem()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.seMeteoConstHumidity = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.seMeteoConstTemperature = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.seMeteoConstWindDirection = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.seMeteoConstWindSpeed = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.gbMeteoLayer = New Telerik.WinControls.UI.RadGroupBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.rbMeteoLayerSmooth = New System.Windows.Forms.RadioButton()
        Me.rbMeteoLayerSharp = New System.Windows.Forms.RadioButton()
        Me.cbMeteoLayerDateTime = New Telerik.WinControls.UI.RadDropDownList()
        Me.ckMeteoLayerDatetime = New Telerik.WinControls.UI.RadCheckBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.seMeteoLayerRadiusFind = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cbMeteoLayerHumidity = New Telerik.WinControls.UI.RadDropDownList()
        Me.cbMeteoLayerTemperature = New Telerik.WinControls.UI.RadDropDownList()
        Me.cbMeteoLayerWindDirection = New Telerik.WinControls.UI.RadDropDownList()
        Me.cbMeteoLayerWindSpeed = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.seMeteoLayerHumidity = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.seMeteoLayerTemperature = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.seMeteoLayerWindDirection = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.seMeteoLayerWindSpeed = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cbMeteoLayer = New Telerik.WinControls.UI.RadDropDownList()
        Me.gbMeteoChange = New Telerik.WinControls.UI.RadGroupBox()
        Me.buSeveralAdd = New Telerik.WinControls.UI.RadButton()
        Me.buSeveralDelete = New Telerik.WinControls.UI.RadButton()
        Me.buSeveralClear = New Telerik.WinControls.UI.RadButton()
        Me.rbMeteoChangeSmooth = New System.Windows.Forms.RadioButton()
        Me.rbMeteoChangeSharp = New System.Windows.Forms.RadioButton()
        Me.taMeteoChange = New Telerik.WinControls.UI.RadGridView()
        Me.rbMeteoLayer = New System.Windows.Forms.RadioButton()
        Me.rbMeteoConst = New System.Windows.Forms.RadioButton()
        Me.rbMeteoChange = New System.Windows.Forms.RadioButton()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.gbRelief = New Telerik.WinControls.UI.RadGroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cbReliefLayer = New Telerik.WinControls.UI.RadDropDownList()
        Me.ckReliefUse = New Telerik.WinControls.UI.RadCheckBox()
        Me.gbVegetation = New Telerik.WinControls.UI.RadGroupBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cbVegetationLayer = New Telerik.WinControls.UI.RadDropDownList()
        Me.ckVegetationUse = New Telerik.WinControls.UI.RadCheckBox()
        Me.pageModel = New Telerik.WinControls.UI.WizardPage()
        Me.pageFire = New Telerik.WinControls.UI.WizardPage()
        Me.pageTime = New Telerik.WinControls.UI.WizardPage()
        Me.pageMeteo = New Telerik.WinControls.UI.WizardPage()
        Me.pageEnvironment = New Telerik.WinControls.UI.WizardPage()
        CType(Me.wizData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wizData.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.buModelSetup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbModel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.gbFireLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFireLayer.SuspendLayout()
        CType(Me.dtpFireLayerDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbFireLayerDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seFireLayerArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckFireSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbFireLayerArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbFireLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbFireGraphic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFireGraphic.SuspendLayout()
        CType(Me.dtpFireGraphicDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seFireGraphicArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.gbProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbProcess.SuspendLayout()
        CType(Me.gbStep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbStep.SuspendLayout()
        CType(Me.ckStepSync, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seStepSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seStepCalc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPeriod.SuspendLayout()
        CType(Me.sePeriodDateMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPeriodDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sePeriodValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.gbMeteoConst, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbMeteoConst.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.buMeteoConstWindDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seMeteoConstHumidity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seMeteoConstTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seMeteoConstWindDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seMeteoConstWindSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbMeteoLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbMeteoLayer.SuspendLayout()
        CType(Me.cbMeteoLayerDateTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckMeteoLayerDatetime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seMeteoLayerRadiusFind, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMeteoLayerHumidity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMeteoLayerTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMeteoLayerWindDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMeteoLayerWindSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seMeteoLayerHumidity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seMeteoLayerTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seMeteoLayerWindDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seMeteoLayerWindSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMeteoLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbMeteoChange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbMeteoChange.SuspendLayout()
        CType(Me.buSeveralAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.buSeveralDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.buSeveralClear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.taMeteoChange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.taMeteoChange.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        CType(Me.gbRelief, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbRelief.SuspendLayout()
        CType(Me.cbReliefLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckReliefUse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbVegetation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbVegetation.SuspendLayout()
        CType(Me.cbVegetationLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckVegetationUse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imLayer
        '
        Me.imLayer.ImageStream = CType(resources.GetObject("imLayer.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imLayer.TransparentColor = System.Drawing.Color.Transparent
        Me.imLayer.Images.SetKeyName(0, "LayerPoint16.png")
        Me.imLayer.Images.SetKeyName(1, "LayerLine16.png")
        Me.imLayer.Images.SetKeyName(2, "LayerPolygon16.png")
        '
        'wizData
        '
        Me.wizData.CompletionPage = Nothing
        Me.wizData.Controls.Add(Me.Panel2)
        Me.wizData.Controls.Add(Me.Panel1)
        Me.wizData.Controls.Add(Me.Panel3)
        Me.wizData.Controls.Add(Me.Panel4)
        Me.wizData.Controls.Add(Me.Panel6)
        Me.wizData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wizData.Location = New System.Drawing.Point(0, 0)
        Me.wizData.Name = "wizData"
        Me.wizData.PageHeaderIcon = CType(resources.GetObject("wizData.PageHeaderIcon"), System.Drawing.Image)
        Me.wizData.Pages.Add(Me.pageModel)
        Me.wizData.Pages.Add(Me.pageFire)
        Me.wizData.Pages.Add(Me.pageTime)
        Me.wizData.Pages.Add(Me.pageMeteo)
        Me.wizData.Pages.Add(Me.pageEnvironment)
        Me.wizData.Size = New System.Drawing.Size(591, 412)
        Me.wizData.TabIndex = 0
        Me.wizData.Text = "RadWizard1"
        Me.wizData.ThemeName = "Office2010Silver"
        Me.wizData.WelcomePage = Nothing
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.edDescription)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.buModelSetup)
        Me.Panel2.Controls.Add(Me.cbModel)
        Me.Panel2.Location = New System.Drawing.Point(0, 81)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(591, 283)
        Me.Panel2.TabIndex = 1
        '
        'edDescription
        '
        Me.edDescription.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Italic)
        Me.edDescription.Location = New System.Drawing.Point(18, 45)
        Me.edDescription.Multiline = True
        Me.edDescription.Name = "edDescription"
        Me.edDescription.ReadOnly = True
        Me.edDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.edDescription.Size = New System.Drawing.Size(556, 225)
        Me.edDescription.TabIndex = 37
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(93, 13)
        Me.Label5.TabIndex = 36
        Me.Label5.Text = "Модель расчета"
        '
        'buModelSetup
        '
        Me.buModelSetup.Location = New System.Drawing.Point(464, 19)
        Me.buModelSetup.Name = "buModelSetup"
        Me.buModelSetup.Size = New System.Drawing.Size(110, 20)
        Me.buModelSetup.TabIndex = 35
        Me.buModelSetup.Text = "Параметры"
        Me.buModelSetup.ThemeName = "Office2010Silver"
        '
        'cbModel
        '
        Me.cbModel.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbModel.Location = New System.Drawing.Point(126, 19)
        Me.cbModel.Name = "cbModel"
        Me.cbModel.Size = New System.Drawing.Size(332, 20)
        Me.cbModel.TabIndex = 34
        Me.cbModel.Text = "RadDropDownList1"
        Me.cbModel.ThemeName = "Office2010Silver"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.gbFireLayer)
        Me.Panel1.Controls.Add(Me.gbFireGraphic)
        Me.Panel1.Controls.Add(Me.rbFireLayer)
        Me.Panel1.Controls.Add(Me.rbFireGraphic)
        Me.Panel1.Location = New System.Drawing.Point(0, 81)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(591, 283)
        Me.Panel1.TabIndex = 2
        '
        'gbFireLayer
        '
        Me.gbFireLayer.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.gbFireLayer.Controls.Add(Me.dtpFireLayerDate)
        Me.gbFireLayer.Controls.Add(Me.cbFireLayerDate)
        Me.gbFireLayer.Controls.Add(Me.Label3)
        Me.gbFireLayer.Controls.Add(Me.laFireLayerArea)
        Me.gbFireLayer.Controls.Add(Me.seFireLayerArea)
        Me.gbFireLayer.Controls.Add(Me.ckFireSelect)
        Me.gbFireLayer.Controls.Add(Me.cbFireLayerArea)
        Me.gbFireLayer.Controls.Add(Me.Label1)
        Me.gbFireLayer.Controls.Add(Me.laRiverGraphicName)
        Me.gbFireLayer.Controls.Add(Me.cbFireLayer)
        Me.gbFireLayer.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.gbFireLayer.HeaderText = "Данные о пожарах"
        Me.gbFireLayer.Location = New System.Drawing.Point(10, 45)
        Me.gbFireLayer.Name = "gbFireLayer"
        Me.gbFireLayer.Size = New System.Drawing.Size(570, 114)
        Me.gbFireLayer.TabIndex = 66
        Me.gbFireLayer.Text = "Данные о пожарах"
        Me.gbFireLayer.ThemeName = "Office2010Silver"
        '
        'dtpFireLayerDate
        '
        Me.dtpFireLayerDate.Format = System.Windows.Forms.DateTimePickerFormat.[Custom]
        Me.dtpFireLayerDate.Location = New System.Drawing.Point(313, 80)
        Me.dtpFireLayerDate.Name = "dtpFireLayerDate"
        Me.dtpFireLayerDate.Size = New System.Drawing.Size(113, 20)
        Me.dtpFireLayerDate.TabIndex = 75
        Me.dtpFireLayerDate.TabStop = False
        Me.dtpFireLayerDate.Text = "08.04.2014 13:28"
        Me.dtpFireLayerDate.ThemeName = "Office2010Silver"
        Me.dtpFireLayerDate.Value = New Date(2014, 4, 8, 13, 28, 14, 456)
        '
        'cbFireLayerDate
        '
        Me.cbFireLayerDate.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbFireLayerDate.Location = New System.Drawing.Point(100, 80)
        Me.cbFireLayerDate.Name = "cbFireLayerDate"
        Me.cbFireLayerDate.Size = New System.Drawing.Size(207, 20)
        Me.cbFireLayerDate.TabIndex = 74
        Me.cbFireLayerDate.Text = "RadDropDownList8"
        Me.cbFireLayerDate.ThemeName = "Office2010Silver"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 73
        Me.Label3.Text = "Дата/время"
        '
        'laFireLayerArea
        '
        Me.laFireLayerArea.AutoSize = True
        Me.laFireLayerArea.Location = New System.Drawing.Point(395, 57)
        Me.laFireLayerArea.Name = "laFireLayerArea"
        Me.laFireLayerArea.Size = New System.Drawing.Size(21, 13)
        Me.laFireLayerArea.TabIndex = 72
        Me.laFireLayerArea.Text = "м2"
        '
        'seFireLayerArea
        '
        Me.seFireLayerArea.Location = New System.Drawing.Point(313, 54)
        Me.seFireLayerArea.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.seFireLayerArea.Name = "seFireLayerArea"
        Me.seFireLayerArea.Size = New System.Drawing.Size(76, 20)
        Me.seFireLayerArea.TabIndex = 71
        Me.seFireLayerArea.TabStop = False
        Me.seFireLayerArea.ThemeName = "Office2010Silver"
        '
        'ckFireSelect
        '
        Me.ckFireSelect.Location = New System.Drawing.Point(313, 28)
        Me.ckFireSelect.Name = "ckFireSelect"
        Me.ckFireSelect.Size = New System.Drawing.Size(123, 18)
        Me.ckFireSelect.TabIndex = 66
        Me.ckFireSelect.Text = "Учитывать выборку"
        Me.ckFireSelect.ThemeName = "Office2010Silver"
        '
        'cbFireLayerArea
        '
        Me.cbFireLayerArea.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbFireLayerArea.Location = New System.Drawing.Point(100, 54)
        Me.cbFireLayerArea.Name = "cbFireLayerArea"
        Me.cbFireLayerArea.Size = New System.Drawing.Size(207, 20)
        Me.cbFireLayerArea.TabIndex = 70
        Me.cbFireLayerArea.Text = "RadDropDownList8"
        Me.cbFireLayerArea.ThemeName = "Office2010Silver"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 69
        Me.Label1.Text = "Площадь"
        '
        'laRiverGraphicName
        '
        Me.laRiverGraphicName.AutoSize = True
        Me.laRiverGraphicName.Location = New System.Drawing.Point(12, 29)
        Me.laRiverGraphicName.Name = "laRiverGraphicName"
        Me.laRiverGraphicName.Size = New System.Drawing.Size(34, 13)
        Me.laRiverGraphicName.TabIndex = 68
        Me.laRiverGraphicName.Text = "Слой"
        '
        'cbFireLayer
        '
        Me.cbFireLayer.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbFireLayer.Location = New System.Drawing.Point(52, 26)
        Me.cbFireLayer.Name = "cbFireLayer"
        Me.cbFireLayer.Size = New System.Drawing.Size(255, 20)
        Me.cbFireLayer.TabIndex = 67
        Me.cbFireLayer.Text = "RadDropDownList8"
        Me.cbFireLayer.ThemeName = "Office2010Silver"
        '
        'gbFireGraphic
        '
        Me.gbFireGraphic.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.gbFireGraphic.Controls.Add(Me.dtpFireGraphicDate)
        Me.gbFireGraphic.Controls.Add(Me.Label4)
        Me.gbFireGraphic.Controls.Add(Me.Label6)
        Me.gbFireGraphic.Controls.Add(Me.seFireGraphicArea)
        Me.gbFireGraphic.Controls.Add(Me.Label7)
        Me.gbFireGraphic.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.gbFireGraphic.HeaderText = "Данные о пожаре"
        Me.gbFireGraphic.Location = New System.Drawing.Point(10, 45)
        Me.gbFireGraphic.Name = "gbFireGraphic"
        Me.gbFireGraphic.Size = New System.Drawing.Size(570, 79)
        Me.gbFireGraphic.TabIndex = 67
        Me.gbFireGraphic.Text = "Данные о пожаре"
        Me.gbFireGraphic.ThemeName = "Office2010Silver"
        '
        'dtpFireGraphicDate
        '
        Me.dtpFireGraphicDate.Format = System.Windows.Forms.DateTimePickerFormat.[Custom]
        Me.dtpFireGraphicDate.Location = New System.Drawing.Point(90, 51)
        Me.dtpFireGraphicDate.Name = "dtpFireGraphicDate"
        Me.dtpFireGraphicDate.Size = New System.Drawing.Size(113, 20)
        Me.dtpFireGraphicDate.TabIndex = 75
        Me.dtpFireGraphicDate.TabStop = False
        Me.dtpFireGraphicDate.Text = "08.04.2014 13:28"
        Me.dtpFireGraphicDate.ThemeName = "Office2010Silver"
        Me.dtpFireGraphicDate.Value = New Date(2014, 4, 8, 13, 28, 14, 456)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 73
        Me.Label4.Text = "Дата/время"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(172, 29)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 72
        Me.Label6.Text = "м2"
        '
        'seFireGraphicArea
        '
        Me.seFireGraphicArea.Location = New System.Drawing.Point(90, 25)
        Me.seFireGraphicArea.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.seFireGraphicArea.Name = "seFireGraphicArea"
        Me.seFireGraphicArea.Size = New System.Drawing.Size(76, 20)
        Me.seFireGraphicArea.TabIndex = 71
        Me.seFireGraphicArea.TabStop = False
        Me.seFireGraphicArea.ThemeName = "Office2010Silver"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(16, 29)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 13)
        Me.Label7.TabIndex = 69
        Me.Label7.Text = "Площадь"
        '
        'rbFireLayer
        '
        Me.rbFireLayer.AutoSize = True
        Me.rbFireLayer.Checked = True
        Me.rbFireLayer.Location = New System.Drawing.Point(226, 12)
        Me.rbFireLayer.Name = "rbFireLayer"
        Me.rbFireLayer.Size = New System.Drawing.Size(52, 17)
        Me.rbFireLayer.TabIndex = 47
        Me.rbFireLayer.TabStop = True
        Me.rbFireLayer.Text = "Слой"
        Me.rbFireLayer.UseVisualStyleBackColor = True
        '
        'rbFireGraphic
        '
        Me.rbFireGraphic.AutoSize = True
        Me.rbFireGraphic.Location = New System.Drawing.Point(10, 12)
        Me.rbFireGraphic.Name = "rbFireGraphic"
        Me.rbFireGraphic.Size = New System.Drawing.Size(210, 17)
        Me.rbFireGraphic.TabIndex = 46
        Me.rbFireGraphic.Text = "Выбранный графический элемент"
        Me.rbFireGraphic.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.gbProcess)
        Me.Panel3.Controls.Add(Me.gbStep)
        Me.Panel3.Controls.Add(Me.gbPeriod)
        Me.Panel3.Location = New System.Drawing.Point(0, 81)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(591, 283)
        Me.Panel3.TabIndex = 3
        '
        'gbProcess
        '
        Me.gbProcess.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.gbProcess.Controls.Add(Me.rbProcessSingle)
        Me.gbProcess.Controls.Add(Me.rbProcessTogether)
        Me.gbProcess.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.gbProcess.HeaderText = "Протекание процесса"
        Me.gbProcess.Location = New System.Drawing.Point(10, 220)
        Me.gbProcess.Name = "gbProcess"
        Me.gbProcess.Size = New System.Drawing.Size(570, 55)
        Me.gbProcess.TabIndex = 92
        Me.gbProcess.Text = "Протекание процесса"
        Me.gbProcess.ThemeName = "Office2010Silver"
        Me.gbProcess.Visible = False
        '
        'rbProcessSingle
        '
        Me.rbProcessSingle.AutoSize = True
        Me.rbProcessSingle.Checked = True
        Me.rbProcessSingle.Location = New System.Drawing.Point(21, 30)
        Me.rbProcessSingle.Name = "rbProcessSingle"
        Me.rbProcessSingle.Size = New System.Drawing.Size(174, 17)
        Me.rbProcessSingle.TabIndex = 93
        Me.rbProcessSingle.TabStop = True
        Me.rbProcessSingle.Text = "каждый пожар изолирован"
        Me.rbProcessSingle.UseVisualStyleBackColor = True
        '
        'rbProcessTogether
        '
        Me.rbProcessTogether.AutoSize = True
        Me.rbProcessTogether.Location = New System.Drawing.Point(218, 30)
        Me.rbProcessTogether.Name = "rbProcessTogether"
        Me.rbProcessTogether.Size = New System.Drawing.Size(330, 17)
        Me.rbProcessTogether.TabIndex = 92
        Me.rbProcessTogether.Text = "пожары происходят одновременно и могут соединяться"
        Me.rbProcessTogether.UseVisualStyleBackColor = True
        '
        'gbStep
        '
        Me.gbStep.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.gbStep.Controls.Add(Me.ckStepSync)
        Me.gbStep.Controls.Add(Me.laStepSave)
        Me.gbStep.Controls.Add(Me.laStepCalc)
        Me.gbStep.Controls.Add(Me.Label13)
        Me.gbStep.Controls.Add(Me.seStepSave)
        Me.gbStep.Controls.Add(Me.Label14)
        Me.gbStep.Controls.Add(Me.Label12)
        Me.gbStep.Controls.Add(Me.seStepCalc)
        Me.gbStep.Controls.Add(Me.Label11)
        Me.gbStep.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.gbStep.HeaderText = "Временной шаг"
        Me.gbStep.Location = New System.Drawing.Point(10, 107)
        Me.gbStep.Name = "gbStep"
        Me.gbStep.Size = New System.Drawing.Size(570, 107)
        Me.gbStep.TabIndex = 89
        Me.gbStep.Text = "Временной шаг"
        Me.gbStep.ThemeName = "Office2010Silver"
        '
        'ckStepSync
        '
        Me.ckStepSync.Location = New System.Drawing.Point(21, 53)
        Me.ckStepSync.Name = "ckStepSync"
        Me.ckStepSync.Size = New System.Drawing.Size(106, 18)
        Me.ckStepSync.TabIndex = 127
        Me.ckStepSync.Text = "Синхронизовать"
        Me.ckStepSync.ThemeName = "Office2010Silver"
        Me.ckStepSync.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'laStepSave
        '
        Me.laStepSave.AutoSize = True
        Me.laStepSave.Location = New System.Drawing.Point(330, 81)
        Me.laStepSave.Name = "laStepSave"
        Me.laStepSave.Size = New System.Drawing.Size(24, 13)
        Me.laStepSave.TabIndex = 95
        Me.laStepSave.Text = "сек"
        '
        'laStepCalc
        '
        Me.laStepCalc.AutoSize = True
        Me.laStepCalc.Location = New System.Drawing.Point(330, 30)
        Me.laStepCalc.Name = "laStepCalc"
        Me.laStepCalc.Size = New System.Drawing.Size(24, 13)
        Me.laStepCalc.TabIndex = 94
        Me.laStepCalc.Text = "сек"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(288, 81)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(24, 13)
        Me.Label13.TabIndex = 93
        Me.Label13.Text = "сек"
        '
        'seStepSave
        '
        Me.seStepSave.Increment = New Decimal(New Integer() {600, 0, 0, 0})
        Me.seStepSave.Location = New System.Drawing.Point(206, 78)
        Me.seStepSave.Maximum = New Decimal(New Integer() {36000, 0, 0, 0})
        Me.seStepSave.Name = "seStepSave"
        Me.seStepSave.Size = New System.Drawing.Size(76, 20)
        Me.seStepSave.TabIndex = 92
        Me.seStepSave.TabStop = False
        Me.seStepSave.ThemeName = "Office2010Silver"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(18, 81)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(162, 13)
        Me.Label14.TabIndex = 91
        Me.Label14.Text = "Шаг сохранения результатов"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(288, 30)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(24, 13)
        Me.Label12.TabIndex = 90
        Me.Label12.Text = "сек"
        '
        'seStepCalc
        '
        Me.seStepCalc.Increment = New Decimal(New Integer() {600, 0, 0, 0})
        Me.seStepCalc.Location = New System.Drawing.Point(206, 26)
        Me.seStepCalc.Maximum = New Decimal(New Integer() {36000, 0, 0, 0})
        Me.seStepCalc.Name = "seStepCalc"
        Me.seStepCalc.Size = New System.Drawing.Size(76, 20)
        Me.seStepCalc.TabIndex = 89
        Me.seStepCalc.TabStop = False
        Me.seStepCalc.ThemeName = "Office2010Silver"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(18, 30)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(87, 13)
        Me.Label11.TabIndex = 88
        Me.Label11.Text = "Расчетный шаг"
        '
        'gbPeriod
        '
        Me.gbPeriod.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.gbPeriod.Controls.Add(Me.laPeriodDateMax)
        Me.gbPeriod.Controls.Add(Me.laPeriodDateMax2)
        Me.gbPeriod.Controls.Add(Me.sePeriodDateMax)
        Me.gbPeriod.Controls.Add(Me.dtpPeriodDate)
        Me.gbPeriod.Controls.Add(Me.laPeriodValue)
        Me.gbPeriod.Controls.Add(Me.sePeriodValue)
        Me.gbPeriod.Controls.Add(Me.rbPeriodValue)
        Me.gbPeriod.Controls.Add(Me.rbPeriodDate)
        Me.gbPeriod.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.gbPeriod.HeaderText = "Продолжительность"
        Me.gbPeriod.Location = New System.Drawing.Point(10, 14)
        Me.gbPeriod.Name = "gbPeriod"
        Me.gbPeriod.Size = New System.Drawing.Size(570, 87)
        Me.gbPeriod.TabIndex = 88
        Me.gbPeriod.Text = "Продолжительность"
        Me.gbPeriod.ThemeName = "Office2010Silver"
        '
        'laPeriodDateMax
        '
        Me.laPeriodDateMax.AutoSize = True
        Me.laPeriodDateMax.Location = New System.Drawing.Point(276, 60)
        Me.laPeriodDateMax.Name = "laPeriodDateMax"
        Me.laPeriodDateMax.Size = New System.Drawing.Size(72, 13)
        Me.laPeriodDateMax.TabIndex = 89
        Me.laPeriodDateMax.Text = "но не более"
        '
        'laPeriodDateMax2
        '
        Me.laPeriodDateMax2.AutoSize = True
        Me.laPeriodDateMax2.Location = New System.Drawing.Point(436, 60)
        Me.laPeriodDateMax2.Name = "laPeriodDateMax2"
        Me.laPeriodDateMax2.Size = New System.Drawing.Size(14, 13)
        Me.laPeriodDateMax2.TabIndex = 88
        Me.laPeriodDateMax2.Text = "ч"
        '
        'sePeriodDateMax
        '
        Me.sePeriodDateMax.Location = New System.Drawing.Point(354, 56)
        Me.sePeriodDateMax.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.sePeriodDateMax.Name = "sePeriodDateMax"
        Me.sePeriodDateMax.Size = New System.Drawing.Size(76, 20)
        Me.sePeriodDateMax.TabIndex = 87
        Me.sePeriodDateMax.TabStop = False
        Me.sePeriodDateMax.ThemeName = "Office2010Silver"
        '
        'dtpPeriodDate
        '
        Me.dtpPeriodDate.Format = System.Windows.Forms.DateTimePickerFormat.[Custom]
        Me.dtpPeriodDate.Location = New System.Drawing.Point(155, 56)
        Me.dtpPeriodDate.Name = "dtpPeriodDate"
        Me.dtpPeriodDate.Size = New System.Drawing.Size(113, 20)
        Me.dtpPeriodDate.TabIndex = 86
        Me.dtpPeriodDate.TabStop = False
        Me.dtpPeriodDate.Text = "08.04.2014 13:28"
        Me.dtpPeriodDate.ThemeName = "Office2010Silver"
        Me.dtpPeriodDate.Value = New Date(2014, 4, 8, 13, 28, 14, 456)
        '
        'laPeriodValue
        '
        Me.laPeriodValue.AutoSize = True
        Me.laPeriodValue.Location = New System.Drawing.Point(103, 59)
        Me.laPeriodValue.Name = "laPeriodValue"
        Me.laPeriodValue.Size = New System.Drawing.Size(14, 13)
        Me.laPeriodValue.TabIndex = 85
        Me.laPeriodValue.Text = "ч"
        '
        'sePeriodValue
        '
        Me.sePeriodValue.Location = New System.Drawing.Point(21, 56)
        Me.sePeriodValue.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.sePeriodValue.Name = "sePeriodValue"
        Me.sePeriodValue.Size = New System.Drawing.Size(76, 20)
        Me.sePeriodValue.TabIndex = 84
        Me.sePeriodValue.TabStop = False
        Me.sePeriodValue.ThemeName = "Office2010Silver"
        '
        'rbPeriodValue
        '
        Me.rbPeriodValue.AutoSize = True
        Me.rbPeriodValue.Checked = True
        Me.rbPeriodValue.Location = New System.Drawing.Point(21, 30)
        Me.rbPeriodValue.Name = "rbPeriodValue"
        Me.rbPeriodValue.Size = New System.Drawing.Size(66, 17)
        Me.rbPeriodValue.TabIndex = 83
        Me.rbPeriodValue.TabStop = True
        Me.rbPeriodValue.Text = "Период"
        Me.rbPeriodValue.UseVisualStyleBackColor = True
        '
        'rbPeriodDate
        '
        Me.rbPeriodDate.AutoSize = True
        Me.rbPeriodDate.Location = New System.Drawing.Point(155, 30)
        Me.rbPeriodDate.Name = "rbPeriodDate"
        Me.rbPeriodDate.Size = New System.Drawing.Size(139, 17)
        Me.rbPeriodDate.TabIndex = 82
        Me.rbPeriodDate.Text = "К определенной дате"
        Me.rbPeriodDate.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.Controls.Add(Me.gbMeteoConst)
        Me.Panel4.Controls.Add(Me.gbMeteoLayer)
        Me.Panel4.Controls.Add(Me.gbMeteoChange)
        Me.Panel4.Controls.Add(Me.rbMeteoLayer)
        Me.Panel4.Controls.Add(Me.rbMeteoConst)
        Me.Panel4.Controls.Add(Me.rbMeteoChange)
        Me.Panel4.Location = New System.Drawing.Point(0, 81)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(591, 283)
        Me.Panel4.TabIndex = 4
        '
        'gbMeteoConst
        '
        Me.gbMeteoConst.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.gbMeteoConst.Controls.Add(Me.PictureBox1)
        Me.gbMeteoConst.Controls.Add(Me.paArrow)
        Me.gbMeteoConst.Controls.Add(Me.PictureBox4)
        Me.gbMeteoConst.Controls.Add(Me.buMeteoConstWindDirection)
        Me.gbMeteoConst.Controls.Add(Me.Label27)
        Me.gbMeteoConst.Controls.Add(Me.seMeteoConstHumidity)
        Me.gbMeteoConst.Controls.Add(Me.Label28)
        Me.gbMeteoConst.Controls.Add(Me.Label25)
        Me.gbMeteoConst.Controls.Add(Me.seMeteoConstTemperature)
        Me.gbMeteoConst.Controls.Add(Me.Label26)
        Me.gbMeteoConst.Controls.Add(Me.Label23)
        Me.gbMeteoConst.Controls.Add(Me.seMeteoConstWindDirection)
        Me.gbMeteoConst.Controls.Add(Me.Label24)
        Me.gbMeteoConst.Controls.Add(Me.Label21)
        Me.gbMeteoConst.Controls.Add(Me.seMeteoConstWindSpeed)
        Me.gbMeteoConst.Controls.Add(Me.Label22)
        Me.gbMeteoConst.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.gbMeteoConst.HeaderText = "Статичные метеоданные"
        Me.gbMeteoConst.Location = New System.Drawing.Point(10, 45)
        Me.gbMeteoConst.Name = "gbMeteoConst"
        Me.gbMeteoConst.Size = New System.Drawing.Size(570, 160)
        Me.gbMeteoConst.TabIndex = 90
        Me.gbMeteoConst.Text = "Статичные метеоданные"
        Me.gbMeteoConst.ThemeName = "Office2010Silver"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(370, 28)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(30, 30)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 129
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'paArrow
        '
        Me.paArrow.BackColor = System.Drawing.Color.Transparent
        Me.paArrow.ForeColor = System.Drawing.Color.Transparent
        Me.paArrow.Location = New System.Drawing.Point(275, 61)
        Me.paArrow.Name = "paArrow"
        Me.paArrow.Size = New System.Drawing.Size(52, 52)
        Me.paArrow.TabIndex = 128
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(241, 30)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(123, 120)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox4.TabIndex = 127
        Me.PictureBox4.TabStop = False
        '
        'buMeteoConstWindDirection
        '
        Me.buMeteoConstWindDirection.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItem1, Me.RadMenuItem2, Me.RadMenuItem3, Me.RadMenuItem4, Me.RadMenuItem5, Me.RadMenuItem6, Me.RadMenuItem7, Me.RadMenuItem8})
        Me.buMeteoConstWindDirection.Location = New System.Drawing.Point(186, 53)
        Me.buMeteoConstWindDirection.Name = "buMeteoConstWindDirection"
        Me.buMeteoConstWindDirection.Size = New System.Drawing.Size(16, 24)
        Me.buMeteoConstWindDirection.TabIndex = 107
        Me.buMeteoConstWindDirection.ThemeName = "Office2010Silver"
        '
        'RadMenuItem1
        '
        Me.RadMenuItem1.AccessibleDescription = "Северный"
        Me.RadMenuItem1.AccessibleName = "Северный"
        Me.RadMenuItem1.Image = My.Resources.Resources.Angle000
        Me.RadMenuItem1.Name = "RadMenuItem1"
        Me.RadMenuItem1.Tag = "0"
        Me.RadMenuItem1.Text = "Северный"
        Me.RadMenuItem1.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'RadMenuItem2
        '
        Me.RadMenuItem2.AccessibleDescription = "Северо-восточный"
        Me.RadMenuItem2.AccessibleName = "Северо-восточный"
        Me.RadMenuItem2.Image = My.Resources.Resources.Angle045
        Me.RadMenuItem2.Name = "RadMenuItem2"
        Me.RadMenuItem2.Tag = "45"
        Me.RadMenuItem2.Text = "Северо-восточный"
        Me.RadMenuItem2.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'RadMenuItem3
        '
        Me.RadMenuItem3.AccessibleDescription = "Восточный"
        Me.RadMenuItem3.AccessibleName = "Восточный"
        Me.RadMenuItem3.Image = My.Resources.Resources.Angle090
        Me.RadMenuItem3.Name = "RadMenuItem3"
        Me.RadMenuItem3.Tag = "90"
        Me.RadMenuItem3.Text = "Восточный"
        Me.RadMenuItem3.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'RadMenuItem4
        '
        Me.RadMenuItem4.AccessibleDescription = "Юго-восточный"
        Me.RadMenuItem4.AccessibleName = "Юго-восточный"
        Me.RadMenuItem4.Image = My.Resources.Resources.Angle135
        Me.RadMenuItem4.Name = "RadMenuItem4"
        Me.RadMenuItem4.Tag = "135"
        Me.RadMenuItem4.Text = "Юго-восточный"
        Me.RadMenuItem4.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'RadMenuItem5
        '
        Me.RadMenuItem5.AccessibleDescription = "Южный"
        Me.RadMenuItem5.AccessibleName = "Южный"
        Me.RadMenuItem5.Image = My.Resources.Resources.Angle180
        Me.RadMenuItem5.Name = "RadMenuItem5"
        Me.RadMenuItem5.Tag = "180"
        Me.RadMenuItem5.Text = "Южный"
        Me.RadMenuItem5.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'RadMenuItem6
        '
        Me.RadMenuItem6.AccessibleDescription = "Юго-западный"
        Me.RadMenuItem6.AccessibleName = "Юго-западный"
        Me.RadMenuItem6.Image = My.Resources.Resources.Angle225
        Me.RadMenuItem6.Name = "RadMenuItem6"
        Me.RadMenuItem6.Tag = "225"
        Me.RadMenuItem6.Text = "Юго-западный"
        Me.RadMenuItem6.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'RadMenuItem7
        '
        Me.RadMenuItem7.AccessibleDescription = "Западный"
        Me.RadMenuItem7.AccessibleName = "Западный"
        Me.RadMenuItem7.Image = My.Resources.Resources.Angle270
        Me.RadMenuItem7.Name = "RadMenuItem7"
        Me.RadMenuItem7.Tag = "270"
        Me.RadMenuItem7.Text = "Западный"
        Me.RadMenuItem7.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'RadMenuItem8
        '
        Me.RadMenuItem8.AccessibleDescription = "Северо-западный"
        Me.RadMenuItem8.AccessibleName = "Северо-западный"
        Me.RadMenuItem8.Image = My.Resources.Resources.Angle315
        Me.RadMenuItem8.Name = "RadMenuItem8"
        Me.RadMenuItem8.Tag = "315"
        Me.RadMenuItem8.Text = "Северо-западный"
        Me.RadMenuItem8.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(206, 108)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(16, 13)
        Me.Label27.TabIndex = 106
        Me.Label27.Text = "%"
        '
        'seMeteoConstHumidity
        '
        Me.seMeteoConstHumidity.Location = New System.Drawing.Point(133, 105)
        Me.seMeteoConstHumidity.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.seMeteoConstHumidity.Name = "seMeteoConstHumidity"
        Me.seMeteoConstHumidity.Size = New System.Drawing.Size(69, 20)
        Me.seMeteoConstHumidity.TabIndex = 105
        Me.seMeteoConstHumidity.TabStop = False
        Me.seMeteoConstHumidity.ThemeName = "Office2010Silver"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(11, 108)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(65, 13)
        Me.Label28.TabIndex = 104
        Me.Label28.Text = "Влажность"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(206, 83)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(17, 13)
        Me.Label25.TabIndex = 103
        Me.Label25.Text = "'С"
        '
        'seMeteoConstTemperature
        '
        Me.seMeteoConstTemperature.Location = New System.Drawing.Point(133, 80)
        Me.seMeteoConstTemperature.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.seMeteoConstTemperature.Name = "seMeteoConstTemperature"
        Me.seMeteoConstTemperature.Size = New System.Drawing.Size(69, 20)
        Me.seMeteoConstTemperature.TabIndex = 102
        Me.seMeteoConstTemperature.TabStop = False
        Me.seMeteoConstTemperature.ThemeName = "Office2010Silver"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(11, 83)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(75, 13)
        Me.Label26.TabIndex = 101
        Me.Label26.Text = "Температура"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(206, 58)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(19, 13)
        Me.Label23.TabIndex = 100
        Me.Label23.Text = "гр"
        '
        'seMeteoConstWindDirection
        '
        Me.seMeteoConstWindDirection.Location = New System.Drawing.Point(133, 55)
        Me.seMeteoConstWindDirection.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.seMeteoConstWindDirection.Name = "seMeteoConstWindDirection"
        Me.seMeteoConstWindDirection.Size = New System.Drawing.Size(52, 20)
        Me.seMeteoConstWindDirection.TabIndex = 99
        Me.seMeteoConstWindDirection.TabStop = False
        Me.seMeteoConstWindDirection.ThemeName = "Office2010Silver"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(11, 58)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(112, 13)
        Me.Label24.TabIndex = 98
        Me.Label24.Text = "Направление ветра"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(206, 34)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(24, 13)
        Me.Label21.TabIndex = 97
        Me.Label21.Text = "м/с"
        '
        'seMeteoConstWindSpeed
        '
        Me.seMeteoConstWindSpeed.DecimalPlaces = 1
        Me.seMeteoConstWindSpeed.Location = New System.Drawing.Point(133, 31)
        Me.seMeteoConstWindSpeed.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.seMeteoConstWindSpeed.Name = "seMeteoConstWindSpeed"
        Me.seMeteoConstWindSpeed.Size = New System.Drawing.Size(69, 20)
        Me.seMeteoConstWindSpeed.TabIndex = 96
        Me.seMeteoConstWindSpeed.TabStop = False
        Me.seMeteoConstWindSpeed.ThemeName = "Office2010Silver"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(11, 34)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(90, 13)
        Me.Label22.TabIndex = 95
        Me.Label22.Text = "Скорость ветра"
        '
        'gbMeteoLayer
        '
        Me.gbMeteoLayer.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.gbMeteoLayer.Controls.Add(Me.Label43)
        Me.gbMeteoLayer.Controls.Add(Me.Label42)
        Me.gbMeteoLayer.Controls.Add(Me.Label41)
        Me.gbMeteoLayer.Controls.Add(Me.Label40)
        Me.gbMeteoLayer.Controls.Add(Me.rbMeteoLayerSmooth)
        Me.gbMeteoLayer.Controls.Add(Me.rbMeteoLayerSharp)
        Me.gbMeteoLayer.Controls.Add(Me.cbMeteoLayerDateTime)
        Me.gbMeteoLayer.Controls.Add(Me.ckMeteoLayerDatetime)
        Me.gbMeteoLayer.Controls.Add(Me.Label37)
        Me.gbMeteoLayer.Controls.Add(Me.seMeteoLayerRadiusFind)
        Me.gbMeteoLayer.Controls.Add(Me.Label36)
        Me.gbMeteoLayer.Controls.Add(Me.cbMeteoLayerHumidity)
        Me.gbMeteoLayer.Controls.Add(Me.cbMeteoLayerTemperature)
        Me.gbMeteoLayer.Controls.Add(Me.cbMeteoLayerWindDirection)
        Me.gbMeteoLayer.Controls.Add(Me.cbMeteoLayerWindSpeed)
        Me.gbMeteoLayer.Controls.Add(Me.Label20)
        Me.gbMeteoLayer.Controls.Add(Me.seMeteoLayerHumidity)
        Me.gbMeteoLayer.Controls.Add(Me.Label29)
        Me.gbMeteoLayer.Controls.Add(Me.Label30)
        Me.gbMeteoLayer.Controls.Add(Me.seMeteoLayerTemperature)
        Me.gbMeteoLayer.Controls.Add(Me.Label31)
        Me.gbMeteoLayer.Controls.Add(Me.Label32)
        Me.gbMeteoLayer.Controls.Add(Me.seMeteoLayerWindDirection)
        Me.gbMeteoLayer.Controls.Add(Me.Label33)
        Me.gbMeteoLayer.Controls.Add(Me.Label34)
        Me.gbMeteoLayer.Controls.Add(Me.seMeteoLayerWindSpeed)
        Me.gbMeteoLayer.Controls.Add(Me.Label35)
        Me.gbMeteoLayer.Controls.Add(Me.Label19)
        Me.gbMeteoLayer.Controls.Add(Me.cbMeteoLayer)
        Me.gbMeteoLayer.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.gbMeteoLayer.HeaderText = "Слой метеостанций"
        Me.gbMeteoLayer.Location = New System.Drawing.Point(10, 45)
        Me.gbMeteoLayer.Name = "gbMeteoLayer"
        Me.gbMeteoLayer.Size = New System.Drawing.Size(570, 181)
        Me.gbMeteoLayer.TabIndex = 101
        Me.gbMeteoLayer.Text = "Слой метеостанций"
        Me.gbMeteoLayer.ThemeName = "Office2010Silver"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(372, 153)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(86, 13)
        Me.Label43.TabIndex = 133
        Me.Label43.Text = "по умолчанию"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(372, 128)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(86, 13)
        Me.Label42.TabIndex = 132
        Me.Label42.Text = "по умолчанию"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(372, 103)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(86, 13)
        Me.Label41.TabIndex = 131
        Me.Label41.Text = "по умолчанию"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(372, 79)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(86, 13)
        Me.Label40.TabIndex = 130
        Me.Label40.Text = "по умолчанию"
        '
        'rbMeteoLayerSmooth
        '
        Me.rbMeteoLayerSmooth.AutoSize = True
        Me.rbMeteoLayerSmooth.Checked = True
        Me.rbMeteoLayerSmooth.Location = New System.Drawing.Point(377, 53)
        Me.rbMeteoLayerSmooth.Name = "rbMeteoLayerSmooth"
        Me.rbMeteoLayerSmooth.Size = New System.Drawing.Size(64, 17)
        Me.rbMeteoLayerSmooth.TabIndex = 129
        Me.rbMeteoLayerSmooth.TabStop = True
        Me.rbMeteoLayerSmooth.Text = "плавно"
        Me.rbMeteoLayerSmooth.UseVisualStyleBackColor = True
        '
        'rbMeteoLayerSharp
        '
        Me.rbMeteoLayerSharp.AutoSize = True
        Me.rbMeteoLayerSharp.Location = New System.Drawing.Point(447, 53)
        Me.rbMeteoLayerSharp.Name = "rbMeteoLayerSharp"
        Me.rbMeteoLayerSharp.Size = New System.Drawing.Size(56, 17)
        Me.rbMeteoLayerSharp.TabIndex = 128
        Me.rbMeteoLayerSharp.Text = "резко"
        Me.rbMeteoLayerSharp.UseVisualStyleBackColor = True
        '
        'cbMeteoLayerDateTime
        '
        Me.cbMeteoLayerDateTime.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbMeteoLayerDateTime.Location = New System.Drawing.Point(158, 52)
        Me.cbMeteoLayerDateTime.Name = "cbMeteoLayerDateTime"
        Me.cbMeteoLayerDateTime.Size = New System.Drawing.Size(208, 20)
        Me.cbMeteoLayerDateTime.TabIndex = 127
        Me.cbMeteoLayerDateTime.Text = "RadDropDownList8"
        Me.cbMeteoLayerDateTime.ThemeName = "Office2010Silver"
        '
        'ckMeteoLayerDatetime
        '
        Me.ckMeteoLayerDatetime.Location = New System.Drawing.Point(17, 52)
        Me.ckMeteoLayerDatetime.Name = "ckMeteoLayerDatetime"
        Me.ckMeteoLayerDatetime.Size = New System.Drawing.Size(135, 18)
        Me.ckMeteoLayerDatetime.TabIndex = 126
        Me.ckMeteoLayerDatetime.Text = "Дата/время меняются"
        Me.ckMeteoLayerDatetime.ThemeName = "Office2010Silver"
        Me.ckMeteoLayerDatetime.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(507, 28)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(21, 13)
        Me.Label37.TabIndex = 125
        Me.Label37.Text = "км"
        '
        'seMeteoLayerRadiusFind
        '
        Me.seMeteoLayerRadiusFind.Location = New System.Drawing.Point(434, 25)
        Me.seMeteoLayerRadiusFind.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.seMeteoLayerRadiusFind.Name = "seMeteoLayerRadiusFind"
        Me.seMeteoLayerRadiusFind.Size = New System.Drawing.Size(69, 20)
        Me.seMeteoLayerRadiusFind.TabIndex = 124
        Me.seMeteoLayerRadiusFind.TabStop = False
        Me.seMeteoLayerRadiusFind.ThemeName = "Office2010Silver"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(376, 29)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(43, 13)
        Me.Label36.TabIndex = 123
        Me.Label36.Text = "радиус"
        '
        'cbMeteoLayerHumidity
        '
        Me.cbMeteoLayerHumidity.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbMeteoLayerHumidity.Location = New System.Drawing.Point(158, 152)
        Me.cbMeteoLayerHumidity.Name = "cbMeteoLayerHumidity"
        Me.cbMeteoLayerHumidity.Size = New System.Drawing.Size(208, 20)
        Me.cbMeteoLayerHumidity.TabIndex = 122
        Me.cbMeteoLayerHumidity.Text = "RadDropDownList8"
        Me.cbMeteoLayerHumidity.ThemeName = "Office2010Silver"
        '
        'cbMeteoLayerTemperature
        '
        Me.cbMeteoLayerTemperature.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbMeteoLayerTemperature.Location = New System.Drawing.Point(158, 127)
        Me.cbMeteoLayerTemperature.Name = "cbMeteoLayerTemperature"
        Me.cbMeteoLayerTemperature.Size = New System.Drawing.Size(208, 20)
        Me.cbMeteoLayerTemperature.TabIndex = 121
        Me.cbMeteoLayerTemperature.Text = "RadDropDownList8"
        Me.cbMeteoLayerTemperature.ThemeName = "Office2010Silver"
        '
        'cbMeteoLayerWindDirection
        '
        Me.cbMeteoLayerWindDirection.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbMeteoLayerWindDirection.Location = New System.Drawing.Point(158, 101)
        Me.cbMeteoLayerWindDirection.Name = "cbMeteoLayerWindDirection"
        Me.cbMeteoLayerWindDirection.Size = New System.Drawing.Size(208, 20)
        Me.cbMeteoLayerWindDirection.TabIndex = 120
        Me.cbMeteoLayerWindDirection.Text = "RadDropDownList8"
        Me.cbMeteoLayerWindDirection.ThemeName = "Office2010Silver"
        '
        'cbMeteoLayerWindSpeed
        '
        Me.cbMeteoLayerWindSpeed.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbMeteoLayerWindSpeed.Location = New System.Drawing.Point(158, 75)
        Me.cbMeteoLayerWindSpeed.Name = "cbMeteoLayerWindSpeed"
        Me.cbMeteoLayerWindSpeed.Size = New System.Drawing.Size(208, 20)
        Me.cbMeteoLayerWindSpeed.TabIndex = 119
        Me.cbMeteoLayerWindSpeed.Text = "RadDropDownList8"
        Me.cbMeteoLayerWindSpeed.ThemeName = "Office2010Silver"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(535, 153)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(16, 13)
        Me.Label20.TabIndex = 118
        Me.Label20.Text = "%"
        '
        'seMeteoLayerHumidity
        '
        Me.seMeteoLayerHumidity.Location = New System.Drawing.Point(462, 150)
        Me.seMeteoLayerHumidity.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.seMeteoLayerHumidity.Name = "seMeteoLayerHumidity"
        Me.seMeteoLayerHumidity.Size = New System.Drawing.Size(69, 20)
        Me.seMeteoLayerHumidity.TabIndex = 117
        Me.seMeteoLayerHumidity.TabStop = False
        Me.seMeteoLayerHumidity.ThemeName = "Office2010Silver"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(14, 156)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(65, 13)
        Me.Label29.TabIndex = 116
        Me.Label29.Text = "Влажность"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(535, 128)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(17, 13)
        Me.Label30.TabIndex = 115
        Me.Label30.Text = "'С"
        '
        'seMeteoLayerTemperature
        '
        Me.seMeteoLayerTemperature.Location = New System.Drawing.Point(462, 125)
        Me.seMeteoLayerTemperature.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.seMeteoLayerTemperature.Name = "seMeteoLayerTemperature"
        Me.seMeteoLayerTemperature.Size = New System.Drawing.Size(69, 20)
        Me.seMeteoLayerTemperature.TabIndex = 114
        Me.seMeteoLayerTemperature.TabStop = False
        Me.seMeteoLayerTemperature.ThemeName = "Office2010Silver"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(14, 131)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(75, 13)
        Me.Label31.TabIndex = 113
        Me.Label31.Text = "Температура"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(535, 103)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(19, 13)
        Me.Label32.TabIndex = 112
        Me.Label32.Text = "гр"
        '
        'seMeteoLayerWindDirection
        '
        Me.seMeteoLayerWindDirection.Location = New System.Drawing.Point(462, 100)
        Me.seMeteoLayerWindDirection.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.seMeteoLayerWindDirection.Name = "seMeteoLayerWindDirection"
        Me.seMeteoLayerWindDirection.Size = New System.Drawing.Size(69, 20)
        Me.seMeteoLayerWindDirection.TabIndex = 111
        Me.seMeteoLayerWindDirection.TabStop = False
        Me.seMeteoLayerWindDirection.ThemeName = "Office2010Silver"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(14, 106)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(112, 13)
        Me.Label33.TabIndex = 110
        Me.Label33.Text = "Направление ветра"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(535, 79)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(24, 13)
        Me.Label34.TabIndex = 109
        Me.Label34.Text = "м/с"
        '
        'seMeteoLayerWindSpeed
        '
        Me.seMeteoLayerWindSpeed.DecimalPlaces = 1
        Me.seMeteoLayerWindSpeed.Location = New System.Drawing.Point(462, 76)
        Me.seMeteoLayerWindSpeed.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.seMeteoLayerWindSpeed.Name = "seMeteoLayerWindSpeed"
        Me.seMeteoLayerWindSpeed.Size = New System.Drawing.Size(69, 20)
        Me.seMeteoLayerWindSpeed.TabIndex = 108
        Me.seMeteoLayerWindSpeed.TabStop = False
        Me.seMeteoLayerWindSpeed.ThemeName = "Office2010Silver"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(14, 82)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(90, 13)
        Me.Label35.TabIndex = 107
        Me.Label35.Text = "Скорость ветра"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(14, 29)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(108, 13)
        Me.Label19.TabIndex = 96
        Me.Label19.Text = "Слой метеоданных"
        '
        'cbMeteoLayer
        '
        Me.cbMeteoLayer.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbMeteoLayer.Location = New System.Drawing.Point(136, 25)
        Me.cbMeteoLayer.Name = "cbMeteoLayer"
        Me.cbMeteoLayer.Size = New System.Drawing.Size(230, 20)
        Me.cbMeteoLayer.TabIndex = 71
        Me.cbMeteoLayer.Text = "RadDropDownList8"
        Me.cbMeteoLayer.ThemeName = "Office2010Silver"
        '
        'gbMeteoChange
        '
        Me.gbMeteoChange.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.gbMeteoChange.Controls.Add(Me.buSeveralAdd)
        Me.gbMeteoChange.Controls.Add(Me.buSeveralDelete)
        Me.gbMeteoChange.Controls.Add(Me.buSeveralClear)
        Me.gbMeteoChange.Controls.Add(Me.rbMeteoChangeSmooth)
        Me.gbMeteoChange.Controls.Add(Me.rbMeteoChangeSharp)
        Me.gbMeteoChange.Controls.Add(Me.taMeteoChange)
        Me.gbMeteoChange.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.gbMeteoChange.HeaderText = "Табличные метеоданные"
        Me.gbMeteoChange.Location = New System.Drawing.Point(10, 45)
        Me.gbMeteoChange.Name = "gbMeteoChange"
        Me.gbMeteoChange.Size = New System.Drawing.Size(570, 220)
        Me.gbMeteoChange.TabIndex = 100
        Me.gbMeteoChange.Text = "Табличные метеоданные"
        Me.gbMeteoChange.ThemeName = "Office2010Silver"
        '
        'buSeveralAdd
        '
        Me.buSeveralAdd.Location = New System.Drawing.Point(17, 25)
        Me.buSeveralAdd.Name = "buSeveralAdd"
        Me.buSeveralAdd.Size = New System.Drawing.Size(110, 24)
        Me.buSeveralAdd.TabIndex = 134
        Me.buSeveralAdd.Text = "Добавить"
        Me.buSeveralAdd.ThemeName = "Office2010Silver"
        '
        'buSeveralDelete
        '
        Me.buSeveralDelete.Location = New System.Drawing.Point(388, 25)
        Me.buSeveralDelete.Name = "buSeveralDelete"
        Me.buSeveralDelete.Size = New System.Drawing.Size(79, 24)
        Me.buSeveralDelete.TabIndex = 133
        Me.buSeveralDelete.Text = "Удалить"
        Me.buSeveralDelete.ThemeName = "Office2010Silver"
        '
        'buSeveralClear
        '
        Me.buSeveralClear.Location = New System.Drawing.Point(473, 25)
        Me.buSeveralClear.Name = "buSeveralClear"
        Me.buSeveralClear.Size = New System.Drawing.Size(79, 24)
        Me.buSeveralClear.TabIndex = 132
        Me.buSeveralClear.Text = "Удалить все"
        Me.buSeveralClear.ThemeName = "Office2010Silver"
        '
        'rbMeteoChangeSmooth
        '
        Me.rbMeteoChangeSmooth.AutoSize = True
        Me.rbMeteoChangeSmooth.Checked = True
        Me.rbMeteoChangeSmooth.Location = New System.Drawing.Point(17, 193)
        Me.rbMeteoChangeSmooth.Name = "rbMeteoChangeSmooth"
        Me.rbMeteoChangeSmooth.Size = New System.Drawing.Size(64, 17)
        Me.rbMeteoChangeSmooth.TabIndex = 131
        Me.rbMeteoChangeSmooth.TabStop = True
        Me.rbMeteoChangeSmooth.Text = "плавно"
        Me.rbMeteoChangeSmooth.UseVisualStyleBackColor = True
        '
        'rbMeteoChangeSharp
        '
        Me.rbMeteoChangeSharp.AutoSize = True
        Me.rbMeteoChangeSharp.Location = New System.Drawing.Point(97, 193)
        Me.rbMeteoChangeSharp.Name = "rbMeteoChangeSharp"
        Me.rbMeteoChangeSharp.Size = New System.Drawing.Size(56, 17)
        Me.rbMeteoChangeSharp.TabIndex = 130
        Me.rbMeteoChangeSharp.Text = "резко"
        Me.rbMeteoChangeSharp.UseVisualStyleBackColor = True
        '
        'taMeteoChange
        '
        Me.taMeteoChange.Location = New System.Drawing.Point(17, 58)
        '
        'taMeteoChange
        '
        Me.taMeteoChange.MasterTemplate.AllowAddNewRow = False
        Me.taMeteoChange.MasterTemplate.AllowDeleteRow = False
        Me.taMeteoChange.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewDateTimeColumn3.Format = System.Windows.Forms.DateTimePickerFormat.[Custom]
        GridViewDateTimeColumn3.FormatString = "{0:dd.MM.yyyy HH:mm}"
        GridViewDateTimeColumn3.HeaderText = "Дата/время"
        GridViewDateTimeColumn3.Name = "column1"
        GridViewDateTimeColumn3.Width = 104
        GridViewDecimalColumn1.HeaderText = "Скорость ветра"
        GridViewDecimalColumn1.Name = "column2"
        GridViewDecimalColumn1.Width = 104
        GridViewDecimalColumn2.HeaderText = "Направление ветра"
        GridViewDecimalColumn2.Name = "column3"
        GridViewDecimalColumn2.Width = 104
        GridViewDecimalColumn3.HeaderText = "Температура"
        GridViewDecimalColumn3.Name = "column4"
        GridViewDecimalColumn3.Width = 104
        GridViewDecimalColumn4.HeaderText = "Влажность"
        GridViewDecimalColumn4.Name = "column5"
        GridViewDecimalColumn4.Width = 102
        Me.taMeteoChange.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewDateTimeColumn3, GridViewDecimalColumn1, GridViewDecimalColumn2, GridViewDecimalColumn3, GridViewDecimalColumn4})
        Me.taMeteoChange.Name = "taMeteoChange"
        Me.taMeteoChange.ShowGroupPanel = False
        Me.taMeteoChange.Size = New System.Drawing.Size(535, 122)
        Me.taMeteoChange.TabIndex = 0
        Me.taMeteoChange.Text = "RadGridView1"
        Me.taMeteoChange.ThemeName = "Office2010Silver"
        '
        'rbMeteoLayer
        '
        Me.rbMeteoLayer.AutoSize = True
        Me.rbMeteoLayer.Location = New System.Drawing.Point(285, 16)
        Me.rbMeteoLayer.Name = "rbMeteoLayer"
        Me.rbMeteoLayer.Size = New System.Drawing.Size(144, 17)
        Me.rbMeteoLayer.TabIndex = 99
        Me.rbMeteoLayer.Text = "Из слоя метеостанций"
        Me.rbMeteoLayer.UseVisualStyleBackColor = True
        '
        'rbMeteoConst
        '
        Me.rbMeteoConst.AutoSize = True
        Me.rbMeteoConst.Checked = True
        Me.rbMeteoConst.Location = New System.Drawing.Point(10, 16)
        Me.rbMeteoConst.Name = "rbMeteoConst"
        Me.rbMeteoConst.Size = New System.Drawing.Size(94, 17)
        Me.rbMeteoConst.TabIndex = 92
        Me.rbMeteoConst.TabStop = True
        Me.rbMeteoConst.Text = "Не меняются"
        Me.rbMeteoConst.UseVisualStyleBackColor = True
        '
        'rbMeteoChange
        '
        Me.rbMeteoChange.AutoSize = True
        Me.rbMeteoChange.Location = New System.Drawing.Point(126, 16)
        Me.rbMeteoChange.Name = "rbMeteoChange"
        Me.rbMeteoChange.Size = New System.Drawing.Size(151, 17)
        Me.rbMeteoChange.TabIndex = 91
        Me.rbMeteoChange.Text = "Меняются со временем"
        Me.rbMeteoChange.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.Controls.Add(Me.gbRelief)
        Me.Panel6.Controls.Add(Me.gbVegetation)
        Me.Panel6.Location = New System.Drawing.Point(0, 81)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(591, 283)
        Me.Panel6.TabIndex = 6
        '
        'gbRelief
        '
        Me.gbRelief.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.gbRelief.Controls.Add(Me.Label15)
        Me.gbRelief.Controls.Add(Me.cbReliefLayer)
        Me.gbRelief.Controls.Add(Me.ckReliefUse)
        Me.gbRelief.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.gbRelief.HeaderText = "Рельеф"
        Me.gbRelief.Location = New System.Drawing.Point(12, 77)
        Me.gbRelief.Name = "gbRelief"
        Me.gbRelief.Size = New System.Drawing.Size(570, 60)
        Me.gbRelief.TabIndex = 94
        Me.gbRelief.Text = "Рельеф"
        Me.gbRelief.ThemeName = "Office2010Silver"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(287, 33)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(34, 13)
        Me.Label15.TabIndex = 132
        Me.Label15.Text = "Слой"
        '
        'cbReliefLayer
        '
        Me.cbReliefLayer.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbReliefLayer.Location = New System.Drawing.Point(327, 30)
        Me.cbReliefLayer.Name = "cbReliefLayer"
        Me.cbReliefLayer.Size = New System.Drawing.Size(234, 20)
        Me.cbReliefLayer.TabIndex = 131
        Me.cbReliefLayer.Text = "RadDropDownList8"
        Me.cbReliefLayer.ThemeName = "Office2010Silver"
        '
        'ckReliefUse
        '
        Me.ckReliefUse.Location = New System.Drawing.Point(12, 32)
        Me.ckReliefUse.Name = "ckReliefUse"
        Me.ckReliefUse.Size = New System.Drawing.Size(115, 18)
        Me.ckReliefUse.TabIndex = 130
        Me.ckReliefUse.Text = "Учитывать рельеф"
        Me.ckReliefUse.ThemeName = "Office2010Silver"
        '
        'gbVegetation
        '
        Me.gbVegetation.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.gbVegetation.Controls.Add(Me.Label38)
        Me.gbVegetation.Controls.Add(Me.cbVegetationLayer)
        Me.gbVegetation.Controls.Add(Me.ckVegetationUse)
        Me.gbVegetation.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.gbVegetation.HeaderText = "Растительность"
        Me.gbVegetation.Location = New System.Drawing.Point(12, 13)
        Me.gbVegetation.Name = "gbVegetation"
        Me.gbVegetation.Size = New System.Drawing.Size(570, 58)
        Me.gbVegetation.TabIndex = 93
        Me.gbVegetation.Text = "Растительность"
        Me.gbVegetation.ThemeName = "Office2010Silver"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(287, 32)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(34, 13)
        Me.Label38.TabIndex = 129
        Me.Label38.Text = "Слой"
        '
        'cbVegetationLayer
        '
        Me.cbVegetationLayer.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbVegetationLayer.Location = New System.Drawing.Point(327, 29)
        Me.cbVegetationLayer.Name = "cbVegetationLayer"
        Me.cbVegetationLayer.Size = New System.Drawing.Size(234, 20)
        Me.cbVegetationLayer.TabIndex = 128
        Me.cbVegetationLayer.Text = "RadDropDownList8"
        Me.cbVegetationLayer.ThemeName = "Office2010Silver"
        '
        'ckVegetationUse
        '
        Me.ckVegetationUse.Location = New System.Drawing.Point(12, 30)
        Me.ckVegetationUse.Name = "ckVegetationUse"
        Me.ckVegetationUse.Size = New System.Drawing.Size(229, 18)
        Me.ckVegetationUse.TabIndex = 127
        Me.ckVegetationUse.Text = "Учитывать ограничения растительности"
        Me.ckVegetationUse.ThemeName = "Office2010Silver"
        '
        'pageModel
        '
        Me.pageModel.ContentArea = Me.Panel2
        Me.pageModel.Header = "Выберите модель расчета"
        Me.pageModel.Name = "pageModel"
        Me.pageModel.Title = "Модель расчета"
        Me.pageModel.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'pageFire
        '
        Me.pageFire.ContentArea = Me.Panel1
        Me.pageFire.Header = "Выберите источник данных о пожарах"
        Me.pageFire.Name = "pageFire"
        Me.pageFire.Title = "Данные о пожарах"
        Me.pageFire.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'pageTime
        '
        Me.pageTime.ContentArea = Me.Panel3
        Me.pageTime.Header = "Введите временные параметры"
        Me.pageTime.Name = "pageTime"
        Me.pageTime.Title = "Временные параметры"
        Me.pageTime.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'pageMeteo
        '
        Me.pageMeteo.ContentArea = Me.Panel4
        Me.pageMeteo.Header = "Введите метеорологические параметры"
        Me.pageMeteo.Name = "pageMeteo"
        Me.pageMeteo.Title = "Метеоданные"
        Me.pageMeteo.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'pageEnvironment
        '
        Me.pageEnvironment.ContentArea = Me.Panel6
        Me.pageEnvironment.Header = "Введите параметры окружающей среды"
        Me.pageEnvironment.Name = "pageEnvironment"
        Me.pageEnvironment.Title = "Окружающая среда"
        Me.pageEnvironment.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'DialogCalculator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(591, 412)
        Me.Controls.Add(Me.wizData)
        Me.Name = "DialogCalculator"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Параметры расчета"
        Me.ThemeName = "Office2010Silver"
        CType(Me.wizData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wizData.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.buModelSetup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbModel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.gbFireLayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFireLayer.ResumeLayout(False)
        Me.gbFireLayer.PerformLayout()
        CType(Me.dtpFireLayerDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbFireLayerDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seFireLayerArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckFireSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbFireLayerArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbFireLayer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbFireGraphic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFireGraphic.ResumeLayout(False)
        Me.gbFireGraphic.PerformLayout()
        CType(Me.dtpFireGraphicDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seFireGraphicArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.gbProcess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbProcess.ResumeLayout(False)
        Me.gbProcess.PerformLayout()
        CType(Me.gbStep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbStep.ResumeLayout(False)
        Me.gbStep.PerformLayout()
        CType(Me.ckStepSync, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seStepSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seStepCalc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPeriod.ResumeLayout(False)
        Me.gbPeriod.PerformLayout()
        CType(Me.sePeriodDateMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPeriodDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sePeriodValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.gbMeteoConst, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbMeteoConst.ResumeLayout(False)
        Me.gbMeteoConst.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.buMeteoConstWindDirection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seMeteoConstHumidity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seMeteoConstTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seMeteoConstWindDirection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seMeteoConstWindSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbMeteoLayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbMeteoLayer.ResumeLayout(False)
        Me.gbMeteoLayer.PerformLayout()
        CType(Me.cbMeteoLayerDateTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckMeteoLayerDatetime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seMeteoLayerRadiusFind, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMeteoLayerHumidity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMeteoLayerTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMeteoLayerWindDirection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMeteoLayerWindSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seMeteoLayerHumidity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seMeteoLayerTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seMeteoLayerWindDirection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seMeteoLayerWindSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMeteoLayer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbMeteoChange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbMeteoChange.ResumeLayout(False)
        Me.gbMeteoChange.PerformLayout()
        CType(Me.buSeveralAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.buSeveralDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.buSeveralClear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.taMeteoChange.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.taMeteoChange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        CType(Me.gbRelief, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbRelief.ResumeLayout(False)
        Me.gbRelief.PerformLayout()
        CType(Me.cbReliefLayer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckReliefUse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbVegetation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbVegetation.ResumeLayout(False)
        Me.gbVegetation.PerformLayout()
        CType(Me.cbVegetationLayer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckVegetationUse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
