<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogFireStyle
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
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Apply_Button = New System.Windows.Forms.Button()
        Me.RadGroupBox2 = New Telerik.WinControls.UI.RadGroupBox()
        Me.rbLabelTime = New Telerik.WinControls.UI.RadRadioButton()
        Me.rbLabelNo = New Telerik.WinControls.UI.RadRadioButton()
        Me.rbLabelArea = New Telerik.WinControls.UI.RadRadioButton()
        Me.rbLabelDate = New Telerik.WinControls.UI.RadRadioButton()
        Me.gbSymbol = New Telerik.WinControls.UI.RadGroupBox()
        Me.rbSymbolRB = New Telerik.WinControls.UI.RadRadioButton()
        Me.rbSymbolGR = New Telerik.WinControls.UI.RadRadioButton()
        Me.rbSymbolSimple = New Telerik.WinControls.UI.RadRadioButton()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox2.SuspendLayout()
        CType(Me.rbLabelTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbLabelNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbLabelArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbLabelDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbSymbol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSymbol.SuspendLayout()
        CType(Me.rbSymbolRB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbSymbolGR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbSymbolSimple, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 157)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(388, 40)
        Me.Panel1.TabIndex = 7
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 61.08374!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 38.91626!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 79.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Apply_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(111, 6)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(271, 29)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(200, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(62, 23)
        Me.Cancel_Button.TabIndex = 5
        Me.Cancel_Button.Text = "Закрыть"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(120, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(68, 23)
        Me.OK_Button.TabIndex = 4
        Me.OK_Button.Text = "ОК"
        '
        'Apply_Button
        '
        Me.Apply_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Apply_Button.Location = New System.Drawing.Point(19, 3)
        Me.Apply_Button.Name = "Apply_Button"
        Me.Apply_Button.Size = New System.Drawing.Size(79, 23)
        Me.Apply_Button.TabIndex = 0
        Me.Apply_Button.Text = "Применить"
        '
        'RadGroupBox2
        '
        Me.RadGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox2.Controls.Add(Me.rbLabelTime)
        Me.RadGroupBox2.Controls.Add(Me.rbLabelNo)
        Me.RadGroupBox2.Controls.Add(Me.rbLabelArea)
        Me.RadGroupBox2.Controls.Add(Me.rbLabelDate)
        Me.RadGroupBox2.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.RadGroupBox2.HeaderText = "Подпись"
        Me.RadGroupBox2.Location = New System.Drawing.Point(262, 12)
        Me.RadGroupBox2.Name = "RadGroupBox2"
        Me.RadGroupBox2.Size = New System.Drawing.Size(111, 134)
        Me.RadGroupBox2.TabIndex = 15
        Me.RadGroupBox2.Text = "Подпись"
        Me.RadGroupBox2.ThemeName = "Office2010Silver"
        '
        'rbLabelTime
        '
        Me.rbLabelTime.Location = New System.Drawing.Point(11, 76)
        Me.rbLabelTime.Name = "rbLabelTime"
        Me.rbLabelTime.Size = New System.Drawing.Size(65, 18)
        Me.rbLabelTime.TabIndex = 16
        Me.rbLabelTime.Text = "Время, ч"
        Me.rbLabelTime.ThemeName = "Office2010Silver"
        '
        'rbLabelNo
        '
        Me.rbLabelNo.Location = New System.Drawing.Point(11, 27)
        Me.rbLabelNo.Name = "rbLabelNo"
        Me.rbLabelNo.Size = New System.Drawing.Size(85, 18)
        Me.rbLabelNo.TabIndex = 15
        Me.rbLabelNo.TabStop = True
        Me.rbLabelNo.Text = "Без подписи"
        Me.rbLabelNo.ThemeName = "Office2010Silver"
        Me.rbLabelNo.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
        '
        'rbLabelArea
        '
        Me.rbLabelArea.Location = New System.Drawing.Point(11, 100)
        Me.rbLabelArea.Name = "rbLabelArea"
        Me.rbLabelArea.Size = New System.Drawing.Size(68, 18)
        Me.rbLabelArea.TabIndex = 12
        Me.rbLabelArea.Text = "Площадь"
        Me.rbLabelArea.ThemeName = "Office2010Silver"
        '
        'rbLabelDate
        '
        Me.rbLabelDate.Location = New System.Drawing.Point(11, 51)
        Me.rbLabelDate.Name = "rbLabelDate"
        Me.rbLabelDate.Size = New System.Drawing.Size(44, 18)
        Me.rbLabelDate.TabIndex = 11
        Me.rbLabelDate.Text = "Дата"
        Me.rbLabelDate.ThemeName = "Office2010Silver"
        '
        'gbSymbol
        '
        Me.gbSymbol.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.gbSymbol.Controls.Add(Me.PictureBox3)
        Me.gbSymbol.Controls.Add(Me.PictureBox2)
        Me.gbSymbol.Controls.Add(Me.PictureBox1)
        Me.gbSymbol.Controls.Add(Me.rbSymbolRB)
        Me.gbSymbol.Controls.Add(Me.rbSymbolGR)
        Me.gbSymbol.Controls.Add(Me.rbSymbolSimple)
        Me.gbSymbol.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.gbSymbol.HeaderText = "Символизация"
        Me.gbSymbol.Location = New System.Drawing.Point(12, 12)
        Me.gbSymbol.Name = "gbSymbol"
        Me.gbSymbol.Size = New System.Drawing.Size(244, 134)
        Me.gbSymbol.TabIndex = 14
        Me.gbSymbol.Text = "Символизация"
        Me.gbSymbol.ThemeName = "Office2010Silver"
        '
        'rbSymbolRB
        '
        Me.rbSymbolRB.Location = New System.Drawing.Point(162, 27)
        Me.rbSymbolRB.Name = "rbSymbolRB"
        Me.rbSymbolRB.Size = New System.Drawing.Size(72, 18)
        Me.rbSymbolRB.TabIndex = 13
        Me.rbSymbolRB.Text = "Цветная 2"
        Me.rbSymbolRB.ThemeName = "Office2010Silver"
        '
        'rbSymbolGR
        '
        Me.rbSymbolGR.Location = New System.Drawing.Point(79, 27)
        Me.rbSymbolGR.Name = "rbSymbolGR"
        Me.rbSymbolGR.Size = New System.Drawing.Size(72, 18)
        Me.rbSymbolGR.TabIndex = 12
        Me.rbSymbolGR.Text = "Цветная 1"
        Me.rbSymbolGR.ThemeName = "Office2010Silver"
        '
        'rbSymbolSimple
        '
        Me.rbSymbolSimple.Location = New System.Drawing.Point(11, 27)
        Me.rbSymbolSimple.Name = "rbSymbolSimple"
        Me.rbSymbolSimple.Size = New System.Drawing.Size(57, 18)
        Me.rbSymbolSimple.TabIndex = 11
        Me.rbSymbolSimple.TabStop = True
        Me.rbSymbolSimple.Text = "Контур"
        Me.rbSymbolSimple.ThemeName = "Office2010Silver"
        Me.rbSymbolSimple.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.FireStyle3
        Me.PictureBox3.Location = New System.Drawing.Point(169, 51)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(56, 40)
        Me.PictureBox3.TabIndex = 16
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.FireStyle2
        Me.PictureBox2.Location = New System.Drawing.Point(90, 51)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(56, 40)
        Me.PictureBox2.TabIndex = 15
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.FireStyle1
        Me.PictureBox1.Location = New System.Drawing.Point(11, 51)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(56, 40)
        Me.PictureBox1.TabIndex = 14
        Me.PictureBox1.TabStop = False
        '
        'DialogFireStyle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(388, 197)
        Me.Controls.Add(Me.RadGroupBox2)
        Me.Controls.Add(Me.gbSymbol)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "DialogFireStyle"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Оформление слоя"
        Me.ThemeName = "Office2010Silver"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox2.ResumeLayout(False)
        Me.RadGroupBox2.PerformLayout()
        CType(Me.rbLabelTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbLabelNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbLabelArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbLabelDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbSymbol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSymbol.ResumeLayout(False)
        Me.gbSymbol.PerformLayout()
        CType(Me.rbSymbolRB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbSymbolGR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbSymbolSimple, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Office2010SilverTheme1 As Telerik.WinControls.Themes.Office2010SilverTheme
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Apply_Button As System.Windows.Forms.Button
    Friend WithEvents RadGroupBox2 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents rbLabelNo As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rbLabelArea As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rbLabelDate As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents gbSymbol As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents rbSymbolRB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rbSymbolGR As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rbSymbolSimple As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rbLabelTime As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
End Class
