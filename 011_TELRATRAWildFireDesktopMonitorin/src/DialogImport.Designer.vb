<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogImport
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
        Me.RadGroupBox2 = New Telerik.WinControls.UI.RadGroupBox()
        Me.gbPolygon = New Telerik.WinControls.UI.RadGroupBox()
        Me.rbPolygonUnion = New Telerik.WinControls.UI.RadRadioButton()
        Me.rbPolygonNothing = New Telerik.WinControls.UI.RadRadioButton()
        Me.rbPolygonUpdate = New Telerik.WinControls.UI.RadRadioButton()
        Me.gbPoint = New Telerik.WinControls.UI.RadGroupBox()
        Me.rbPointNothing = New Telerik.WinControls.UI.RadRadioButton()
        Me.rbPointUpdate = New Telerik.WinControls.UI.RadRadioButton()
        Me.rbCompare = New Telerik.WinControls.UI.RadGroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.seCompareDistance = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rbComparePlace = New Telerik.WinControls.UI.RadRadioButton()
        Me.rbCompareNumber = New Telerik.WinControls.UI.RadRadioButton()
        Me.rbInfoUpdate = New Telerik.WinControls.UI.RadRadioButton()
        Me.rbInfoAdd = New Telerik.WinControls.UI.RadRadioButton()
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.lbLayers = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.seCompareHour = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox2.SuspendLayout()
        CType(Me.gbPolygon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPolygon.SuspendLayout()
        CType(Me.rbPolygonUnion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbPolygonNothing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbPolygonUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbPoint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPoint.SuspendLayout()
        CType(Me.rbPointNothing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbPointUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbCompare, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.rbCompare.SuspendLayout()
        CType(Me.seCompareDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbComparePlace, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbCompareNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbInfoUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbInfoAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.seCompareHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 498)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(404, 40)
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(274, 6)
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
        'RadGroupBox2
        '
        Me.RadGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox2.Controls.Add(Me.gbPolygon)
        Me.RadGroupBox2.Controls.Add(Me.gbPoint)
        Me.RadGroupBox2.Controls.Add(Me.rbCompare)
        Me.RadGroupBox2.Controls.Add(Me.rbInfoUpdate)
        Me.RadGroupBox2.Controls.Add(Me.rbInfoAdd)
        Me.RadGroupBox2.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.RadGroupBox2.HeaderText = "Метод обновления информации"
        Me.RadGroupBox2.Location = New System.Drawing.Point(12, 157)
        Me.RadGroupBox2.Name = "RadGroupBox2"
        Me.RadGroupBox2.Size = New System.Drawing.Size(378, 331)
        Me.RadGroupBox2.TabIndex = 10
        Me.RadGroupBox2.Text = "Метод обновления информации"
        Me.RadGroupBox2.ThemeName = "Office2010Silver"
        '
        'gbPolygon
        '
        Me.gbPolygon.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.gbPolygon.Controls.Add(Me.rbPolygonUnion)
        Me.gbPolygon.Controls.Add(Me.rbPolygonNothing)
        Me.gbPolygon.Controls.Add(Me.rbPolygonUpdate)
        Me.gbPolygon.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.gbPolygon.HeaderText = "Метод обновления полигонов"
        Me.gbPolygon.Location = New System.Drawing.Point(10, 216)
        Me.gbPolygon.Name = "gbPolygon"
        Me.gbPolygon.Size = New System.Drawing.Size(353, 105)
        Me.gbPolygon.TabIndex = 12
        Me.gbPolygon.Text = "Метод обновления полигонов"
        Me.gbPolygon.ThemeName = "Office2010Silver"
        '
        'rbPolygonUnion
        '
        Me.rbPolygonUnion.Location = New System.Drawing.Point(14, 27)
        Me.rbPolygonUnion.Name = "rbPolygonUnion"
        Me.rbPolygonUnion.Size = New System.Drawing.Size(275, 18)
        Me.rbPolygonUnion.TabIndex = 2
        Me.rbPolygonUnion.TabStop = True
        Me.rbPolygonUnion.Text = "объединить первоначальный и новый полигоны"
        Me.rbPolygonUnion.ThemeName = "Office2010Silver"
        Me.rbPolygonUnion.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'rbPolygonNothing
        '
        Me.rbPolygonNothing.Location = New System.Drawing.Point(14, 75)
        Me.rbPolygonNothing.Name = "rbPolygonNothing"
        Me.rbPolygonNothing.Size = New System.Drawing.Size(204, 18)
        Me.rbPolygonNothing.TabIndex = 1
        Me.rbPolygonNothing.Text = "оставить первоначальный полигон"
        Me.rbPolygonNothing.ThemeName = "Office2010Silver"
        '
        'rbPolygonUpdate
        '
        Me.rbPolygonUpdate.Location = New System.Drawing.Point(14, 51)
        Me.rbPolygonUpdate.Name = "rbPolygonUpdate"
        Me.rbPolygonUpdate.Size = New System.Drawing.Size(207, 18)
        Me.rbPolygonUpdate.TabIndex = 0
        Me.rbPolygonUpdate.Text = "заменить первоначальный полигон"
        Me.rbPolygonUpdate.ThemeName = "Office2010Silver"
        '
        'gbPoint
        '
        Me.gbPoint.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.gbPoint.Controls.Add(Me.rbPointNothing)
        Me.gbPoint.Controls.Add(Me.rbPointUpdate)
        Me.gbPoint.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.gbPoint.HeaderText = "Метод обновления точек"
        Me.gbPoint.Location = New System.Drawing.Point(10, 216)
        Me.gbPoint.Name = "gbPoint"
        Me.gbPoint.Size = New System.Drawing.Size(353, 83)
        Me.gbPoint.TabIndex = 11
        Me.gbPoint.Text = "Метод обновления точек"
        Me.gbPoint.ThemeName = "Office2010Silver"
        '
        'rbPointNothing
        '
        Me.rbPointNothing.Location = New System.Drawing.Point(14, 51)
        Me.rbPointNothing.Name = "rbPointNothing"
        Me.rbPointNothing.Size = New System.Drawing.Size(190, 18)
        Me.rbPointNothing.TabIndex = 1
        Me.rbPointNothing.Text = "оставить первоначальную точку"
        Me.rbPointNothing.ThemeName = "Office2010Silver"
        '
        'rbPointUpdate
        '
        Me.rbPointUpdate.Location = New System.Drawing.Point(14, 27)
        Me.rbPointUpdate.Name = "rbPointUpdate"
        Me.rbPointUpdate.Size = New System.Drawing.Size(192, 18)
        Me.rbPointUpdate.TabIndex = 0
        Me.rbPointUpdate.TabStop = True
        Me.rbPointUpdate.Text = "заменить первоначальную точку"
        Me.rbPointUpdate.ThemeName = "Office2010Silver"
        Me.rbPointUpdate.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'rbCompare
        '
        Me.rbCompare.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.rbCompare.Controls.Add(Me.Label1)
        Me.rbCompare.Controls.Add(Me.seCompareHour)
        Me.rbCompare.Controls.Add(Me.Label2)
        Me.rbCompare.Controls.Add(Me.Label4)
        Me.rbCompare.Controls.Add(Me.seCompareDistance)
        Me.rbCompare.Controls.Add(Me.Label3)
        Me.rbCompare.Controls.Add(Me.rbComparePlace)
        Me.rbCompare.Controls.Add(Me.rbCompareNumber)
        Me.rbCompare.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.rbCompare.HeaderText = "Метод сравнения"
        Me.rbCompare.Location = New System.Drawing.Point(10, 79)
        Me.rbCompare.Name = "rbCompare"
        Me.rbCompare.Size = New System.Drawing.Size(353, 129)
        Me.rbCompare.TabIndex = 10
        Me.rbCompare.Text = "Метод сравнения"
        Me.rbCompare.ThemeName = "Office2010Silver"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(240, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "км"
        '
        'seCompareDistance
        '
        Me.seCompareDistance.DecimalPlaces = 1
        Me.seCompareDistance.Location = New System.Drawing.Point(183, 77)
        Me.seCompareDistance.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.seCompareDistance.Name = "seCompareDistance"
        Me.seCompareDistance.Size = New System.Drawing.Size(51, 20)
        Me.seCompareDistance.TabIndex = 16
        Me.seCompareDistance.TabStop = False
        Me.seCompareDistance.ThemeName = "Office2010Silver"
        Me.seCompareDistance.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(167, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Ограничение радиуса поиска"
        '
        'rbComparePlace
        '
        Me.rbComparePlace.Location = New System.Drawing.Point(14, 51)
        Me.rbComparePlace.Name = "rbComparePlace"
        Me.rbComparePlace.Size = New System.Drawing.Size(129, 18)
        Me.rbComparePlace.TabIndex = 1
        Me.rbComparePlace.Text = "по местоположению"
        Me.rbComparePlace.ThemeName = "Office2010Silver"
        '
        'rbCompareNumber
        '
        Me.rbCompareNumber.Location = New System.Drawing.Point(14, 27)
        Me.rbCompareNumber.Name = "rbCompareNumber"
        Me.rbCompareNumber.Size = New System.Drawing.Size(119, 18)
        Me.rbCompareNumber.TabIndex = 0
        Me.rbCompareNumber.TabStop = True
        Me.rbCompareNumber.Text = "по номеру пожара"
        Me.rbCompareNumber.ThemeName = "Office2010Silver"
        Me.rbCompareNumber.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'rbInfoUpdate
        '
        Me.rbInfoUpdate.Location = New System.Drawing.Point(10, 55)
        Me.rbInfoUpdate.Name = "rbInfoUpdate"
        Me.rbInfoUpdate.Size = New System.Drawing.Size(218, 18)
        Me.rbInfoUpdate.TabIndex = 1
        Me.rbInfoUpdate.Text = "Обновление данных после сравнения"
        Me.rbInfoUpdate.ThemeName = "Office2010Silver"
        '
        'rbInfoAdd
        '
        Me.rbInfoAdd.Location = New System.Drawing.Point(9, 31)
        Me.rbInfoAdd.Name = "rbInfoAdd"
        Me.rbInfoAdd.Size = New System.Drawing.Size(235, 18)
        Me.rbInfoAdd.TabIndex = 0
        Me.rbInfoAdd.TabStop = True
        Me.rbInfoAdd.Text = "Добавление новых данных без проверки"
        Me.rbInfoAdd.ThemeName = "Office2010Silver"
        Me.rbInfoAdd.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'RadGroupBox1
        '
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.Controls.Add(Me.lbLayers)
        Me.RadGroupBox1.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.RadGroupBox1.HeaderText = "Выберите слой с результатами мониторинга"
        Me.RadGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.RadGroupBox1.Name = "RadGroupBox1"
        Me.RadGroupBox1.Size = New System.Drawing.Size(378, 139)
        Me.RadGroupBox1.TabIndex = 12
        Me.RadGroupBox1.Text = "Выберите слой с результатами мониторинга"
        Me.RadGroupBox1.ThemeName = "Office2010Silver"
        '
        'lbLayers
        '
        Me.lbLayers.FormattingEnabled = True
        Me.lbLayers.Location = New System.Drawing.Point(10, 31)
        Me.lbLayers.Name = "lbLayers"
        Me.lbLayers.Size = New System.Drawing.Size(354, 95)
        Me.lbLayers.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(240, 103)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(14, 13)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "ч"
        '
        'seCompareHour
        '
        Me.seCompareHour.DecimalPlaces = 1
        Me.seCompareHour.Increment = New Decimal(New Integer() {6, 0, 0, 0})
        Me.seCompareHour.Location = New System.Drawing.Point(183, 101)
        Me.seCompareHour.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.seCompareHour.Name = "seCompareHour"
        Me.seCompareHour.Size = New System.Drawing.Size(51, 20)
        Me.seCompareHour.TabIndex = 22
        Me.seCompareHour.TabStop = False
        Me.seCompareHour.ThemeName = "Office2010Silver"
        Me.seCompareHour.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 103)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(148, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Ограничение по времени"
        '
        'DialogImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(404, 538)
        Me.Controls.Add(Me.RadGroupBox1)
        Me.Controls.Add(Me.RadGroupBox2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "DialogImport"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Импорт данных в хранилище"
        Me.ThemeName = "Office2010Silver"
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox2.ResumeLayout(False)
        Me.RadGroupBox2.PerformLayout()
        CType(Me.gbPolygon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPolygon.ResumeLayout(False)
        Me.gbPolygon.PerformLayout()
        CType(Me.rbPolygonUnion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbPolygonNothing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbPolygonUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbPoint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPoint.ResumeLayout(False)
        Me.gbPoint.PerformLayout()
        CType(Me.rbPointNothing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbPointUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbCompare, System.ComponentModel.ISupportInitialize).EndInit()
        Me.rbCompare.ResumeLayout(False)
        Me.rbCompare.PerformLayout()
        CType(Me.seCompareDistance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbComparePlace, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbCompareNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbInfoUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbInfoAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        CType(Me.seCompareHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Office2010SilverTheme1 As Telerik.WinControls.Themes.Office2010SilverTheme
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents RadGroupBox2 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents gbPolygon As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents rbPolygonUnion As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rbPolygonNothing As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rbPolygonUpdate As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents gbPoint As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents rbPointNothing As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rbPointUpdate As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rbCompare As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents rbComparePlace As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rbCompareNumber As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rbInfoUpdate As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rbInfoAdd As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents seCompareDistance As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents lbLayers As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents seCompareHour As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
