<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogMeteo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogMeteo))
        Me.Office2010SilverTheme1 = New Telerik.WinControls.Themes.Office2010SilverTheme()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.seHumidity = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.seTemperature = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.seWindDirection = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.seWindSpeed = New Telerik.WinControls.UI.RadSpinEditor()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.dtpDate = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.paArrow = New System.Windows.Forms.Panel()
        Me.buWindDirection = New Telerik.WinControls.UI.RadSplitButton()
        Me.RadMenuItem1 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItem2 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItem3 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItem4 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItem5 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItem6 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItem7 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItem8 = New Telerik.WinControls.UI.RadMenuItem()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.seHumidity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seWindDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seWindSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.buWindDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 139)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(413, 40)
        Me.Panel1.TabIndex = 6
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(283, 6)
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
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(207, 110)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(16, 13)
        Me.Label27.TabIndex = 118
        Me.Label27.Text = "%"
        '
        'seHumidity
        '
        Me.seHumidity.Location = New System.Drawing.Point(134, 107)
        Me.seHumidity.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.seHumidity.Name = "seHumidity"
        Me.seHumidity.Size = New System.Drawing.Size(69, 20)
        Me.seHumidity.TabIndex = 117
        Me.seHumidity.TabStop = False
        Me.seHumidity.ThemeName = "Office2010Silver"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(12, 110)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(65, 13)
        Me.Label28.TabIndex = 116
        Me.Label28.Text = "Влажность"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(207, 85)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(17, 13)
        Me.Label25.TabIndex = 115
        Me.Label25.Text = "'С"
        '
        'seTemperature
        '
        Me.seTemperature.Location = New System.Drawing.Point(134, 82)
        Me.seTemperature.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.seTemperature.Name = "seTemperature"
        Me.seTemperature.Size = New System.Drawing.Size(69, 20)
        Me.seTemperature.TabIndex = 114
        Me.seTemperature.TabStop = False
        Me.seTemperature.ThemeName = "Office2010Silver"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(12, 85)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(75, 13)
        Me.Label26.TabIndex = 113
        Me.Label26.Text = "Температура"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(224, 60)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(19, 13)
        Me.Label23.TabIndex = 112
        Me.Label23.Text = "гр"
        '
        'seWindDirection
        '
        Me.seWindDirection.Location = New System.Drawing.Point(134, 57)
        Me.seWindDirection.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.seWindDirection.Name = "seWindDirection"
        Me.seWindDirection.Size = New System.Drawing.Size(69, 20)
        Me.seWindDirection.TabIndex = 111
        Me.seWindDirection.TabStop = False
        Me.seWindDirection.ThemeName = "Office2010Silver"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(12, 60)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(112, 13)
        Me.Label24.TabIndex = 110
        Me.Label24.Text = "Направление ветра"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(207, 36)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(24, 13)
        Me.Label21.TabIndex = 109
        Me.Label21.Text = "м/с"
        '
        'seWindSpeed
        '
        Me.seWindSpeed.DecimalPlaces = 1
        Me.seWindSpeed.Location = New System.Drawing.Point(134, 33)
        Me.seWindSpeed.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.seWindSpeed.Name = "seWindSpeed"
        Me.seWindSpeed.Size = New System.Drawing.Size(69, 20)
        Me.seWindSpeed.TabIndex = 108
        Me.seWindSpeed.TabStop = False
        Me.seWindSpeed.ThemeName = "Office2010Silver"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(12, 36)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(90, 13)
        Me.Label22.TabIndex = 107
        Me.Label22.Text = "Скорость ветра"
        '
        'dtpDate
        '
        Me.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDate.Location = New System.Drawing.Point(134, 7)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(126, 20)
        Me.dtpDate.TabIndex = 119
        Me.dtpDate.TabStop = False
        Me.dtpDate.Text = "08.04.2014 13:28"
        Me.dtpDate.ThemeName = "Office2010Silver"
        Me.dtpDate.Value = New Date(2014, 4, 8, 13, 28, 14, 456)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 120
        Me.Label1.Text = "Дата/время"
        '
        'paArrow
        '
        Me.paArrow.BackColor = System.Drawing.Color.Transparent
        Me.paArrow.ForeColor = System.Drawing.Color.Transparent
        Me.paArrow.Location = New System.Drawing.Point(314, 38)
        Me.paArrow.Name = "paArrow"
        Me.paArrow.Size = New System.Drawing.Size(52, 52)
        Me.paArrow.TabIndex = 126
        '
        'buWindDirection
        '
        Me.buWindDirection.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItem1, Me.RadMenuItem2, Me.RadMenuItem3, Me.RadMenuItem4, Me.RadMenuItem5, Me.RadMenuItem6, Me.RadMenuItem7, Me.RadMenuItem8})
        Me.buWindDirection.Location = New System.Drawing.Point(202, 56)
        Me.buWindDirection.Name = "buWindDirection"
        Me.buWindDirection.Size = New System.Drawing.Size(16, 24)
        Me.buWindDirection.TabIndex = 128
        Me.buWindDirection.ThemeName = "Office2010Silver"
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
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(98, 97)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(30, 30)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 127
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(280, 7)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(123, 120)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox4.TabIndex = 124
        Me.PictureBox4.TabStop = False
        '
        'DialogMeteo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(413, 179)
        Me.Controls.Add(Me.seWindDirection)
        Me.Controls.Add(Me.buWindDirection)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.paArrow)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dtpDate)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.seHumidity)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.seTemperature)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.seWindSpeed)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "DialogMeteo"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Метеопараметры"
        Me.ThemeName = "Office2010Silver"
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.seHumidity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seWindDirection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seWindSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.buWindDirection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Office2010SilverTheme1 As Telerik.WinControls.Themes.Office2010SilverTheme
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents seHumidity As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents seTemperature As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents seWindDirection As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents seWindSpeed As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents dtpDate As Telerik.WinControls.UI.RadDateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents paArrow As System.Windows.Forms.Panel
    Friend WithEvents buWindDirection As Telerik.WinControls.UI.RadSplitButton
    Friend WithEvents RadMenuItem1 As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItem2 As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItem3 As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItem4 As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItem5 As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItem6 As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItem7 As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItem8 As Telerik.WinControls.UI.RadMenuItem
End Class
