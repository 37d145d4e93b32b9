<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogDanger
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
        Me.components = New System.ComponentModel.Container()
        Dim ListViewDataItem12 As Telerik.WinControls.UI.ListViewDataItem = New Telerik.WinControls.UI.ListViewDataItem("ListViewItem 1")
        Dim ListViewDataItem13 As Telerik.WinControls.UI.ListViewDataItem = New Telerik.WinControls.UI.ListViewDataItem("ListViewItem 2")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogDanger))
        Me.Office2010SilverTheme1 = New Telerik.WinControls.Themes.Office2010SilverTheme()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbResult = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.seDistance = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ckOut = New Telerik.WinControls.UI.RadCheckBox()
        Me.imLayer = New System.Windows.Forms.ImageList(Me.components)
        Me.lvObjects = New Telerik.WinControls.UI.RadListView()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.cbResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.seDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvObjects, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Office2010SilverTheme1
        '
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 428)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(344, 40)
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(214, 6)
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
        Me.Label1.Location = New System.Drawing.Point(12, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(117, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Результаты расчетов"
        '
        'cbResult
        '
        Me.cbResult.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbResult.Location = New System.Drawing.Point(12, 32)
        Me.cbResult.Name = "cbResult"
        Me.cbResult.Size = New System.Drawing.Size(320, 20)
        Me.cbResult.TabIndex = 7
        Me.cbResult.Text = "RadDropDownList1"
        Me.cbResult.ThemeName = "Office2010Silver"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Объекты поиска"
        '
        'RadGroupBox1
        '
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.Controls.Add(Me.Label4)
        Me.RadGroupBox1.Controls.Add(Me.seDistance)
        Me.RadGroupBox1.Controls.Add(Me.Label3)
        Me.RadGroupBox1.Controls.Add(Me.ckOut)
        Me.RadGroupBox1.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.RadGroupBox1.HeaderText = "Поиск за пределами"
        Me.RadGroupBox1.Location = New System.Drawing.Point(15, 328)
        Me.RadGroupBox1.Name = "RadGroupBox1"
        Me.RadGroupBox1.Size = New System.Drawing.Size(317, 91)
        Me.RadGroupBox1.TabIndex = 11
        Me.RadGroupBox1.Text = "Поиск за пределами"
        Me.RadGroupBox1.ThemeName = "Office2010Silver"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(264, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "км"
        '
        'seDistance
        '
        Me.seDistance.DecimalPlaces = 1
        Me.seDistance.Location = New System.Drawing.Point(186, 59)
        Me.seDistance.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.seDistance.Name = "seDistance"
        Me.seDistance.Size = New System.Drawing.Size(72, 20)
        Me.seDistance.TabIndex = 13
        Me.seDistance.TabStop = False
        Me.seDistance.ThemeName = "Office2010Silver"
        Me.seDistance.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(169, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Максимальный радиус поиска"
        '
        'ckOut
        '
        Me.ckOut.Location = New System.Drawing.Point(14, 32)
        Me.ckOut.Name = "ckOut"
        Me.ckOut.Size = New System.Drawing.Size(177, 18)
        Me.ckOut.TabIndex = 11
        Me.ckOut.Text = "Искать объекты за пределами"
        '
        'imLayer
        '
        Me.imLayer.ImageStream = CType(resources.GetObject("imLayer.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imLayer.TransparentColor = System.Drawing.Color.Transparent
        Me.imLayer.Images.SetKeyName(0, "LayerPoint16.png")
        Me.imLayer.Images.SetKeyName(1, "LayerLine16.png")
        Me.imLayer.Images.SetKeyName(2, "LayerPolygon16.png")
        '
        'lvObjects
        '
        Me.lvObjects.ImageList = Me.imLayer
        ListViewDataItem12.Text = "ListViewItem 1"
        ListViewDataItem13.Text = "ListViewItem 2"
        Me.lvObjects.Items.AddRange(New Telerik.WinControls.UI.ListViewDataItem() {ListViewDataItem12, ListViewDataItem13})
        Me.lvObjects.Location = New System.Drawing.Point(12, 86)
        Me.lvObjects.Name = "lvObjects"
        Me.lvObjects.ShowCheckBoxes = True
        Me.lvObjects.Size = New System.Drawing.Size(320, 228)
        Me.lvObjects.TabIndex = 13
        Me.lvObjects.Text = "RadListView1"
        Me.lvObjects.ThemeName = "Office2010Silver"
        '
        'DialogDanger
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(344, 468)
        Me.Controls.Add(Me.lvObjects)
        Me.Controls.Add(Me.RadGroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbResult)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "DialogDanger"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Выберите результаты расчета и слои объектов"
        Me.ThemeName = "Office2010Silver"
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.cbResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        Me.RadGroupBox1.PerformLayout()
        CType(Me.seDistance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvObjects, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents cbResult As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents ckOut As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents seDistance As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents imLayer As System.Windows.Forms.ImageList
    Friend WithEvents lvObjects As Telerik.WinControls.UI.RadListView

End Class
