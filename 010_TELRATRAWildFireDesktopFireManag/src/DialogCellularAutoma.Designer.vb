Imports Telerik.WinControls.UI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogCellularAutoma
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

    'Не удаляйте и не изменяйте следующую процедуру
    'при помощи конструктора форм Windows Form.  
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Office2010SilverTheme1 = New Telerik.WinControls.Themes.Office2010SilverTheme()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.seCellSize = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.RadGroupBox2 = New Telerik.WinControls.UI.RadGroupBox()
        Me.seBurnSpeed = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.seBurnThreshold = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.seHeatThreshold = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.seFuel = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.buType = New Telerik.WinControls.UI.RadDropDownButton()
        Me.miPastures = New Telerik.WinControls.UI.RadMenuItem()
        Me.miWoodgrowing = New Telerik.WinControls.UI.RadMenuItem()
        Me.miResinousforest = New Telerik.WinControls.UI.RadMenuItem()
        Me.miBroadleavedforest = New Telerik.WinControls.UI.RadMenuItem()
        Me.miCoppiceforest = New Telerik.WinControls.UI.RadMenuItem()
        Me.miGrass = New Telerik.WinControls.UI.RadMenuItem()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.seCellSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox2.SuspendLayout()
        CType(Me.seBurnSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seBurnThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seHeatThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seFuel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.buType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 260)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(284, 40)
        Me.Panel1.TabIndex = 48
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(154, 6)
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
        'RadGroupBox1
        '
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.BackColor = System.Drawing.SystemColors.Window
        Me.RadGroupBox1.Controls.Add(Me.Label1)
        Me.RadGroupBox1.Controls.Add(Me.seCellSize)
        Me.RadGroupBox1.Controls.Add(Me.Label16)
        Me.RadGroupBox1.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.RadGroupBox1.HeaderText = "Сетка"
        Me.RadGroupBox1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadGroupBox1.Location = New System.Drawing.Point(12, 182)
        Me.RadGroupBox1.Name = "RadGroupBox1"
        Me.RadGroupBox1.Padding = New System.Windows.Forms.Padding(10, 20, 10, 10)
        Me.RadGroupBox1.Size = New System.Drawing.Size(259, 68)
        Me.RadGroupBox1.TabIndex = 49
        Me.RadGroupBox1.Text = "Сетка"
        Me.RadGroupBox1.ThemeName = "Office2010Silver"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(213, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(15, 13)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "м"
        '
        'seCellSize
        '
        Me.seCellSize.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.seCellSize.Location = New System.Drawing.Point(149, 35)
        Me.seCellSize.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.seCellSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.seCellSize.Name = "seCellSize"
        '
        '
        '
        Me.seCellSize.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren
        Me.seCellSize.Size = New System.Drawing.Size(54, 20)
        Me.seCellSize.TabIndex = 41
        Me.seCellSize.TabStop = False
        Me.seCellSize.ThemeName = "Office2010Silver"
        Me.seCellSize.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(13, 37)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(84, 13)
        Me.Label16.TabIndex = 39
        Me.Label16.Text = "Размер клетки"
        '
        'RadGroupBox2
        '
        Me.RadGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox2.BackColor = System.Drawing.SystemColors.Window
        Me.RadGroupBox2.Controls.Add(Me.buType)
        Me.RadGroupBox2.Controls.Add(Me.seFuel)
        Me.RadGroupBox2.Controls.Add(Me.Label2)
        Me.RadGroupBox2.Controls.Add(Me.seBurnSpeed)
        Me.RadGroupBox2.Controls.Add(Me.Label5)
        Me.RadGroupBox2.Controls.Add(Me.seBurnThreshold)
        Me.RadGroupBox2.Controls.Add(Me.Label4)
        Me.RadGroupBox2.Controls.Add(Me.seHeatThreshold)
        Me.RadGroupBox2.Controls.Add(Me.Label3)
        Me.RadGroupBox2.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.RadGroupBox2.HeaderText = "Характеристики растительности"
        Me.RadGroupBox2.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadGroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.RadGroupBox2.Name = "RadGroupBox2"
        Me.RadGroupBox2.Padding = New System.Windows.Forms.Padding(10, 20, 10, 10)
        Me.RadGroupBox2.Size = New System.Drawing.Size(259, 164)
        Me.RadGroupBox2.TabIndex = 50
        Me.RadGroupBox2.Text = "Характеристики растительности"
        Me.RadGroupBox2.ThemeName = "Office2010Silver"
        '
        'seBurnSpeed
        '
        Me.seBurnSpeed.DecimalPlaces = 2
        Me.seBurnSpeed.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.seBurnSpeed.Location = New System.Drawing.Point(153, 110)
        Me.seBurnSpeed.Name = "seBurnSpeed"
        '
        '
        '
        Me.seBurnSpeed.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren
        Me.seBurnSpeed.Size = New System.Drawing.Size(54, 20)
        Me.seBurnSpeed.TabIndex = 46
        Me.seBurnSpeed.TabStop = False
        Me.seBurnSpeed.ThemeName = "Office2010Silver"
        Me.seBurnSpeed.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 114)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 13)
        Me.Label5.TabIndex = 45
        Me.Label5.Text = "Скорость горения"
        '
        'seBurnThreshold
        '
        Me.seBurnThreshold.DecimalPlaces = 1
        Me.seBurnThreshold.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.seBurnThreshold.Location = New System.Drawing.Point(153, 84)
        Me.seBurnThreshold.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.seBurnThreshold.Name = "seBurnThreshold"
        '
        '
        '
        Me.seBurnThreshold.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren
        Me.seBurnThreshold.Size = New System.Drawing.Size(54, 20)
        Me.seBurnThreshold.TabIndex = 44
        Me.seBurnThreshold.TabStop = False
        Me.seBurnThreshold.ThemeName = "Office2010Silver"
        Me.seBurnThreshold.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 86)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 13)
        Me.Label4.TabIndex = 43
        Me.Label4.Text = "Порог горения"
        '
        'seHeatThreshold
        '
        Me.seHeatThreshold.DecimalPlaces = 2
        Me.seHeatThreshold.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.seHeatThreshold.Location = New System.Drawing.Point(153, 58)
        Me.seHeatThreshold.Maximum = New Decimal(New Integer() {2, 0, 0, 65536})
        Me.seHeatThreshold.Name = "seHeatThreshold"
        '
        '
        '
        Me.seHeatThreshold.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren
        Me.seHeatThreshold.Size = New System.Drawing.Size(54, 20)
        Me.seHeatThreshold.TabIndex = 41
        Me.seHeatThreshold.TabStop = False
        Me.seHeatThreshold.ThemeName = "Office2010Silver"
        Me.seHeatThreshold.Value = New Decimal(New Integer() {2, 0, 0, 65536})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(107, 13)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "Порог нагревания"
        '
        'seFuel
        '
        Me.seFuel.DecimalPlaces = 1
        Me.seFuel.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.seFuel.Location = New System.Drawing.Point(153, 136)
        Me.seFuel.Maximum = New Decimal(New Integer() {40, 0, 0, 0})
        Me.seFuel.Name = "seFuel"
        '
        '
        '
        Me.seFuel.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren
        Me.seFuel.Size = New System.Drawing.Size(54, 20)
        Me.seFuel.TabIndex = 48
        Me.seFuel.TabStop = False
        Me.seFuel.ThemeName = "Office2010Silver"
        Me.seFuel.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 140)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Запас топлива"
        '
        'buType
        '
        Me.buType.Items.AddRange(New Telerik.WinControls.RadItem() {Me.miPastures, Me.miWoodgrowing, Me.miResinousforest, Me.miBroadleavedforest, Me.miCoppiceforest, Me.miGrass})
        Me.buType.Location = New System.Drawing.Point(16, 27)
        Me.buType.Name = "buType"
        Me.buType.Size = New System.Drawing.Size(227, 24)
        Me.buType.TabIndex = 49
        Me.buType.Text = "Выбрать из справочника"
        Me.buType.ThemeName = "Office2010Silver"
        '
        'miPastures
        '
        Me.miPastures.AccessibleDescription = "Пастбище"
        Me.miPastures.AccessibleName = "Пастбище"
        Me.miPastures.Name = "miPastures"
        Me.miPastures.Text = "Пастбище"
        Me.miPastures.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miWoodgrowing
        '
        Me.miWoodgrowing.AccessibleDescription = "Растущие деревья"
        Me.miWoodgrowing.AccessibleName = "Растущие деревья"
        Me.miWoodgrowing.Name = "miWoodgrowing"
        Me.miWoodgrowing.Text = "Растущие деревья"
        Me.miWoodgrowing.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miResinousforest
        '
        Me.miResinousforest.AccessibleDescription = "Хвойный лес"
        Me.miResinousforest.AccessibleName = "Хвойный лес"
        Me.miResinousforest.Name = "miResinousforest"
        Me.miResinousforest.Text = "Хвойный лес"
        Me.miResinousforest.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miBroadleavedforest
        '
        Me.miBroadleavedforest.AccessibleDescription = "Лиственный лес"
        Me.miBroadleavedforest.AccessibleName = "Лиственный лес"
        Me.miBroadleavedforest.Name = "miBroadleavedforest"
        Me.miBroadleavedforest.Text = "Лиственный лес"
        Me.miBroadleavedforest.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miCoppiceforest
        '
        Me.miCoppiceforest.AccessibleDescription = "Срубленный лес"
        Me.miCoppiceforest.AccessibleName = "Срубленный лес"
        Me.miCoppiceforest.Name = "miCoppiceforest"
        Me.miCoppiceforest.Text = "Срубленный лес"
        Me.miCoppiceforest.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'miGrass
        '
        Me.miGrass.AccessibleDescription = "Трава"
        Me.miGrass.AccessibleName = "Трава"
        Me.miGrass.Name = "miGrass"
        Me.miGrass.Text = "Трава"
        Me.miGrass.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'DialogCellularAutoma
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(284, 300)
        Me.Controls.Add(Me.RadGroupBox2)
        Me.Controls.Add(Me.RadGroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "DialogCellularAutoma"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Параметры модели"
        Me.ThemeName = "Office2010Silver"
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        Me.RadGroupBox1.PerformLayout()
        CType(Me.seCellSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox2.ResumeLayout(False)
        Me.RadGroupBox2.PerformLayout()
        CType(Me.seBurnSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seBurnThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seHeatThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seFuel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.buType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Office2010SilverTheme1 As Telerik.WinControls.Themes.Office2010SilverTheme
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents seCellSize As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents RadGroupBox2 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents seBurnSpeed As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents seBurnThreshold As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents seHeatThreshold As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents buType As Telerik.WinControls.UI.RadDropDownButton
    Friend WithEvents seFuel As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents miPastures As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miWoodgrowing As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miResinousforest As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miBroadleavedforest As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miCoppiceforest As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents miGrass As Telerik.WinControls.UI.RadMenuItem

End Class
