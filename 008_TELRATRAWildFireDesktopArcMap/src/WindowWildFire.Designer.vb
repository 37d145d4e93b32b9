<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WindowWildFire
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewDateTimeColumn1 As Telerik.WinControls.UI.GridViewDateTimeColumn = New Telerik.WinControls.UI.GridViewDateTimeColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewCommandColumn1 As Telerik.WinControls.UI.GridViewCommandColumn = New Telerik.WinControls.UI.GridViewCommandColumn()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WindowWildFire))
        Dim GridViewCommandColumn2 As Telerik.WinControls.UI.GridViewCommandColumn = New Telerik.WinControls.UI.GridViewCommandColumn()
        Dim GridViewDateTimeColumn2 As Telerik.WinControls.UI.GridViewDateTimeColumn = New Telerik.WinControls.UI.GridViewDateTimeColumn()
        Dim GridViewDecimalColumn1 As Telerik.WinControls.UI.GridViewDecimalColumn = New Telerik.WinControls.UI.GridViewDecimalColumn()
        Dim GridViewDecimalColumn2 As Telerik.WinControls.UI.GridViewDecimalColumn = New Telerik.WinControls.UI.GridViewDecimalColumn()
        Dim GridViewCommandColumn3 As Telerik.WinControls.UI.GridViewCommandColumn = New Telerik.WinControls.UI.GridViewCommandColumn()
        Dim GridViewCommandColumn4 As Telerik.WinControls.UI.GridViewCommandColumn = New Telerik.WinControls.UI.GridViewCommandColumn()
        Dim CartesianArea1 As Telerik.WinControls.UI.CartesianArea = New Telerik.WinControls.UI.CartesianArea()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewDateTimeColumn3 As Telerik.WinControls.UI.GridViewDateTimeColumn = New Telerik.WinControls.UI.GridViewDateTimeColumn()
        Dim GridViewTextBoxColumn5 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewCommandColumn5 As Telerik.WinControls.UI.GridViewCommandColumn = New Telerik.WinControls.UI.GridViewCommandColumn()
        Dim GridViewCommandColumn6 As Telerik.WinControls.UI.GridViewCommandColumn = New Telerik.WinControls.UI.GridViewCommandColumn()
        Me.Office2010SilverTheme1 = New Telerik.WinControls.Themes.Office2010SilverTheme()
        Me.viewWildfire = New Telerik.WinControls.UI.RadPageView()
        Me.pageMonitoring = New Telerik.WinControls.UI.RadPageViewPage()
        Me.taMonitoring = New Telerik.WinControls.UI.RadGridView()
        Me.barMonitoring = New Telerik.WinControls.UI.RadCommandBar()
        Me.CommandBarRowElement3 = New Telerik.WinControls.UI.CommandBarRowElement()
        Me.CommandBarStripElement3 = New Telerik.WinControls.UI.CommandBarStripElement()
        Me.CommandBarLabel2 = New Telerik.WinControls.UI.CommandBarLabel()
        Me.cbMonitoringLayer = New Telerik.WinControls.UI.CommandBarDropDownList()
        Me.buMonitoringLayerZoom = New Telerik.WinControls.UI.CommandBarButton()
        Me.buMonitoringLayerPan = New Telerik.WinControls.UI.CommandBarButton()
        Me.buMonitoringLayerStyle = New Telerik.WinControls.UI.CommandBarButton()
        Me.buMonitoringLayerExport = New Telerik.WinControls.UI.CommandBarDropDownButton()
        Me.miMonitoringLayerExportWord = New Telerik.WinControls.UI.RadMenuItem()
        Me.miMonitoringLayerExportExcel = New Telerik.WinControls.UI.RadMenuItem()
        Me.miMonitoringLayerExportText = New Telerik.WinControls.UI.RadMenuItem()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pageFire = New Telerik.WinControls.UI.RadPageViewPage()
        Me.paFire = New System.Windows.Forms.Panel()
        Me.viewFire = New Telerik.WinControls.UI.RadPageView()
        Me.pageFireTable = New Telerik.WinControls.UI.RadPageViewPage()
        Me.taFire = New Telerik.WinControls.UI.RadGridView()
        Me.pageFireChart = New Telerik.WinControls.UI.RadPageViewPage()
        Me.chFire = New Telerik.WinControls.UI.RadChartView()
        Me.tsFire = New System.Windows.Forms.ToolStrip()
        Me.buFireChartLabel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.cbFireParameter = New System.Windows.Forms.ToolStripComboBox()
        Me.barFireZone = New Telerik.WinControls.UI.RadCommandBar()
        Me.CommandBarRowElement4 = New Telerik.WinControls.UI.CommandBarRowElement()
        Me.CommandBarStripElement4 = New Telerik.WinControls.UI.CommandBarStripElement()
        Me.CommandBarLabel3 = New Telerik.WinControls.UI.CommandBarLabel()
        Me.cbFireZone = New Telerik.WinControls.UI.CommandBarDropDownList()
        Me.buFireZoneZoom = New Telerik.WinControls.UI.CommandBarButton()
        Me.buFireZonePan = New Telerik.WinControls.UI.CommandBarButton()
        Me.buFireZoneExport = New Telerik.WinControls.UI.CommandBarDropDownButton()
        Me.miFireZoneExportWord = New Telerik.WinControls.UI.RadMenuItem()
        Me.miFireZoneExportExcel = New Telerik.WinControls.UI.RadMenuItem()
        Me.miFireZoneExportText = New Telerik.WinControls.UI.RadMenuItem()
        Me.barFire = New Telerik.WinControls.UI.RadCommandBar()
        Me.CommandBarRowElement5 = New Telerik.WinControls.UI.CommandBarRowElement()
        Me.CommandBarStripElement5 = New Telerik.WinControls.UI.CommandBarStripElement()
        Me.CommandBarLabel4 = New Telerik.WinControls.UI.CommandBarLabel()
        Me.cbFireLayer = New Telerik.WinControls.UI.CommandBarDropDownList()
        Me.buFireLayerZoom = New Telerik.WinControls.UI.CommandBarButton()
        Me.buFireLayerPan = New Telerik.WinControls.UI.CommandBarButton()
        Me.buFireLayerStyle = New Telerik.WinControls.UI.CommandBarButton()
        Me.buFireLayerExport = New Telerik.WinControls.UI.CommandBarDropDownButton()
        Me.miFireLayerExportWord = New Telerik.WinControls.UI.RadMenuItem()
        Me.miFireLayerExportExcel = New Telerik.WinControls.UI.RadMenuItem()
        Me.miFireLayerExportText = New Telerik.WinControls.UI.RadMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pageDanger = New Telerik.WinControls.UI.RadPageViewPage()
        Me.taDanger = New Telerik.WinControls.UI.RadGridView()
        Me.barDanger = New Telerik.WinControls.UI.RadCommandBar()
        Me.CommandBarRowElement2 = New Telerik.WinControls.UI.CommandBarRowElement()
        Me.CommandBarStripElement2 = New Telerik.WinControls.UI.CommandBarStripElement()
        Me.CommandBarLabel1 = New Telerik.WinControls.UI.CommandBarLabel()
        Me.cbDangerLayer = New Telerik.WinControls.UI.CommandBarDropDownList()
        Me.buDangerLayerZoom = New Telerik.WinControls.UI.CommandBarButton()
        Me.buDangerLayerPan = New Telerik.WinControls.UI.CommandBarButton()
        Me.buDangerLayerSelect = New Telerik.WinControls.UI.CommandBarButton()
        Me.buDangerLayerExport = New Telerik.WinControls.UI.CommandBarDropDownButton()
        Me.miDangerLayerExportWord = New Telerik.WinControls.UI.RadMenuItem()
        Me.miDangerLayerExportExcel = New Telerik.WinControls.UI.RadMenuItem()
        Me.miDangerLayerExportText = New Telerik.WinControls.UI.RadMenuItem()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ilLayer = New System.Windows.Forms.ImageList(Me.components)
        Me.s_Export = New System.Windows.Forms.SaveFileDialog()
        Me.meMonitoring = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.miMonitoringFlash = New Telerik.WinControls.UI.RadMenuItem()
        Me.miMonitoringZoom = New Telerik.WinControls.UI.RadMenuItem()
        Me.miMonitoringPan = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem1 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.miMonitoringExportWord = New Telerik.WinControls.UI.RadMenuItem()
        Me.miMonitoringExportExcel = New Telerik.WinControls.UI.RadMenuItem()
        Me.miMonitoringExportText = New Telerik.WinControls.UI.RadMenuItem()
        Me.miMonitoringCopyBuffer = New Telerik.WinControls.UI.RadMenuItem()
        Me.meFire = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.miFireFlash = New Telerik.WinControls.UI.RadMenuItem()
        Me.miFireZoom = New Telerik.WinControls.UI.RadMenuItem()
        Me.miFirePan = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem2 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.miFireExportWord = New Telerik.WinControls.UI.RadMenuItem()
        Me.miFireExportExcel = New Telerik.WinControls.UI.RadMenuItem()
        Me.miFireExportText = New Telerik.WinControls.UI.RadMenuItem()
        Me.miFireCopyBuffer = New Telerik.WinControls.UI.RadMenuItem()
        Me.meDanger = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.miDangerFlash = New Telerik.WinControls.UI.RadMenuItem()
        Me.miDangerZoom = New Telerik.WinControls.UI.RadMenuItem()
        Me.miDangerPan = New Telerik.WinControls.UI.RadMenuItem()
        Me.miDangerSelect = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem3 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.miDangerExportWord = New Telerik.WinControls.UI.RadMenuItem()
        Me.miDangerExportExcel = New Telerik.WinControls.UI.RadMenuItem()
        Me.miDangerExportText = New Telerik.WinControls.UI.RadMenuItem()
        Me.miDangerCopyBuffer = New Telerik.WinControls.UI.RadMenuItem()
        Me.CommandBarStripElement6 = New Telerik.WinControls.UI.CommandBarStripElement()
        Me.CommandBarRowElement1 = New Telerik.WinControls.UI.CommandBarRowElement()
        Me.bsTask = New Telerik.WinControls.UI.CommandBarStripElement()
        Me.buTaskRefresh = New Telerik.WinControls.UI.CommandBarButton()
        Me.buTaskMonitoringFire = New Telerik.WinControls.UI.CommandBarButton()
        Me.buTaskMonitoringImport = New Telerik.WinControls.UI.CommandBarButton()
        Me.buTaskMonitoringExtract = New Telerik.WinControls.UI.CommandBarButton()
        Me.buTaskFireForecast = New Telerik.WinControls.UI.CommandBarButton()
        Me.buTaskFireDanger = New Telerik.WinControls.UI.CommandBarButton()
        Me.buTaskSetup = New Telerik.WinControls.UI.CommandBarButton()
        Me.buTaskInfo = New Telerik.WinControls.UI.CommandBarButton()
        Me.barTask = New Telerik.WinControls.UI.RadCommandBar()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.viewWildfire, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.viewWildfire.SuspendLayout()
        Me.pageMonitoring.SuspendLayout()
        CType(Me.taMonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.taMonitoring.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barMonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pageFire.SuspendLayout()
        Me.paFire.SuspendLayout()
        CType(Me.viewFire, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.viewFire.SuspendLayout()
        Me.pageFireTable.SuspendLayout()
        CType(Me.taFire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.taFire.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pageFireChart.SuspendLayout()
        CType(Me.chFire, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsFire.SuspendLayout()
        CType(Me.barFireZone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barFire, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pageDanger.SuspendLayout()
        CType(Me.taDanger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.taDanger.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barDanger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barTask, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'viewWildfire
        '
        Me.viewWildfire.Controls.Add(Me.pageMonitoring)
        Me.viewWildfire.Controls.Add(Me.pageFire)
        Me.viewWildfire.Controls.Add(Me.pageDanger)
        Me.viewWildfire.Dock = System.Windows.Forms.DockStyle.Fill
        Me.viewWildfire.Location = New System.Drawing.Point(0, 30)
        Me.viewWildfire.Name = "viewWildfire"
        Me.viewWildfire.SelectedPage = Me.pageMonitoring
        Me.viewWildfire.Size = New System.Drawing.Size(451, 574)
        Me.viewWildfire.TabIndex = 4
        Me.viewWildfire.Text = "Лесной пожар"
        Me.viewWildfire.ThemeName = "Office2010Silver"
        Me.viewWildfire.ViewMode = Telerik.WinControls.UI.PageViewMode.Outlook
        '
        'pageMonitoring
        '
        Me.pageMonitoring.Controls.Add(Me.taMonitoring)
        Me.pageMonitoring.Controls.Add(Me.barMonitoring)
        Me.pageMonitoring.Controls.Add(Me.Label4)
        Me.pageMonitoring.Image = CType(resources.GetObject("pageMonitoring.Image"), System.Drawing.Image)
        Me.pageMonitoring.Location = New System.Drawing.Point(14, 39)
        Me.pageMonitoring.Name = "pageMonitoring"
        Me.pageMonitoring.Size = New System.Drawing.Size(423, 358)
        Me.pageMonitoring.Text = " Мониторинг термоточек"
        '
        'taMonitoring
        '
        Me.taMonitoring.Dock = System.Windows.Forms.DockStyle.Fill
        Me.taMonitoring.Location = New System.Drawing.Point(0, 30)
        '
        'taMonitoring
        '
        Me.taMonitoring.MasterTemplate.AllowAddNewRow = False
        Me.taMonitoring.MasterTemplate.AllowColumnReorder = False
        Me.taMonitoring.MasterTemplate.AllowDeleteRow = False
        Me.taMonitoring.MasterTemplate.AllowEditRow = False
        Me.taMonitoring.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn1.FieldName = "FireNumber"
        GridViewTextBoxColumn1.HeaderText = "№ пожара"
        GridViewTextBoxColumn1.Name = "column1"
        GridViewTextBoxColumn1.Width = 211
        GridViewDateTimeColumn1.FieldName = "FireDateTime"
        GridViewDateTimeColumn1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        GridViewDateTimeColumn1.FormatString = "{0:dd.MM.yyyy HH:mm}"
        GridViewDateTimeColumn1.HeaderText = "Дата"
        GridViewDateTimeColumn1.Name = "column3"
        GridViewDateTimeColumn1.Width = 146
        GridViewTextBoxColumn2.FieldName = "FireID"
        GridViewTextBoxColumn2.HeaderText = "column2"
        GridViewTextBoxColumn2.IsVisible = False
        GridViewTextBoxColumn2.Name = "column2"
        GridViewTextBoxColumn2.Width = 64
        GridViewCommandColumn1.AllowReorder = False
        GridViewCommandColumn1.AllowResize = False
        GridViewCommandColumn1.HeaderImage = CType(resources.GetObject("GridViewCommandColumn1.HeaderImage"), System.Drawing.Image)
        GridViewCommandColumn1.HeaderText = " "
        GridViewCommandColumn1.Image = CType(resources.GetObject("GridViewCommandColumn1.Image"), System.Drawing.Image)
        GridViewCommandColumn1.ImageLayout = System.Windows.Forms.ImageLayout.Center
        GridViewCommandColumn1.Name = "column4"
        GridViewCommandColumn1.Width = 24
        GridViewCommandColumn2.AllowReorder = False
        GridViewCommandColumn2.AllowResize = False
        GridViewCommandColumn2.HeaderImage = CType(resources.GetObject("GridViewCommandColumn2.HeaderImage"), System.Drawing.Image)
        GridViewCommandColumn2.HeaderText = " "
        GridViewCommandColumn2.Image = CType(resources.GetObject("GridViewCommandColumn2.Image"), System.Drawing.Image)
        GridViewCommandColumn2.ImageLayout = System.Windows.Forms.ImageLayout.Center
        GridViewCommandColumn2.Name = "column5"
        GridViewCommandColumn2.Width = 24
        Me.taMonitoring.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewDateTimeColumn1, GridViewTextBoxColumn2, GridViewCommandColumn1, GridViewCommandColumn2})
        Me.taMonitoring.Name = "taMonitoring"
        Me.taMonitoring.ReadOnly = True
        Me.taMonitoring.ShowGroupPanel = False
        Me.taMonitoring.Size = New System.Drawing.Size(423, 328)
        Me.taMonitoring.TabIndex = 2
        Me.taMonitoring.Text = "RadGridView1"
        Me.taMonitoring.ThemeName = "Office2010Silver"
        '
        'barMonitoring
        '
        Me.barMonitoring.Dock = System.Windows.Forms.DockStyle.Top
        Me.barMonitoring.Location = New System.Drawing.Point(0, 0)
        Me.barMonitoring.Name = "barMonitoring"
        Me.barMonitoring.Rows.AddRange(New Telerik.WinControls.UI.CommandBarRowElement() {Me.CommandBarRowElement3})
        Me.barMonitoring.Size = New System.Drawing.Size(423, 30)
        Me.barMonitoring.TabIndex = 8
        Me.barMonitoring.Text = "RadCommandBar2"
        Me.barMonitoring.ThemeName = "Office2010Silver"
        '
        'CommandBarRowElement3
        '
        Me.CommandBarRowElement3.MinSize = New System.Drawing.Size(25, 25)
        Me.CommandBarRowElement3.Strips.AddRange(New Telerik.WinControls.UI.CommandBarStripElement() {Me.CommandBarStripElement3})
        Me.CommandBarRowElement3.Text = ""
        '
        'CommandBarStripElement3
        '
        Me.CommandBarStripElement3.DisplayName = "CommandBarStripElement3"
        Me.CommandBarStripElement3.DrawBorder = False
        Me.CommandBarStripElement3.DrawFill = False
        Me.CommandBarStripElement3.EnableDragging = False
        Me.CommandBarStripElement3.Grip.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        Me.CommandBarStripElement3.Items.AddRange(New Telerik.WinControls.UI.RadCommandBarBaseItem() {Me.CommandBarLabel2, Me.cbMonitoringLayer, Me.buMonitoringLayerZoom, Me.buMonitoringLayerPan, Me.buMonitoringLayerStyle, Me.buMonitoringLayerExport})
        Me.CommandBarStripElement3.Name = "CommandBarStripElement3"
        Me.CommandBarStripElement3.OverflowButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        Me.CommandBarStripElement3.StretchHorizontally = False
        CType(Me.CommandBarStripElement3.GetChildAt(0), Telerik.WinControls.UI.RadCommandBarGrip).Visibility = Telerik.WinControls.ElementVisibility.Hidden
        CType(Me.CommandBarStripElement3.GetChildAt(2), Telerik.WinControls.UI.RadCommandBarOverflowButton).Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'CommandBarLabel2
        '
        Me.CommandBarLabel2.AccessibleDescription = "Слой"
        Me.CommandBarLabel2.AccessibleName = "Слой"
        Me.CommandBarLabel2.DisplayName = "CommandBarLabel2"
        Me.CommandBarLabel2.Name = "CommandBarLabel2"
        Me.CommandBarLabel2.Text = "Слой"
        Me.CommandBarLabel2.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'cbMonitoringLayer
        '
        Me.cbMonitoringLayer.AccessibleDescription = "CommandBarDropDownList1"
        Me.cbMonitoringLayer.AccessibleName = "CommandBarDropDownList1"
        Me.cbMonitoringLayer.AutoSize = False
        Me.cbMonitoringLayer.Bounds = New System.Drawing.Rectangle(0, 0, 200, 22)
        Me.cbMonitoringLayer.DisplayName = "CommandBarDropDownList1"
        Me.cbMonitoringLayer.DropDownAnimationEnabled = True
        Me.cbMonitoringLayer.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbMonitoringLayer.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.cbMonitoringLayer.MaxDropDownItems = 0
        Me.cbMonitoringLayer.Name = "cbMonitoringLayer"
        Me.cbMonitoringLayer.Text = "CommandBarDropDownList1"
        Me.cbMonitoringLayer.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buMonitoringLayerZoom
        '
        Me.buMonitoringLayerZoom.AccessibleDescription = "CommandBarButton1"
        Me.buMonitoringLayerZoom.AccessibleName = "CommandBarButton1"
        Me.buMonitoringLayerZoom.DisplayName = "CommandBarButton1"
        Me.buMonitoringLayerZoom.Image = My.Resources.Resources.PanelZoom
        Me.buMonitoringLayerZoom.Margin = New System.Windows.Forms.Padding(7, 0, 0, 0)
        Me.buMonitoringLayerZoom.Name = "buMonitoringLayerZoom"
        Me.buMonitoringLayerZoom.Text = "Приблизить"
        Me.buMonitoringLayerZoom.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buMonitoringLayerPan
        '
        Me.buMonitoringLayerPan.AccessibleDescription = "CommandBarButton2"
        Me.buMonitoringLayerPan.AccessibleName = "CommandBarButton2"
        Me.buMonitoringLayerPan.DisplayName = "CommandBarButton2"
        Me.buMonitoringLayerPan.Image = My.Resources.Resources.PanelExpand
        Me.buMonitoringLayerPan.Name = "buMonitoringLayerPan"
        Me.buMonitoringLayerPan.Text = "Центрировать"
        Me.buMonitoringLayerPan.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buMonitoringLayerStyle
        '
        Me.buMonitoringLayerStyle.AccessibleDescription = "CommandBarButton3"
        Me.buMonitoringLayerStyle.AccessibleName = "CommandBarButton3"
        Me.buMonitoringLayerStyle.DisplayName = "CommandBarButton3"
        Me.buMonitoringLayerStyle.Image = CType(resources.GetObject("buMonitoringLayerStyle.Image"), System.Drawing.Image)
        Me.buMonitoringLayerStyle.Name = "buMonitoringLayerStyle"
        Me.buMonitoringLayerStyle.Text = "Оформление"
        Me.buMonitoringLayerStyle.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buMonitoringLayerExport
        '
        Me.buMonitoringLayerExport.AccessibleDescription = "CommandBarDropDownButton1"
        Me.buMonitoringLayerExport.AccessibleName = "CommandBarDropDownButton1"
        Me.buMonitoringLayerExport.DisplayName = "CommandBarDropDownButton1"
        Me.buMonitoringLayerExport.Image = My.Resources.Resources.PanelExport
        Me.buMonitoringLayerExport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.miMonitoringLayerExportWord, Me.miMonitoringLayerExportExcel, Me.miMonitoringLayerExportText})
        Me.buMonitoringLayerExport.Name = "buMonitoringLayerExport"
        Me.buMonitoringLayerExport.Text = "Экспорт"
        Me.buMonitoringLayerExport.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miMonitoringLayerExportWord
        '
        Me.miMonitoringLayerExportWord.AccessibleDescription = "Экспорт в файл Word"
        Me.miMonitoringLayerExportWord.AccessibleName = "Экспорт в файл Word"
        Me.miMonitoringLayerExportWord.Image = My.Resources.Resources.PanelExportWord
        Me.miMonitoringLayerExportWord.Name = "miMonitoringLayerExportWord"
        Me.miMonitoringLayerExportWord.Text = "Экспорт в файл Word"
        Me.miMonitoringLayerExportWord.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miMonitoringLayerExportExcel
        '
        Me.miMonitoringLayerExportExcel.AccessibleDescription = "Экспорт в файл Excel"
        Me.miMonitoringLayerExportExcel.AccessibleName = "Экспорт в файл Excel"
        Me.miMonitoringLayerExportExcel.Image = My.Resources.Resources.PanelExportExcel
        Me.miMonitoringLayerExportExcel.Name = "miMonitoringLayerExportExcel"
        Me.miMonitoringLayerExportExcel.Text = "Экспорт в файл Excel"
        Me.miMonitoringLayerExportExcel.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miMonitoringLayerExportText
        '
        Me.miMonitoringLayerExportText.AccessibleDescription = "Экспорт в текстовый файл"
        Me.miMonitoringLayerExportText.AccessibleName = "Экспорт в текстовый файл"
        Me.miMonitoringLayerExportText.Image = My.Resources.Resources.PanelExportText
        Me.miMonitoringLayerExportText.Name = "miMonitoringLayerExportText"
        Me.miMonitoringLayerExportText.Text = "Экспорт в текстовый файл"
        Me.miMonitoringLayerExportText.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(423, 358)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Отсутствуют результаты мониторинга"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pageFire
        '
        Me.pageFire.Controls.Add(Me.paFire)
        Me.pageFire.Controls.Add(Me.barFire)
        Me.pageFire.Controls.Add(Me.Label1)
        Me.pageFire.Image = CType(resources.GetObject("pageFire.Image"), System.Drawing.Image)
        Me.pageFire.Location = New System.Drawing.Point(14, 39)
        Me.pageFire.Name = "pageFire"
        Me.pageFire.Size = New System.Drawing.Size(423, 358)
        Me.pageFire.Text = " Распространение пожара"
        '
        'paFire
        '
        Me.paFire.Controls.Add(Me.viewFire)
        Me.paFire.Controls.Add(Me.barFireZone)
        Me.paFire.Dock = System.Windows.Forms.DockStyle.Fill
        Me.paFire.Location = New System.Drawing.Point(0, 33)
        Me.paFire.Name = "paFire"
        Me.paFire.Size = New System.Drawing.Size(423, 325)
        Me.paFire.TabIndex = 5
        '
        'viewFire
        '
        Me.viewFire.Controls.Add(Me.pageFireTable)
        Me.viewFire.Controls.Add(Me.pageFireChart)
        Me.viewFire.Dock = System.Windows.Forms.DockStyle.Fill
        Me.viewFire.Location = New System.Drawing.Point(0, 33)
        Me.viewFire.Name = "viewFire"
        Me.viewFire.SelectedPage = Me.pageFireTable
        Me.viewFire.Size = New System.Drawing.Size(423, 292)
        Me.viewFire.TabIndex = 6
        Me.viewFire.Text = "Пожары"
        Me.viewFire.ThemeName = "Office2010Silver"
        CType(Me.viewFire.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement).StripButtons = CType(-1, Telerik.WinControls.UI.StripViewButtons)
        CType(Me.viewFire.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement).ItemAlignment = Telerik.WinControls.UI.StripViewItemAlignment.Near
        CType(Me.viewFire.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement).ItemFitMode = Telerik.WinControls.UI.StripViewItemFitMode.Fill
        CType(CType(Me.viewFire.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement), Telerik.WinControls.UI.RadPageViewElement).ItemSizeMode = Telerik.WinControls.UI.PageViewItemSizeMode.EqualHeight
        '
        'pageFireTable
        '
        Me.pageFireTable.Controls.Add(Me.taFire)
        Me.pageFireTable.Image = CType(resources.GetObject("pageFireTable.Image"), System.Drawing.Image)
        Me.pageFireTable.Location = New System.Drawing.Point(12, 40)
        Me.pageFireTable.Name = "pageFireTable"
        Me.pageFireTable.Size = New System.Drawing.Size(399, 240)
        Me.pageFireTable.Text = "Таблица"
        '
        'taFire
        '
        Me.taFire.Dock = System.Windows.Forms.DockStyle.Fill
        Me.taFire.Location = New System.Drawing.Point(0, 0)
        '
        'taFire
        '
        Me.taFire.MasterTemplate.AllowAddNewRow = False
        Me.taFire.MasterTemplate.AllowColumnReorder = False
        Me.taFire.MasterTemplate.AllowDeleteRow = False
        Me.taFire.MasterTemplate.AllowEditRow = False
        Me.taFire.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewDateTimeColumn2.FieldName = "ZoneDateTime"
        GridViewDateTimeColumn2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        GridViewDateTimeColumn2.FormatString = "{0:dd.MM.yyyy HH:mm}"
        GridViewDateTimeColumn2.HeaderText = "Дата"
        GridViewDateTimeColumn2.Name = "column1"
        GridViewDateTimeColumn2.Width = 111
        GridViewDecimalColumn1.FieldName = "ZoneHour"
        GridViewDecimalColumn1.HeaderText = "Время, ч"
        GridViewDecimalColumn1.Name = "column2"
        GridViewDecimalColumn1.Width = 111
        GridViewDecimalColumn2.DecimalPlaces = 0
        GridViewDecimalColumn2.FieldName = "ZoneAreaGA"
        GridViewDecimalColumn2.FormatString = "{0:N1}"
        GridViewDecimalColumn2.HeaderText = "Площадь, ГА"
        GridViewDecimalColumn2.Name = "column3"
        GridViewDecimalColumn2.Width = 112
        GridViewCommandColumn3.AllowResize = False
        GridViewCommandColumn3.AllowSort = False
        GridViewCommandColumn3.HeaderImage = CType(resources.GetObject("GridViewCommandColumn3.HeaderImage"), System.Drawing.Image)
        GridViewCommandColumn3.HeaderText = " "
        GridViewCommandColumn3.Image = CType(resources.GetObject("GridViewCommandColumn3.Image"), System.Drawing.Image)
        GridViewCommandColumn3.MaxWidth = 24
        GridViewCommandColumn3.MinWidth = 24
        GridViewCommandColumn3.Name = "column4"
        GridViewCommandColumn3.VisibleInColumnChooser = False
        GridViewCommandColumn3.Width = 24
        GridViewCommandColumn4.AllowResize = False
        GridViewCommandColumn4.AllowSort = False
        GridViewCommandColumn4.HeaderImage = CType(resources.GetObject("GridViewCommandColumn4.HeaderImage"), System.Drawing.Image)
        GridViewCommandColumn4.HeaderText = " "
        GridViewCommandColumn4.Image = CType(resources.GetObject("GridViewCommandColumn4.Image"), System.Drawing.Image)
        GridViewCommandColumn4.MaxWidth = 24
        GridViewCommandColumn4.MinWidth = 24
        GridViewCommandColumn4.Name = "column5"
        GridViewCommandColumn4.VisibleInColumnChooser = False
        GridViewCommandColumn4.Width = 24
        Me.taFire.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewDateTimeColumn2, GridViewDecimalColumn1, GridViewDecimalColumn2, GridViewCommandColumn3, GridViewCommandColumn4})
        Me.taFire.MasterTemplate.EnableGrouping = False
        Me.taFire.Name = "taFire"
        Me.taFire.ReadOnly = True
        Me.taFire.ShowGroupPanel = False
        Me.taFire.Size = New System.Drawing.Size(399, 240)
        Me.taFire.TabIndex = 0
        Me.taFire.Text = "RadGridView1"
        Me.taFire.ThemeName = "Office2010Silver"
        '
        'pageFireChart
        '
        Me.pageFireChart.Controls.Add(Me.chFire)
        Me.pageFireChart.Controls.Add(Me.tsFire)
        Me.pageFireChart.Image = CType(resources.GetObject("pageFireChart.Image"), System.Drawing.Image)
        Me.pageFireChart.Location = New System.Drawing.Point(12, 40)
        Me.pageFireChart.Name = "pageFireChart"
        Me.pageFireChart.Size = New System.Drawing.Size(362, 240)
        Me.pageFireChart.Text = "График"
        '
        'chFire
        '
        Me.chFire.AreaDesign = CartesianArea1
        Me.chFire.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chFire.Location = New System.Drawing.Point(0, 25)
        Me.chFire.Name = "chFire"
        Me.chFire.ShowGrid = False
        Me.chFire.Size = New System.Drawing.Size(362, 215)
        Me.chFire.TabIndex = 0
        Me.chFire.Text = "RadChartView1"
        '
        'tsFire
        '
        Me.tsFire.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsFire.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buFireChartLabel, Me.ToolStripSeparator1, Me.ToolStripLabel1, Me.cbFireParameter})
        Me.tsFire.Location = New System.Drawing.Point(0, 0)
        Me.tsFire.Name = "tsFire"
        Me.tsFire.Size = New System.Drawing.Size(362, 25)
        Me.tsFire.TabIndex = 2
        Me.tsFire.Text = "ToolStrip1"
        '
        'buFireChartLabel
        '
        Me.buFireChartLabel.Checked = True
        Me.buFireChartLabel.CheckOnClick = True
        Me.buFireChartLabel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.buFireChartLabel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buFireChartLabel.Image = CType(resources.GetObject("buFireChartLabel.Image"), System.Drawing.Image)
        Me.buFireChartLabel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buFireChartLabel.Name = "buFireChartLabel"
        Me.buFireChartLabel.Size = New System.Drawing.Size(23, 22)
        Me.buFireChartLabel.ToolTipText = "Подпись"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(62, 22)
        Me.ToolStripLabel1.Text = "Параметр"
        '
        'cbFireParameter
        '
        Me.cbFireParameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFireParameter.Name = "cbFireParameter"
        Me.cbFireParameter.Size = New System.Drawing.Size(200, 25)
        '
        'barFireZone
        '
        Me.barFireZone.Dock = System.Windows.Forms.DockStyle.Top
        Me.barFireZone.Location = New System.Drawing.Point(0, 0)
        Me.barFireZone.Name = "barFireZone"
        Me.barFireZone.Rows.AddRange(New Telerik.WinControls.UI.CommandBarRowElement() {Me.CommandBarRowElement4})
        Me.barFireZone.Size = New System.Drawing.Size(423, 33)
        Me.barFireZone.TabIndex = 7
        Me.barFireZone.Text = "RadCommandBar2"
        Me.barFireZone.ThemeName = "Office2010Silver"
        '
        'CommandBarRowElement4
        '
        Me.CommandBarRowElement4.MinSize = New System.Drawing.Size(25, 25)
        Me.CommandBarRowElement4.Strips.AddRange(New Telerik.WinControls.UI.CommandBarStripElement() {Me.CommandBarStripElement4})
        '
        'CommandBarStripElement4
        '
        Me.CommandBarStripElement4.DisplayName = "CommandBarStripElement4"
        Me.CommandBarStripElement4.DrawBorder = False
        Me.CommandBarStripElement4.DrawFill = False
        Me.CommandBarStripElement4.EnableDragging = False
        Me.CommandBarStripElement4.Grip.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        Me.CommandBarStripElement4.Items.AddRange(New Telerik.WinControls.UI.RadCommandBarBaseItem() {Me.CommandBarLabel3, Me.cbFireZone, Me.buFireZoneZoom, Me.buFireZonePan, Me.buFireZoneExport})
        Me.CommandBarStripElement4.Name = "CommandBarStripElement4"
        Me.CommandBarStripElement4.OverflowButton.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        CType(Me.CommandBarStripElement4.GetChildAt(0), Telerik.WinControls.UI.RadCommandBarGrip).Visibility = Telerik.WinControls.ElementVisibility.Hidden
        CType(Me.CommandBarStripElement4.GetChildAt(2), Telerik.WinControls.UI.RadCommandBarOverflowButton).Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'CommandBarLabel3
        '
        Me.CommandBarLabel3.AccessibleDescription = "Пожар"
        Me.CommandBarLabel3.AccessibleName = "Пожар"
        Me.CommandBarLabel3.AutoSize = False
        Me.CommandBarLabel3.Bounds = New System.Drawing.Rectangle(0, 0, 50, 33)
        Me.CommandBarLabel3.DisplayName = "CommandBarLabel3"
        Me.CommandBarLabel3.Name = "CommandBarLabel3"
        Me.CommandBarLabel3.Text = "Пожар"
        Me.CommandBarLabel3.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandBarLabel3.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'cbFireZone
        '
        Me.cbFireZone.AccessibleDescription = "CommandBarDropDownList1"
        Me.cbFireZone.AccessibleName = "CommandBarDropDownList1"
        Me.cbFireZone.AutoSize = False
        Me.cbFireZone.Bounds = New System.Drawing.Rectangle(0, 0, 200, 22)
        Me.cbFireZone.DisplayName = "CommandBarDropDownList1"
        Me.cbFireZone.DropDownAnimationEnabled = True
        Me.cbFireZone.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbFireZone.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.cbFireZone.MaxDropDownItems = 0
        Me.cbFireZone.Name = "cbFireZone"
        Me.cbFireZone.Text = "CommandBarDropDownList1"
        Me.cbFireZone.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buFireZoneZoom
        '
        Me.buFireZoneZoom.AccessibleDescription = "Приблизить"
        Me.buFireZoneZoom.AccessibleName = "Приблизить"
        Me.buFireZoneZoom.DisplayName = "CommandBarButton1"
        Me.buFireZoneZoom.Image = My.Resources.Resources.PanelZoom
        Me.buFireZoneZoom.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.buFireZoneZoom.Name = "buFireZoneZoom"
        Me.buFireZoneZoom.Text = "Приблизить"
        Me.buFireZoneZoom.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buFireZonePan
        '
        Me.buFireZonePan.AccessibleDescription = "Центрировать"
        Me.buFireZonePan.AccessibleName = "Центрировать"
        Me.buFireZonePan.DisplayName = "CommandBarButton2"
        Me.buFireZonePan.Image = My.Resources.Resources.PanelExpand
        Me.buFireZonePan.Name = "buFireZonePan"
        Me.buFireZonePan.Text = "Центрировать"
        Me.buFireZonePan.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buFireZoneExport
        '
        Me.buFireZoneExport.AccessibleDescription = "Экспорт"
        Me.buFireZoneExport.AccessibleName = "Экспорт"
        Me.buFireZoneExport.DisplayName = "CommandBarDropDownButton1"
        Me.buFireZoneExport.Image = My.Resources.Resources.PanelExport
        Me.buFireZoneExport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.miFireZoneExportWord, Me.miFireZoneExportExcel, Me.miFireZoneExportText})
        Me.buFireZoneExport.Name = "buFireZoneExport"
        Me.buFireZoneExport.Text = "Экспорт"
        Me.buFireZoneExport.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miFireZoneExportWord
        '
        Me.miFireZoneExportWord.AccessibleDescription = "Экспорт в файл Word"
        Me.miFireZoneExportWord.AccessibleName = "Экспорт в файл Word"
        Me.miFireZoneExportWord.Image = My.Resources.Resources.PanelExportWord
        Me.miFireZoneExportWord.Name = "miFireZoneExportWord"
        Me.miFireZoneExportWord.Text = "Экспорт в файл Word"
        Me.miFireZoneExportWord.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miFireZoneExportExcel
        '
        Me.miFireZoneExportExcel.AccessibleDescription = "Экспорт в файл Excel"
        Me.miFireZoneExportExcel.AccessibleName = "Экспорт в файл Excel"
        Me.miFireZoneExportExcel.Image = My.Resources.Resources.PanelExportExcel
        Me.miFireZoneExportExcel.Name = "miFireZoneExportExcel"
        Me.miFireZoneExportExcel.Text = "Экспорт в файл Excel"
        Me.miFireZoneExportExcel.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miFireZoneExportText
        '
        Me.miFireZoneExportText.AccessibleDescription = "Экспорт в текстовый файл"
        Me.miFireZoneExportText.AccessibleName = "Экспорт в текстовый файл"
        Me.miFireZoneExportText.Image = My.Resources.Resources.PanelExportText
        Me.miFireZoneExportText.Name = "miFireZoneExportText"
        Me.miFireZoneExportText.Text = "Экспорт в текстовый файл"
        Me.miFireZoneExportText.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'barFire
        '
        Me.barFire.Dock = System.Windows.Forms.DockStyle.Top
        Me.barFire.Location = New System.Drawing.Point(0, 0)
        Me.barFire.Name = "barFire"
        Me.barFire.Rows.AddRange(New Telerik.WinControls.UI.CommandBarRowElement() {Me.CommandBarRowElement5})
        Me.barFire.Size = New System.Drawing.Size(423, 33)
        Me.barFire.TabIndex = 6
        Me.barFire.Text = "RadCommandBar3"
        Me.barFire.ThemeName = "Office2010Silver"
        '
        'CommandBarRowElement5
        '
        Me.CommandBarRowElement5.MinSize = New System.Drawing.Size(25, 25)
        Me.CommandBarRowElement5.Strips.AddRange(New Telerik.WinControls.UI.CommandBarStripElement() {Me.CommandBarStripElement5})
        '
        'CommandBarStripElement5
        '
        Me.CommandBarStripElement5.DisplayName = "CommandBarStripElement5"
        Me.CommandBarStripElement5.DrawBorder = False
        Me.CommandBarStripElement5.DrawFill = False
        Me.CommandBarStripElement5.EnableDragging = False
        Me.CommandBarStripElement5.Grip.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        Me.CommandBarStripElement5.Items.AddRange(New Telerik.WinControls.UI.RadCommandBarBaseItem() {Me.CommandBarLabel4, Me.cbFireLayer, Me.buFireLayerZoom, Me.buFireLayerPan, Me.buFireLayerStyle, Me.buFireLayerExport})
        Me.CommandBarStripElement5.Name = "CommandBarStripElement5"
        Me.CommandBarStripElement5.OverflowButton.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        CType(Me.CommandBarStripElement5.GetChildAt(0), Telerik.WinControls.UI.RadCommandBarGrip).Visibility = Telerik.WinControls.ElementVisibility.Hidden
        CType(Me.CommandBarStripElement5.GetChildAt(2), Telerik.WinControls.UI.RadCommandBarOverflowButton).Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'CommandBarLabel4
        '
        Me.CommandBarLabel4.AccessibleDescription = "Слой"
        Me.CommandBarLabel4.AccessibleName = "Слой"
        Me.CommandBarLabel4.AutoSize = False
        Me.CommandBarLabel4.Bounds = New System.Drawing.Rectangle(0, 0, 50, 33)
        Me.CommandBarLabel4.DisplayName = "CommandBarLabel4"
        Me.CommandBarLabel4.Name = "CommandBarLabel4"
        Me.CommandBarLabel4.Text = "Слой"
        Me.CommandBarLabel4.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandBarLabel4.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'cbFireLayer
        '
        Me.cbFireLayer.AccessibleDescription = "CommandBarDropDownList1"
        Me.cbFireLayer.AccessibleName = "CommandBarDropDownList1"
        Me.cbFireLayer.AutoSize = False
        Me.cbFireLayer.Bounds = New System.Drawing.Rectangle(0, 0, 200, 22)
        Me.cbFireLayer.DisplayName = "CommandBarDropDownList1"
        Me.cbFireLayer.DropDownAnimationEnabled = True
        Me.cbFireLayer.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbFireLayer.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.cbFireLayer.MaxDropDownItems = 0
        Me.cbFireLayer.Name = "cbFireLayer"
        Me.cbFireLayer.Text = "CommandBarDropDownList1"
        Me.cbFireLayer.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buFireLayerZoom
        '
        Me.buFireLayerZoom.AccessibleDescription = "Приблизить"
        Me.buFireLayerZoom.AccessibleName = "Приблизить"
        Me.buFireLayerZoom.DisplayName = "CommandBarButton1"
        Me.buFireLayerZoom.Image = My.Resources.Resources.PanelZoom
        Me.buFireLayerZoom.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.buFireLayerZoom.Name = "buFireLayerZoom"
        Me.buFireLayerZoom.Text = "Приблизить"
        Me.buFireLayerZoom.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buFireLayerPan
        '
        Me.buFireLayerPan.AccessibleDescription = "Центрировать"
        Me.buFireLayerPan.AccessibleName = "Центрировать"
        Me.buFireLayerPan.DisplayName = "CommandBarButton2"
        Me.buFireLayerPan.Image = My.Resources.Resources.PanelExpand
        Me.buFireLayerPan.Name = "buFireLayerPan"
        Me.buFireLayerPan.Text = "Центрировать"
        Me.buFireLayerPan.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buFireLayerStyle
        '
        Me.buFireLayerStyle.AccessibleDescription = "Оформление"
        Me.buFireLayerStyle.AccessibleName = "Оформление"
        Me.buFireLayerStyle.DisplayName = "CommandBarButton3"
        Me.buFireLayerStyle.Image = CType(resources.GetObject("buFireLayerStyle.Image"), System.Drawing.Image)
        Me.buFireLayerStyle.Name = "buFireLayerStyle"
        Me.buFireLayerStyle.Text = "Оформление"
        Me.buFireLayerStyle.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buFireLayerExport
        '
        Me.buFireLayerExport.AccessibleDescription = "Экспорт"
        Me.buFireLayerExport.AccessibleName = "Экспорт"
        Me.buFireLayerExport.DisplayName = "CommandBarDropDownButton1"
        Me.buFireLayerExport.Image = My.Resources.Resources.PanelExport
        Me.buFireLayerExport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.miFireLayerExportWord, Me.miFireLayerExportExcel, Me.miFireLayerExportText})
        Me.buFireLayerExport.Name = "buFireLayerExport"
        Me.buFireLayerExport.Text = "Экспорт"
        Me.buFireLayerExport.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miFireLayerExportWord
        '
        Me.miFireLayerExportWord.AccessibleDescription = "Экспорт в файл Word"
        Me.miFireLayerExportWord.AccessibleName = "Экспорт в файл Word"
        Me.miFireLayerExportWord.Image = My.Resources.Resources.PanelExportWord
        Me.miFireLayerExportWord.Name = "miFireLayerExportWord"
        Me.miFireLayerExportWord.Text = "Экспорт в файл Word"
        Me.miFireLayerExportWord.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miFireLayerExportExcel
        '
        Me.miFireLayerExportExcel.AccessibleDescription = "Экспорт в файл Excel"
        Me.miFireLayerExportExcel.AccessibleName = "Экспорт в файл Excel"
        Me.miFireLayerExportExcel.Image = My.Resources.Resources.PanelExportExcel
        Me.miFireLayerExportExcel.Name = "miFireLayerExportExcel"
        Me.miFireLayerExportExcel.Text = "Экспорт в файл Excel"
        Me.miFireLayerExportExcel.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miFireLayerExportText
        '
        Me.miFireLayerExportText.AccessibleDescription = "Экспорт в текстовый файл"
        Me.miFireLayerExportText.AccessibleName = "Экспорт в текстовый файл"
        Me.miFireLayerExportText.Image = My.Resources.Resources.PanelExportText
        Me.miFireLayerExportText.Name = "miFireLayerExportText"
        Me.miFireLayerExportText.Text = "Экспорт в текстовый файл"
        Me.miFireLayerExportText.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(423, 358)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Отсутствуют результаты расчетов"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pageDanger
        '
        Me.pageDanger.Controls.Add(Me.taDanger)
        Me.pageDanger.Controls.Add(Me.barDanger)
        Me.pageDanger.Controls.Add(Me.Label3)
        Me.pageDanger.Image = CType(resources.GetObject("pageDanger.Image"), System.Drawing.Image)
        Me.pageDanger.Location = New System.Drawing.Point(14, 39)
        Me.pageDanger.Name = "pageDanger"
        Me.pageDanger.Size = New System.Drawing.Size(423, 358)
        Me.pageDanger.Text = " Объекты в зоне риска"
        '
        'taDanger
        '
        Me.taDanger.Dock = System.Windows.Forms.DockStyle.Fill
        Me.taDanger.Location = New System.Drawing.Point(0, 1)
        '
        'taDanger
        '
        Me.taDanger.MasterTemplate.AllowAddNewRow = False
        Me.taDanger.MasterTemplate.AllowDeleteRow = False
        Me.taDanger.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn3.FieldName = "LayerName"
        GridViewTextBoxColumn3.HeaderText = "Слой"
        GridViewTextBoxColumn3.Name = "column5"
        GridViewTextBoxColumn3.Width = 94
        GridViewTextBoxColumn4.FieldName = "ObjectName"
        GridViewTextBoxColumn4.HeaderText = "Название"
        GridViewTextBoxColumn4.Name = "column1"
        GridViewTextBoxColumn4.Width = 94
        GridViewDateTimeColumn3.FieldName = "ZoneDate"
        GridViewDateTimeColumn3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        GridViewDateTimeColumn3.FormatString = "{0: dd.MM.yyyy HH:mm}"
        GridViewDateTimeColumn3.HeaderText = "Дата"
        GridViewDateTimeColumn3.Name = "column6"
        GridViewDateTimeColumn3.Width = 81
        GridViewTextBoxColumn5.FieldName = "FireDescription"
        GridViewTextBoxColumn5.HeaderText = "В пожаре"
        GridViewTextBoxColumn5.Name = "column3"
        GridViewTextBoxColumn5.Width = 90
        GridViewCommandColumn5.AllowResize = False
        GridViewCommandColumn5.HeaderImage = My.Resources.Resources.PanelFlash
        GridViewCommandColumn5.HeaderText = " "
        GridViewCommandColumn5.Image = My.Resources.Resources.PanelFlash
        GridViewCommandColumn5.Name = "column2"
        GridViewCommandColumn5.Width = 24
        GridViewCommandColumn6.AllowResize = False
        GridViewCommandColumn6.HeaderImage = My.Resources.Resources.PanelZoom
        GridViewCommandColumn6.HeaderText = " "
        GridViewCommandColumn6.Image = My.Resources.Resources.PanelZoom
        GridViewCommandColumn6.Name = "column4"
        GridViewCommandColumn6.Width = 24
        Me.taDanger.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn3, GridViewTextBoxColumn4, GridViewDateTimeColumn3, GridViewTextBoxColumn5, GridViewCommandColumn5, GridViewCommandColumn6})
        Me.taDanger.Name = "taDanger"
        Me.taDanger.ReadOnly = True
        Me.taDanger.ShowGroupPanel = False
        Me.taDanger.Size = New System.Drawing.Size(423, 357)
        Me.taDanger.TabIndex = 8
        Me.taDanger.Text = "RadGridView1"
        Me.taDanger.ThemeName = "Office2010Silver"
        '
        'barDanger
        '
        Me.barDanger.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDanger.Location = New System.Drawing.Point(0, 0)
        Me.barDanger.Name = "barDanger"
        Me.barDanger.Rows.AddRange(New Telerik.WinControls.UI.CommandBarRowElement() {Me.CommandBarRowElement2})
        Me.barDanger.Size = New System.Drawing.Size(423, 1)
        Me.barDanger.TabIndex = 0
        Me.barDanger.Text = "Объекты"
        Me.barDanger.ThemeName = "Office2010Silver"
        '
        'CommandBarRowElement2
        '
        Me.CommandBarRowElement2.MinSize = New System.Drawing.Size(25, 25)
        Me.CommandBarRowElement2.Strips.AddRange(New Telerik.WinControls.UI.CommandBarStripElement() {Me.CommandBarStripElement2})
        '
        'CommandBarStripElement2
        '
        Me.CommandBarStripElement2.Alignment = System.Drawing.ContentAlignment.TopLeft
        Me.CommandBarStripElement2.AutoSize = True
        Me.CommandBarStripElement2.DisplayName = "CommandBarStripElement2"
        Me.CommandBarStripElement2.DrawBorder = False
        Me.CommandBarStripElement2.DrawFill = False
        Me.CommandBarStripElement2.Grip.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        Me.CommandBarStripElement2.Items.AddRange(New Telerik.WinControls.UI.RadCommandBarBaseItem() {Me.CommandBarLabel1, Me.cbDangerLayer, Me.buDangerLayerZoom, Me.buDangerLayerPan, Me.buDangerLayerSelect, Me.buDangerLayerExport})
        Me.CommandBarStripElement2.Name = "CommandBarStripElement2"
        Me.CommandBarStripElement2.OverflowButton.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        Me.CommandBarStripElement2.ShouldPaint = True
        Me.CommandBarStripElement2.ShowHorizontalLine = False
        CType(Me.CommandBarStripElement2.GetChildAt(0), Telerik.WinControls.UI.RadCommandBarGrip).Visibility = Telerik.WinControls.ElementVisibility.Hidden
        CType(Me.CommandBarStripElement2.GetChildAt(2), Telerik.WinControls.UI.RadCommandBarOverflowButton).Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'CommandBarLabel1
        '
        Me.CommandBarLabel1.AccessibleDescription = "Объекты"
        Me.CommandBarLabel1.AccessibleName = "Объекты"
        Me.CommandBarLabel1.AutoSize = True
        Me.CommandBarLabel1.DisplayName = "CommandBarLabel1"
        Me.CommandBarLabel1.Name = "CommandBarLabel1"
        Me.CommandBarLabel1.Text = "Объекты"
        Me.CommandBarLabel1.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'cbDangerLayer
        '
        Me.cbDangerLayer.AccessibleDescription = "CommandBarDropDownList1"
        Me.cbDangerLayer.AccessibleName = "CommandBarDropDownList1"
        Me.cbDangerLayer.AutoSize = False
        Me.cbDangerLayer.Bounds = New System.Drawing.Rectangle(0, 0, 260, 22)
        Me.cbDangerLayer.DisplayName = "CommandBarDropDownList1"
        Me.cbDangerLayer.DropDownAnimationEnabled = True
        Me.cbDangerLayer.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbDangerLayer.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.cbDangerLayer.MaxDropDownItems = 0
        Me.cbDangerLayer.Name = "cbDangerLayer"
        Me.cbDangerLayer.Text = "CommandBarDropDownList1"
        Me.cbDangerLayer.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buDangerLayerZoom
        '
        Me.buDangerLayerZoom.AccessibleDescription = "CommandBarButton1"
        Me.buDangerLayerZoom.AccessibleName = "CommandBarButton1"
        Me.buDangerLayerZoom.DisplayName = "CommandBarButton1"
        Me.buDangerLayerZoom.Image = My.Resources.Resources.PanelZoom
        Me.buDangerLayerZoom.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.buDangerLayerZoom.Name = "buDangerLayerZoom"
        Me.buDangerLayerZoom.Text = "Приблизить"
        Me.buDangerLayerZoom.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buDangerLayerPan
        '
        Me.buDangerLayerPan.AccessibleDescription = "CommandBarButton2"
        Me.buDangerLayerPan.AccessibleName = "CommandBarButton2"
        Me.buDangerLayerPan.DisplayName = "CommandBarButton2"
        Me.buDangerLayerPan.Image = My.Resources.Resources.PanelExpand
        Me.buDangerLayerPan.Name = "buDangerLayerPan"
        Me.buDangerLayerPan.Text = "Центрировать"
        Me.buDangerLayerPan.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buDangerLayerSelect
        '
        Me.buDangerLayerSelect.AccessibleDescription = "CommandBarButton3"
        Me.buDangerLayerSelect.AccessibleName = "CommandBarButton3"
        Me.buDangerLayerSelect.DisplayName = "CommandBarButton3"
        Me.buDangerLayerSelect.Image = My.Resources.Resources.PanelSelect
        Me.buDangerLayerSelect.Name = "buDangerLayerSelect"
        Me.buDangerLayerSelect.Text = "Выделить"
        Me.buDangerLayerSelect.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buDangerLayerExport
        '
        Me.buDangerLayerExport.AccessibleDescription = "CommandBarDropDownButton1"
        Me.buDangerLayerExport.AccessibleName = "CommandBarDropDownButton1"
        Me.buDangerLayerExport.DisplayName = "CommandBarDropDownButton1"
        Me.buDangerLayerExport.Image = My.Resources.Resources.PanelExport
        Me.buDangerLayerExport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.miDangerLayerExportWord, Me.miDangerLayerExportExcel, Me.miDangerLayerExportText})
        Me.buDangerLayerExport.Name = "buDangerLayerExport"
        Me.buDangerLayerExport.Text = "Экспорт"
        Me.buDangerLayerExport.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miDangerLayerExportWord
        '
        Me.miDangerLayerExportWord.AccessibleDescription = "Экспорт в файл Word"
        Me.miDangerLayerExportWord.AccessibleName = "Экспорт в файл Word"
        Me.miDangerLayerExportWord.Image = My.Resources.Resources.PanelExportWord
        Me.miDangerLayerExportWord.Name = "miDangerLayerExportWord"
        Me.miDangerLayerExportWord.Text = "Экспорт в файл Word"
        Me.miDangerLayerExportWord.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miDangerLayerExportExcel
        '
        Me.miDangerLayerExportExcel.AccessibleDescription = "Экспорт в файл Excel"
        Me.miDangerLayerExportExcel.AccessibleName = "Экспорт в файл Excel"
        Me.miDangerLayerExportExcel.Image = My.Resources.Resources.PanelExportExcel
        Me.miDangerLayerExportExcel.Name = "miDangerLayerExportExcel"
        Me.miDangerLayerExportExcel.Text = "Экспорт в файл Excel"
        Me.miDangerLayerExportExcel.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miDangerLayerExportText
        '
        Me.miDangerLayerExportText.AccessibleDescription = "Экспорт в текстовый файл"
        Me.miDangerLayerExportText.AccessibleName = "Экспорт в текстовый файл"
        Me.miDangerLayerExportText.Image = My.Resources.Resources.PanelExportText
        Me.miDangerLayerExportText.Name = "miDangerLayerExportText"
        Me.miDangerLayerExportText.Text = "Экспорт в текстовый файл"
        Me.miDangerLayerExportText.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(423, 358)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Отсутствуют результаты оценки последствий"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ilLayer
        '
        Me.ilLayer.ImageStream = CType(resources.GetObject("ilLayer.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilLayer.TransparentColor = System.Drawing.Color.Transparent
        Me.ilLayer.Images.SetKeyName(0, "LayerPoint16.png")
        Me.ilLayer.Images.SetKeyName(1, "LayerLine16.png")
        Me.ilLayer.Images.SetKeyName(2, "LayerPolygon16.png")
        '
        's_Export
        '
        Me.s_Export.Filter = "Файл MS Word (*.doc)|*.doc|Файл MS Excel (*.xls)|*.xls|Текстовый файл (*.txt)|*.txt"
        '
        'meMonitoring
        '
        Me.meMonitoring.Items.AddRange(New Telerik.WinControls.RadItem() {Me.miMonitoringFlash, Me.miMonitoringZoom, Me.miMonitoringPan, Me.RadMenuSeparatorItem1, Me.miMonitoringExportWord, Me.miMonitoringExportExcel, Me.miMonitoringExportText, Me.miMonitoringCopyBuffer})
        '
        'miMonitoringFlash
        '
        Me.miMonitoringFlash.AccessibleDescription = "Подсветить"
        Me.miMonitoringFlash.AccessibleName = "Подсветить"
        Me.miMonitoringFlash.Image = My.Resources.Resources.PanelFlash
        Me.miMonitoringFlash.Name = "miMonitoringFlash"
        Me.miMonitoringFlash.Text = "Подсветить"
        Me.miMonitoringFlash.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miMonitoringZoom
        '
        Me.miMonitoringZoom.AccessibleDescription = "Приблизить"
        Me.miMonitoringZoom.AccessibleName = "Приблизить"
        Me.miMonitoringZoom.Image = My.Resources.Resources.PanelZoom
        Me.miMonitoringZoom.Name = "miMonitoringZoom"
        Me.miMonitoringZoom.Text = "Приблизить"
        Me.miMonitoringZoom.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miMonitoringPan
        '
        Me.miMonitoringPan.AccessibleDescription = "Центрировать"
        Me.miMonitoringPan.AccessibleName = "Центрировать"
        Me.miMonitoringPan.Image = My.Resources.Resources.PanelExpand
        Me.miMonitoringPan.Name = "miMonitoringPan"
        Me.miMonitoringPan.Text = "Центрировать"
        Me.miMonitoringPan.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'RadMenuSeparatorItem1
        '
        Me.RadMenuSeparatorItem1.AccessibleDescription = "RadMenuSeparatorItem1"
        Me.RadMenuSeparatorItem1.AccessibleName = "RadMenuSeparatorItem1"
        Me.RadMenuSeparatorItem1.Name = "RadMenuSeparatorItem1"
        Me.RadMenuSeparatorItem1.Text = "RadMenuSeparatorItem1"
        Me.RadMenuSeparatorItem1.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miMonitoringExportWord
        '
        Me.miMonitoringExportWord.AccessibleDescription = "Экспорт в файл Word"
        Me.miMonitoringExportWord.AccessibleName = "Экспорт в файл Word"
        Me.miMonitoringExportWord.Image = My.Resources.Resources.PanelExportWord
        Me.miMonitoringExportWord.Name = "miMonitoringExportWord"
        Me.miMonitoringExportWord.Text = "Экспорт в файл Word"
        Me.miMonitoringExportWord.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miMonitoringExportExcel
        '
        Me.miMonitoringExportExcel.AccessibleDescription = "Экспорт в файл Excel"
        Me.miMonitoringExportExcel.AccessibleName = "Экспорт в файл Excel"
        Me.miMonitoringExportExcel.Image = My.Resources.Resources.PanelExportExcel
        Me.miMonitoringExportExcel.Name = "miMonitoringExportExcel"
        Me.miMonitoringExportExcel.Text = "Экспорт в файл Excel"
        Me.miMonitoringExportExcel.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miMonitoringExportText
        '
        Me.miMonitoringExportText.AccessibleDescription = "Экспорт в текстовый файл"
        Me.miMonitoringExportText.AccessibleName = "Экспорт в текстовый файл"
        Me.miMonitoringExportText.Image = My.Resources.Resources.PanelExportText
        Me.miMonitoringExportText.Name = "miMonitoringExportText"
        Me.miMonitoringExportText.Text = "Экспорт в текстовый файл"
        Me.miMonitoringExportText.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miMonitoringCopyBuffer
        '
        Me.miMonitoringCopyBuffer.AccessibleDescription = "Скопировать в буфер"
        Me.miMonitoringCopyBuffer.AccessibleName = "Скопировать в буфер"
        Me.miMonitoringCopyBuffer.Image = My.Resources.Resources.PanelCopyClipboard
        Me.miMonitoringCopyBuffer.Name = "miMonitoringCopyBuffer"
        Me.miMonitoringCopyBuffer.Text = "Скопировать в буфер"
        Me.miMonitoringCopyBuffer.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'meFire
        '
        Me.meFire.Items.AddRange(New Telerik.WinControls.RadItem() {Me.miFireFlash, Me.miFireZoom, Me.miFirePan, Me.RadMenuSeparatorItem2, Me.miFireExportWord, Me.miFireExportExcel, Me.miFireExportText, Me.miFireCopyBuffer})
        '
        'miFireFlash
        '
        Me.miFireFlash.AccessibleDescription = "Подсветить"
        Me.miFireFlash.AccessibleName = "Подсветить"
        Me.miFireFlash.Image = My.Resources.Resources.PanelFlash
        Me.miFireFlash.Name = "miFireFlash"
        Me.miFireFlash.Text = "Подсветить"
        Me.miFireFlash.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miFireZoom
        '
        Me.miFireZoom.AccessibleDescription = "Приблизить"
        Me.miFireZoom.AccessibleName = "Приблизить"
        Me.miFireZoom.Image = My.Resources.Resources.PanelZoom
        Me.miFireZoom.Name = "miFireZoom"
        Me.miFireZoom.Text = "Приблизить"
        Me.miFireZoom.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miFirePan
        '
        Me.miFirePan.AccessibleDescription = "Центрировать"
        Me.miFirePan.AccessibleName = "Центрировать"
        Me.miFirePan.Image = My.Resources.Resources.PanelExpand
        Me.miFirePan.Name = "miFirePan"
        Me.miFirePan.Text = "Центрировать"
        Me.miFirePan.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'RadMenuSeparatorItem2
        '
        Me.RadMenuSeparatorItem2.AccessibleDescription = "RadMenuSeparatorItem2"
        Me.RadMenuSeparatorItem2.AccessibleName = "RadMenuSeparatorItem2"
        Me.RadMenuSeparatorItem2.Name = "RadMenuSeparatorItem2"
        Me.RadMenuSeparatorItem2.Text = "RadMenuSeparatorItem2"
        Me.RadMenuSeparatorItem2.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miFireExportWord
        '
        Me.miFireExportWord.AccessibleDescription = "Экспорт в файл Word"
        Me.miFireExportWord.AccessibleName = "Экспорт в файл Word"
        Me.miFireExportWord.Image = My.Resources.Resources.PanelExportWord
        Me.miFireExportWord.Name = "miFireExportWord"
        Me.miFireExportWord.Text = "Экспорт в файл Word"
        Me.miFireExportWord.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miFireExportExcel
        '
        Me.miFireExportExcel.AccessibleDescription = "Экспорт в файл Excel"
        Me.miFireExportExcel.AccessibleName = "Экспорт в файл Excel"
        Me.miFireExportExcel.Image = My.Resources.Resources.PanelExportExcel
        Me.miFireExportExcel.Name = "miFireExportExcel"
        Me.miFireExportExcel.Text = "Экспорт в файл Excel"
        Me.miFireExportExcel.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miFireExportText
        '
        Me.miFireExportText.AccessibleDescription = "Экспорт в текстовый файл"
        Me.miFireExportText.AccessibleName = "Экспорт в текстовый файл"
        Me.miFireExportText.Image = My.Resources.Resources.PanelExportText
        Me.miFireExportText.Name = "miFireExportText"
        Me.miFireExportText.Text = "Экспорт в текстовый файл"
        Me.miFireExportText.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miFireCopyBuffer
        '
        Me.miFireCopyBuffer.AccessibleDescription = "Скопировать в буфер"
        Me.miFireCopyBuffer.AccessibleName = "Скопировать в буфер"
        Me.miFireCopyBuffer.Image = My.Resources.Resources.PanelCopyClipboard
        Me.miFireCopyBuffer.Name = "miFireCopyBuffer"
        Me.miFireCopyBuffer.Text = "Скопировать в буфер"
        Me.miFireCopyBuffer.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'meDanger
        '
        Me.meDanger.Items.AddRange(New Telerik.WinControls.RadItem() {Me.miDangerFlash, Me.miDangerZoom, Me.miDangerPan, Me.miDangerSelect, Me.RadMenuSeparatorItem3, Me.miDangerExportWord, Me.miDangerExportExcel, Me.miDangerExportText, Me.miDangerCopyBuffer})
        '
        'miDangerFlash
        '
        Me.miDangerFlash.AccessibleDescription = "Подсветить"
        Me.miDangerFlash.AccessibleName = "Подсветить"
        Me.miDangerFlash.Image = My.Resources.Resources.PanelFlash
        Me.miDangerFlash.Name = "miDangerFlash"
        Me.miDangerFlash.Text = "Подсветить"
        Me.miDangerFlash.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miDangerZoom
        '
        Me.miDangerZoom.AccessibleDescription = "Приблизить"
        Me.miDangerZoom.AccessibleName = "Приблизить"
        Me.miDangerZoom.Image = My.Resources.Resources.PanelZoom
        Me.miDangerZoom.Name = "miDangerZoom"
        Me.miDangerZoom.Text = "Приблизить"
        Me.miDangerZoom.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miDangerPan
        '
        Me.miDangerPan.AccessibleDescription = "Центрировать"
        Me.miDangerPan.AccessibleName = "Центрировать"
        Me.miDangerPan.Image = My.Resources.Resources.PanelExpand
        Me.miDangerPan.Name = "miDangerPan"
        Me.miDangerPan.Text = "Центрировать"
        Me.miDangerPan.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miDangerSelect
        '
        Me.miDangerSelect.AccessibleDescription = "Выделить запись"
        Me.miDangerSelect.AccessibleName = "Выделить запись"
        Me.miDangerSelect.Image = My.Resources.Resources.PanelSelect
        Me.miDangerSelect.Name = "miDangerSelect"
        Me.miDangerSelect.Text = "Выделить запись"
        Me.miDangerSelect.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'RadMenuSeparatorItem3
        '
        Me.RadMenuSeparatorItem3.AccessibleDescription = "RadMenuSeparatorItem3"
        Me.RadMenuSeparatorItem3.AccessibleName = "RadMenuSeparatorItem3"
        Me.RadMenuSeparatorItem3.Name = "RadMenuSeparatorItem3"
        Me.RadMenuSeparatorItem3.Text = "RadMenuSeparatorItem3"
        Me.RadMenuSeparatorItem3.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miDangerExportWord
        '
        Me.miDangerExportWord.AccessibleDescription = "Экспорт в Word"
        Me.miDangerExportWord.AccessibleName = "Экспорт в Word"
        Me.miDangerExportWord.Image = My.Resources.Resources.PanelExportWord
        Me.miDangerExportWord.Name = "miDangerExportWord"
        Me.miDangerExportWord.Text = "Экспорт в Word"
        Me.miDangerExportWord.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miDangerExportExcel
        '
        Me.miDangerExportExcel.AccessibleDescription = "Экспорт в Excel"
        Me.miDangerExportExcel.AccessibleName = "Экспорт в Excel"
        Me.miDangerExportExcel.Image = My.Resources.Resources.PanelExportExcel
        Me.miDangerExportExcel.Name = "miDangerExportExcel"
        Me.miDangerExportExcel.Text = "Экспорт в Excel"
        Me.miDangerExportExcel.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miDangerExportText
        '
        Me.miDangerExportText.AccessibleDescription = "Экспорт в текстовый файл"
        Me.miDangerExportText.AccessibleName = "Экспорт в текстовый файл"
        Me.miDangerExportText.Image = My.Resources.Resources.PanelExportText
        Me.miDangerExportText.Name = "miDangerExportText"
        Me.miDangerExportText.Text = "Экспорт в текстовый файл"
        Me.miDangerExportText.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miDangerCopyBuffer
        '
        Me.miDangerCopyBuffer.AccessibleDescription = "Скопировать в буфер"
        Me.miDangerCopyBuffer.AccessibleName = "Скопировать в буфер"
        Me.miDangerCopyBuffer.Image = My.Resources.Resources.PanelCopyClipboard
        Me.miDangerCopyBuffer.Name = "miDangerCopyBuffer"
        Me.miDangerCopyBuffer.Text = "Скопировать в буфер"
        Me.miDangerCopyBuffer.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'CommandBarStripElement6
        '
        Me.CommandBarStripElement6.DisplayName = "CommandBarStripElement6"
        Me.CommandBarStripElement6.Name = "CommandBarStripElement6"
        '
        'CommandBarRowElement1
        '
        Me.CommandBarRowElement1.MinSize = New System.Drawing.Size(25, 25)
        Me.CommandBarRowElement1.Strips.AddRange(New Telerik.WinControls.UI.CommandBarStripElement() {Me.bsTask})
        Me.CommandBarRowElement1.Text = ""
        '
        'bsTask
        '
        Me.bsTask.DisplayName = "Панель задач"
        Me.bsTask.DrawBorder = False
        Me.bsTask.DrawFill = False
        Me.bsTask.Grip.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        Me.bsTask.Items.AddRange(New Telerik.WinControls.UI.RadCommandBarBaseItem() {Me.buTaskRefresh, Me.buTaskMonitoringFire, Me.buTaskMonitoringImport, Me.buTaskMonitoringExtract, Me.buTaskFireForecast, Me.buTaskFireDanger, Me.buTaskSetup, Me.buTaskInfo})
        Me.bsTask.Name = "CommandBarStripElement1"
        Me.bsTask.OverflowButton.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        CType(Me.bsTask.GetChildAt(0), Telerik.WinControls.UI.RadCommandBarGrip).Visibility = Telerik.WinControls.ElementVisibility.Hidden
        CType(Me.bsTask.GetChildAt(2), Telerik.WinControls.UI.RadCommandBarOverflowButton).Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'buTaskRefresh
        '
        Me.buTaskRefresh.AccessibleDescription = "CommandBarButton1"
        Me.buTaskRefresh.AccessibleName = "CommandBarButton1"
        Me.buTaskRefresh.DisplayName = "CommandBarButton1"
        Me.buTaskRefresh.Image = CType(resources.GetObject("buTaskRefresh.Image"), System.Drawing.Image)
        Me.buTaskRefresh.Margin = New System.Windows.Forms.Padding(2)
        Me.buTaskRefresh.Name = "buTaskRefresh"
        Me.buTaskRefresh.Text = "Обновить элементы управления"
        Me.buTaskRefresh.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buTaskMonitoringFire
        '
        Me.buTaskMonitoringFire.AccessibleDescription = "CommandBarButton1"
        Me.buTaskMonitoringFire.AccessibleName = "CommandBarButton1"
        Me.buTaskMonitoringFire.DisplayName = "CommandBarButton1"
        Me.buTaskMonitoringFire.Image = CType(resources.GetObject("buTaskMonitoringFire.Image"), System.Drawing.Image)
        Me.buTaskMonitoringFire.Margin = New System.Windows.Forms.Padding(10, 2, 2, 2)
        Me.buTaskMonitoringFire.Name = "buTaskMonitoringFire"
        Me.buTaskMonitoringFire.Text = "Получение термоточек"
        Me.buTaskMonitoringFire.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buTaskMonitoringImport
        '
        Me.buTaskMonitoringImport.AccessibleDescription = "CommandBarButton2"
        Me.buTaskMonitoringImport.AccessibleName = "CommandBarButton2"
        Me.buTaskMonitoringImport.DisplayName = "CommandBarButton2"
        Me.buTaskMonitoringImport.Image = CType(resources.GetObject("buTaskMonitoringImport.Image"), System.Drawing.Image)
        Me.buTaskMonitoringImport.Margin = New System.Windows.Forms.Padding(2)
        Me.buTaskMonitoringImport.Name = "buTaskMonitoringImport"
        Me.buTaskMonitoringImport.Text = "Импорт термоточек в базу мониторинга"
        Me.buTaskMonitoringImport.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buTaskMonitoringExtract
        '
        Me.buTaskMonitoringExtract.AccessibleDescription = "CommandBarButton3"
        Me.buTaskMonitoringExtract.AccessibleName = "CommandBarButton3"
        Me.buTaskMonitoringExtract.DisplayName = "CommandBarButton3"
        Me.buTaskMonitoringExtract.Image = CType(resources.GetObject("buTaskMonitoringExtract.Image"), System.Drawing.Image)
        Me.buTaskMonitoringExtract.Margin = New System.Windows.Forms.Padding(2)
        Me.buTaskMonitoringExtract.Name = "buTaskMonitoringExtract"
        Me.buTaskMonitoringExtract.Text = "Выборка термоточек из базы мониторинга"
        Me.buTaskMonitoringExtract.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buTaskFireForecast
        '
        Me.buTaskFireForecast.AccessibleDescription = "CommandBarButton4"
        Me.buTaskFireForecast.AccessibleName = "CommandBarButton4"
        Me.buTaskFireForecast.DisplayName = "CommandBarButton4"
        Me.buTaskFireForecast.Image = CType(resources.GetObject("buTaskFireForecast.Image"), System.Drawing.Image)
        Me.buTaskFireForecast.Margin = New System.Windows.Forms.Padding(10, 2, 2, 2)
        Me.buTaskFireForecast.Name = "buTaskFireForecast"
        Me.buTaskFireForecast.Text = "Распространение пожара"
        Me.buTaskFireForecast.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buTaskFireDanger
        '
        Me.buTaskFireDanger.AccessibleDescription = "CommandBarButton5"
        Me.buTaskFireDanger.AccessibleName = "CommandBarButton5"
        Me.buTaskFireDanger.DisplayName = "CommandBarButton5"
        Me.buTaskFireDanger.Image = CType(resources.GetObject("buTaskFireDanger.Image"), System.Drawing.Image)
        Me.buTaskFireDanger.Margin = New System.Windows.Forms.Padding(2)
        Me.buTaskFireDanger.Name = "buTaskFireDanger"
        Me.buTaskFireDanger.Text = "Поиск объектов в зоне риска"
        Me.buTaskFireDanger.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buTaskSetup
        '
        Me.buTaskSetup.AccessibleDescription = "CommandBarButton8"
        Me.buTaskSetup.AccessibleName = "CommandBarButton8"
        Me.buTaskSetup.DisplayName = "CommandBarButton8"
        Me.buTaskSetup.Image = CType(resources.GetObject("buTaskSetup.Image"), System.Drawing.Image)
        Me.buTaskSetup.Margin = New System.Windows.Forms.Padding(10, 2, 2, 2)
        Me.buTaskSetup.Name = "buTaskSetup"
        Me.buTaskSetup.Text = "Настройки модуля"
        Me.buTaskSetup.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'buTaskInfo
        '
        Me.buTaskInfo.AccessibleDescription = "CommandBarButton1"
        Me.buTaskInfo.AccessibleName = "CommandBarButton1"
        Me.buTaskInfo.DisplayName = "CommandBarButton1"
        Me.buTaskInfo.Image = CType(resources.GetObject("buTaskInfo.Image"), System.Drawing.Image)
        Me.buTaskInfo.Margin = New System.Windows.Forms.Padding(2)
        Me.buTaskInfo.Name = "buTaskInfo"
        Me.buTaskInfo.Text = "Информация о модуле"
        Me.buTaskInfo.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'barTask
        '
        Me.barTask.Dock = System.Windows.Forms.DockStyle.Top
        Me.barTask.Location = New System.Drawing.Point(0, 0)
        Me.barTask.Name = "barTask"
        Me.barTask.Rows.AddRange(New Telerik.WinControls.UI.CommandBarRowElement() {Me.CommandBarRowElement1})
        Me.barTask.Size = New System.Drawing.Size(451, 30)
        Me.barTask.TabIndex = 3
        Me.barTask.Text = "Панель задач"
        Me.barTask.ThemeName = "Office2010Silver"
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(451, 604)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Модуль не включен"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WindowWildFire
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.viewWildfire)
        Me.Controls.Add(Me.barTask)
        Me.Controls.Add(Me.Label2)
        Me.Name = "WindowWildFire"
        Me.Size = New System.Drawing.Size(451, 604)
        CType(Me.viewWildfire, System.ComponentModel.ISupportInitialize).EndInit()
        Me.viewWildfire.ResumeLayout(False)
        Me.pageMonitoring.ResumeLayout(False)
        Me.pageMonitoring.PerformLayout()
        CType(Me.taMonitoring.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.taMonitoring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barMonitoring, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pageFire.ResumeLayout(False)
        Me.pageFire.PerformLayout()
        Me.paFire.ResumeLayout(False)
        Me.paFire.PerformLayout()
        CType(Me.viewFire, System.ComponentModel.ISupportInitialize).EndInit()
        Me.viewFire.ResumeLayout(False)
        Me.pageFireTable.ResumeLayout(False)
        CType(Me.taFire.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.taFire, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pageFireChart.ResumeLayout(False)
        Me.pageFireChart.PerformLayout()
        CType(Me.chFire, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsFire.ResumeLayout(False)
        Me.tsFire.PerformLayout()
        CType(Me.barFireZone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barFire, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pageDanger.ResumeLayout(False)
        Me.pageDanger.PerformLayout()
        CType(Me.taDanger.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.taDanger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barDanger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barTask, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents components As System.ComponentModel.Container
    Friend WithEvents Office2010SilverTheme1 As Telerik.WinControls.Themes.Office2010SilverTheme
    Friend WithEvents viewWildfire As Telerik.WinControls.UI.RadPageView
    Friend WithEvents pageMonitoring As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents taMonitoring As Telerik.WinControls.UI.RadGridView
    Friend WithEvents barMonitoring As Telerik.WinControls.UI.RadCommandBar
    Friend WithEvents CommandBarRowElement3 As Telerik.WinControls.UI.CommandBarRowElement
    Friend WithEvents CommandBarStripElement3 As Telerik.WinControls.UI.CommandBarStripElement
    Friend WithEvents CommandBarLabel2 As Telerik.WinControls.UI.CommandBarLabel
    Friend WithEvents cbMonitoringLayer As Telerik.WinControls.UI.CommandBarDropDownList
    Friend WithEvents buMonitoringLayerZoom As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents buMonitoringLayerPan As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents buMonitoringLayerStyle As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents buMonitoringLayerExport As Telerik.WinControls.UI.CommandBarDropDownButton
    Friend WithEvents miMonitoringLayerExportWord As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miMonitoringLayerExportExcel As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miMonitoringLayerExportText As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pageFire As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents paFire As System.Windows.Forms.Panel
    Friend WithEvents viewFire As Telerik.WinControls.UI.RadPageView
    Friend WithEvents pageFireTable As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents taFire As Telerik.WinControls.UI.RadGridView
    Friend WithEvents pageFireChart As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents chFire As Telerik.WinControls.UI.RadChartView
    Friend WithEvents tsFire As System.Windows.Forms.ToolStrip
    Friend WithEvents buFireChartLabel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cbFireParameter As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents barFireZone As Telerik.WinControls.UI.RadCommandBar
    Friend WithEvents CommandBarRowElement4 As Telerik.WinControls.UI.CommandBarRowElement
    Friend WithEvents CommandBarStripElement4 As Telerik.WinControls.UI.CommandBarStripElement
    Friend WithEvents CommandBarLabel3 As Telerik.WinControls.UI.CommandBarLabel
    Friend WithEvents cbFireZone As Telerik.WinControls.UI.CommandBarDropDownList
    Friend WithEvents buFireZoneZoom As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents buFireZonePan As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents buFireZoneExport As Telerik.WinControls.UI.CommandBarDropDownButton
    Friend WithEvents miFireZoneExportWord As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miFireZoneExportExcel As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miFireZoneExportText As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents barFire As Telerik.WinControls.UI.RadCommandBar
    Friend WithEvents CommandBarRowElement5 As Telerik.WinControls.UI.CommandBarRowElement
    Friend WithEvents CommandBarStripElement5 As Telerik.WinControls.UI.CommandBarStripElement
    Friend WithEvents CommandBarLabel4 As Telerik.WinControls.UI.CommandBarLabel
    Friend WithEvents cbFireLayer As Telerik.WinControls.UI.CommandBarDropDownList
    Friend WithEvents buFireLayerZoom As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents buFireLayerPan As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents buFireLayerStyle As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents buFireLayerExport As Telerik.WinControls.UI.CommandBarDropDownButton
    Friend WithEvents miFireLayerExportWord As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miFireLayerExportExcel As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miFireLayerExportText As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pageDanger As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents taDanger As Telerik.WinControls.UI.RadGridView
    Friend WithEvents barDanger As Telerik.WinControls.UI.RadCommandBar
    Friend WithEvents CommandBarRowElement2 As Telerik.WinControls.UI.CommandBarRowElement
    Friend WithEvents CommandBarStripElement2 As Telerik.WinControls.UI.CommandBarStripElement
    Friend WithEvents CommandBarLabel1 As Telerik.WinControls.UI.CommandBarLabel
    Friend WithEvents cbDangerLayer As Telerik.WinControls.UI.CommandBarDropDownList
    Friend WithEvents buDangerLayerZoom As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents buDangerLayerPan As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents buDangerLayerSelect As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents buDangerLayerExport As Telerik.WinControls.UI.CommandBarDropDownButton
    Friend WithEvents miDangerLayerExportWord As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miDangerLayerExportExcel As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miDangerLayerExportText As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ilLayer As System.Windows.Forms.ImageList
    Private WithEvents s_Export As System.Windows.Forms.SaveFileDialog
    Private WithEvents meMonitoring As Telerik.WinControls.UI.RadContextMenu
    Private WithEvents miMonitoringFlash As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents miMonitoringZoom As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents miMonitoringPan As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents RadMenuSeparatorItem1 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Private WithEvents miMonitoringExportWord As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents miMonitoringExportExcel As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents miMonitoringExportText As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents miMonitoringCopyBuffer As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents meFire As Telerik.WinControls.UI.RadContextMenu
    Private WithEvents miFireFlash As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents miFireZoom As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents miFirePan As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents RadMenuSeparatorItem2 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Private WithEvents miFireExportWord As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents miFireExportExcel As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents miFireExportText As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents miFireCopyBuffer As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents meDanger As Telerik.WinControls.UI.RadContextMenu
    Private WithEvents miDangerFlash As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents miDangerZoom As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents miDangerPan As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents miDangerSelect As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents RadMenuSeparatorItem3 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Private WithEvents miDangerExportWord As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents miDangerExportExcel As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents miDangerExportText As Telerik.WinControls.UI.RadMenuItem
    Private WithEvents miDangerCopyBuffer As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents CommandBarStripElement6 As Telerik.WinControls.UI.CommandBarStripElement
    Friend WithEvents CommandBarRowElement1 As Telerik.WinControls.UI.CommandBarRowElement
    Friend WithEvents bsTask As Telerik.WinControls.UI.CommandBarStripElement
    Friend WithEvents buTaskRefresh As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents buTaskMonitoringFire As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents buTaskMonitoringImport As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents buTaskMonitoringExtract As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents buTaskFireForecast As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents buTaskFireDanger As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents buTaskSetup As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents buTaskInfo As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents barTask As Telerik.WinControls.UI.RadCommandBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
