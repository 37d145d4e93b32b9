<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogFIRMS
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Office2010SilverTheme1 = New Telerik.WinControls.Themes.Office2010SilverTheme()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.gbArea = New Telerik.WinControls.UI.RadGroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.seDistanceBuffer = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.seDistanceUnion = New Telerik.WinControls.UI.RadSpinEditor()
        Me.ckAreaAdd = New Telerik.WinControls.UI.RadCheckBox()
        Me.gbPeriod = New Telerik.WinControls.UI.RadGroupBox()
        Me.buSourceSetup = New Telerik.WinControls.UI.RadButton()
        Me.rbPeriodWeek = New Telerik.WinControls.UI.RadRadioButton()
        Me.rbPeriodDay = New Telerik.WinControls.UI.RadRadioButton()
        Me.ckUnionDate = New Telerik.WinControls.UI.RadCheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.sePointCount = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.gbArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbArea.SuspendLayout()
        CType(Me.seDistanceBuffer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seDistanceUnion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckAreaAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPeriod.SuspendLayout()
        CType(Me.buSourceSetup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbPeriodWeek, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbPeriodDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckUnionDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sePointCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 267)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(337, 40)
        Me.Panel1.TabIndex = 4
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(207, 6)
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
        'gbArea
        '
        Me.gbArea.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.gbArea.Controls.Add(Me.Label5)
        Me.gbArea.Controls.Add(Me.sePointCount)
        Me.gbArea.Controls.Add(Me.ckUnionDate)
        Me.gbArea.Controls.Add(Me.Label3)
        Me.gbArea.Controls.Add(Me.Label4)
        Me.gbArea.Controls.Add(Me.seDistanceBuffer)
        Me.gbArea.Controls.Add(Me.Label2)
        Me.gbArea.Controls.Add(Me.Label1)
        Me.gbArea.Controls.Add(Me.seDistanceUnion)
        Me.gbArea.Controls.Add(Me.ckAreaAdd)
        Me.gbArea.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.gbArea.HeaderText = "Площадной слой"
        Me.gbArea.Location = New System.Drawing.Point(12, 79)
        Me.gbArea.Name = "gbArea"
        Me.gbArea.Size = New System.Drawing.Size(313, 175)
        Me.gbArea.TabIndex = 11
        Me.gbArea.Text = "Площадной слой"
        Me.gbArea.ThemeName = "Office2010Silver"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(275, 146)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(15, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "м"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 146)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(124, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Буферное расстояние"
        '
        'seDistanceBuffer
        '
        Me.seDistanceBuffer.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.seDistanceBuffer.Location = New System.Drawing.Point(210, 142)
        Me.seDistanceBuffer.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.seDistanceBuffer.Name = "seDistanceBuffer"
        Me.seDistanceBuffer.Size = New System.Drawing.Size(59, 20)
        Me.seDistanceBuffer.TabIndex = 14
        Me.seDistanceBuffer.TabStop = False
        Me.seDistanceBuffer.ThemeName = "Office2010Silver"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(275, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(15, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "м"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 120)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(198, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Расстояние для объединения точек"
        '
        'seDistanceUnion
        '
        Me.seDistanceUnion.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.seDistanceUnion.Location = New System.Drawing.Point(210, 116)
        Me.seDistanceUnion.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.seDistanceUnion.Name = "seDistanceUnion"
        Me.seDistanceUnion.Size = New System.Drawing.Size(59, 20)
        Me.seDistanceUnion.TabIndex = 11
        Me.seDistanceUnion.TabStop = False
        Me.seDistanceUnion.ThemeName = "Office2010Silver"
        '
        'ckAreaAdd
        '
        Me.ckAreaAdd.Location = New System.Drawing.Point(11, 31)
        Me.ckAreaAdd.Name = "ckAreaAdd"
        Me.ckAreaAdd.Size = New System.Drawing.Size(244, 18)
        Me.ckAreaAdd.TabIndex = 7
        Me.ckAreaAdd.Text = "Создать дополнительный площадной слой"
        Me.ckAreaAdd.ThemeName = "Office2010Silver"
        '
        'gbPeriod
        '
        Me.gbPeriod.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.gbPeriod.Controls.Add(Me.buSourceSetup)
        Me.gbPeriod.Controls.Add(Me.rbPeriodWeek)
        Me.gbPeriod.Controls.Add(Me.rbPeriodDay)
        Me.gbPeriod.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.gbPeriod.HeaderText = "Период мониторинга"
        Me.gbPeriod.Location = New System.Drawing.Point(12, 12)
        Me.gbPeriod.Name = "gbPeriod"
        Me.gbPeriod.Size = New System.Drawing.Size(313, 61)
        Me.gbPeriod.TabIndex = 12
        Me.gbPeriod.Text = "Период мониторинга"
        Me.gbPeriod.ThemeName = "Office2010Silver"
        '
        'buSourceSetup
        '
        Me.buSourceSetup.Location = New System.Drawing.Point(148, 28)
        Me.buSourceSetup.Name = "buSourceSetup"
        Me.buSourceSetup.Size = New System.Drawing.Size(152, 24)
        Me.buSourceSetup.TabIndex = 11
        Me.buSourceSetup.Text = "Настройки загрузки данных"
        Me.buSourceSetup.ThemeName = "Office2010Silver"
        '
        'rbPeriodWeek
        '
        Me.rbPeriodWeek.Location = New System.Drawing.Point(73, 32)
        Me.rbPeriodWeek.Name = "rbPeriodWeek"
        Me.rbPeriodWeek.Size = New System.Drawing.Size(58, 18)
        Me.rbPeriodWeek.TabIndex = 10
        Me.rbPeriodWeek.Text = "Неделя"
        Me.rbPeriodWeek.ThemeName = "Office2010Silver"
        '
        'rbPeriodDay
        '
        Me.rbPeriodDay.Location = New System.Drawing.Point(8, 32)
        Me.rbPeriodDay.Name = "rbPeriodDay"
        Me.rbPeriodDay.Size = New System.Drawing.Size(50, 18)
        Me.rbPeriodDay.TabIndex = 9
        Me.rbPeriodDay.TabStop = True
        Me.rbPeriodDay.Text = "Сутки"
        Me.rbPeriodDay.ThemeName = "Office2010Silver"
        Me.rbPeriodDay.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'ckUnionDate
        '
        Me.ckUnionDate.Location = New System.Drawing.Point(11, 59)
        Me.ckUnionDate.Name = "ckUnionDate"
        Me.ckUnionDate.Size = New System.Drawing.Size(200, 18)
        Me.ckUnionDate.TabIndex = 17
        Me.ckUnionDate.Text = "При объединении учитывать даты"
        Me.ckUnionDate.ThemeName = "Office2010Silver"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 82)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(198, 29)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Минимальное количество точек для объединения"
        '
        'sePointCount
        '
        Me.sePointCount.Location = New System.Drawing.Point(210, 89)
        Me.sePointCount.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.sePointCount.Name = "sePointCount"
        Me.sePointCount.Size = New System.Drawing.Size(59, 20)
        Me.sePointCount.TabIndex = 18
        Me.sePointCount.TabStop = False
        Me.sePointCount.ThemeName = "Office2010Silver"
        Me.sePointCount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'DialogFIRMS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(337, 307)
        Me.Controls.Add(Me.gbPeriod)
        Me.Controls.Add(Me.gbArea)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "DialogFIRMS"
        Me.RootElement.ApplyShapeToControl = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Настройки источника данных"
        Me.ThemeName = "Office2010Silver"
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.gbArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbArea.ResumeLayout(False)
        Me.gbArea.PerformLayout()
        CType(Me.seDistanceBuffer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seDistanceUnion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckAreaAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPeriod.ResumeLayout(False)
        Me.gbPeriod.PerformLayout()
        CType(Me.buSourceSetup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbPeriodWeek, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbPeriodDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckUnionDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sePointCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Office2010SilverTheme1 As Telerik.WinControls.Themes.Office2010SilverTheme
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents gbArea As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents seDistanceBuffer As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents seDistanceUnion As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents ckAreaAdd As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents gbPeriod As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents rbPeriodWeek As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rbPeriodDay As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents buSourceSetup As Telerik.WinControls.UI.RadButton
    Friend WithEvents ckUnionDate As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents sePointCount As Telerik.WinControls.UI.RadSpinEditor
End Class
