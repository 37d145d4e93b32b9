<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dialogVNIIGOCHS_Setup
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
        Dim RadListDataItem1 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem2 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem3 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem4 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Me.Office2010SilverTheme1 = New Telerik.WinControls.Themes.Office2010SilverTheme()
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.sePointCount = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.RadGroupBox2 = New Telerik.WinControls.UI.RadGroupBox()
        Me.seClassDanger = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbForest = New Telerik.WinControls.UI.RadDropDownList()
        Me.cbFire = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.sePointCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox2.SuspendLayout()
        CType(Me.seClassDanger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbForest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbFire, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadGroupBox1
        '
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.BackColor = System.Drawing.SystemColors.Window
        Me.RadGroupBox1.Controls.Add(Me.sePointCount)
        Me.RadGroupBox1.Controls.Add(Me.Label16)
        Me.RadGroupBox1.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.RadGroupBox1.HeaderText = "Дополнительно"
        Me.RadGroupBox1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadGroupBox1.Location = New System.Drawing.Point(12, 152)
        Me.RadGroupBox1.Name = "RadGroupBox1"
        Me.RadGroupBox1.Padding = New System.Windows.Forms.Padding(10, 20, 10, 10)
        Me.RadGroupBox1.Size = New System.Drawing.Size(240, 68)
        Me.RadGroupBox1.TabIndex = 46
        Me.RadGroupBox1.Text = "Дополнительно"
        Me.RadGroupBox1.ThemeName = "Office2010Silver"
        '
        'sePointCount
        '
        Me.sePointCount.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.sePointCount.Location = New System.Drawing.Point(171, 35)
        Me.sePointCount.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.sePointCount.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.sePointCount.Name = "sePointCount"
        '
        '
        '
        Me.sePointCount.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren
        Me.sePointCount.Size = New System.Drawing.Size(54, 20)
        Me.sePointCount.TabIndex = 41
        Me.sePointCount.TabStop = False
        Me.sePointCount.ThemeName = "Office2010Silver"
        Me.sePointCount.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(13, 37)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(149, 13)
        Me.Label16.TabIndex = 39
        Me.Label16.Text = "Детальность (число точек)"
        '
        'RadGroupBox2
        '
        Me.RadGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox2.BackColor = System.Drawing.SystemColors.Window
        Me.RadGroupBox2.Controls.Add(Me.seClassDanger)
        Me.RadGroupBox2.Controls.Add(Me.Label1)
        Me.RadGroupBox2.Controls.Add(Me.cbForest)
        Me.RadGroupBox2.Controls.Add(Me.cbFire)
        Me.RadGroupBox2.Controls.Add(Me.Label10)
        Me.RadGroupBox2.Controls.Add(Me.Label11)
        Me.RadGroupBox2.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.RadGroupBox2.HeaderText = "Особенности пожара"
        Me.RadGroupBox2.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadGroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.RadGroupBox2.Name = "RadGroupBox2"
        Me.RadGroupBox2.Padding = New System.Windows.Forms.Padding(10, 20, 10, 10)
        Me.RadGroupBox2.Size = New System.Drawing.Size(240, 121)
        Me.RadGroupBox2.TabIndex = 45
        Me.RadGroupBox2.Text = "Особенности пожара"
        Me.RadGroupBox2.ThemeName = "Office2010Silver"
        '
        'seClassDanger
        '
        Me.seClassDanger.Location = New System.Drawing.Point(171, 84)
        Me.seClassDanger.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.seClassDanger.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.seClassDanger.Name = "seClassDanger"
        '
        '
        '
        Me.seClassDanger.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren
        Me.seClassDanger.Size = New System.Drawing.Size(54, 20)
        Me.seClassDanger.TabIndex = 132
        Me.seClassDanger.TabStop = False
        Me.seClassDanger.ThemeName = "Office2010Silver"
        Me.seClassDanger.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 87)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(154, 13)
        Me.Label1.TabIndex = 131
        Me.Label1.Text = "Класс пожарной опасности"
        '
        'cbForest
        '
        Me.cbForest.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Text = "хвойный"
        RadListDataItem1.TextWrap = True
        RadListDataItem2.Text = "лиственный"
        RadListDataItem2.TextWrap = True
        Me.cbForest.Items.Add(RadListDataItem1)
        Me.cbForest.Items.Add(RadListDataItem2)
        Me.cbForest.Location = New System.Drawing.Point(84, 55)
        Me.cbForest.Name = "cbForest"
        Me.cbForest.Size = New System.Drawing.Size(141, 20)
        Me.cbForest.TabIndex = 130
        Me.cbForest.ThemeName = "Office2010Silver"
        '
        'cbFire
        '
        Me.cbFire.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem3.Text = "низовой"
        RadListDataItem3.TextWrap = True
        RadListDataItem4.Text = "верховой"
        RadListDataItem4.TextWrap = True
        Me.cbFire.Items.Add(RadListDataItem3)
        Me.cbFire.Items.Add(RadListDataItem4)
        Me.cbFire.Location = New System.Drawing.Point(84, 28)
        Me.cbFire.Name = "cbFire"
        Me.cbFire.Size = New System.Drawing.Size(141, 20)
        Me.cbFire.TabIndex = 129
        Me.cbFire.ThemeName = "Office2010Silver"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 58)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 13)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "Тип леса"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 31)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Вид пожара"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 226)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(264, 40)
        Me.Panel1.TabIndex = 47
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(134, 6)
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
        'dialogVNIIGOCHS_Setup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(264, 266)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.RadGroupBox1)
        Me.Controls.Add(Me.RadGroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "dialogVNIIGOCHS_Setup"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Параметры модели"
        Me.ThemeName = "Office2010Silver"
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        Me.RadGroupBox1.PerformLayout()
        CType(Me.sePointCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox2.ResumeLayout(False)
        Me.RadGroupBox2.PerformLayout()
        CType(Me.seClassDanger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbForest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbFire, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Office2010SilverTheme1 As Telerik.WinControls.Themes.Office2010SilverTheme
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents sePointCount As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents RadGroupBox2 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents cbForest As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents cbFire As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents seClassDanger As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
