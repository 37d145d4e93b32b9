Imports Telerik.WinControls.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogSource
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogSource))
        Me.Office2010SilverTheme1 = New Telerik.WinControls.Themes.Office2010SilverTheme()
        Me.wizData = New Telerik.WinControls.UI.RadWizard()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.rbNothing = New System.Windows.Forms.RadioButton()
        Me.ckSelect = New Telerik.WinControls.UI.RadCheckBox()
        Me.rbLayer = New System.Windows.Forms.RadioButton()
        Me.rbGraphic = New System.Windows.Forms.RadioButton()
        Me.lbLayers = New Telerik.WinControls.UI.RadListControl()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cbResource = New Telerik.WinControls.UI.RadDropDownList()
        Me.edDescription = New System.Windows.Forms.TextBox()
        Me.buResourceSetup = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pageResource = New Telerik.WinControls.UI.WizardPage()
        Me.pageArea = New Telerik.WinControls.UI.WizardPage()
        CType(Me.wizData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wizData.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.ckSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbLayers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.cbResource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'wizData
        '
        Me.wizData.CompletionPage = Nothing
        Me.wizData.Controls.Add(Me.Panel2)
        Me.wizData.Controls.Add(Me.Panel1)
        Me.wizData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wizData.Location = New System.Drawing.Point(0, 0)
        Me.wizData.Name = "wizData"
        Me.wizData.PageHeaderIcon = CType(resources.GetObject("wizData.PageHeaderIcon"), System.Drawing.Image)
        Me.wizData.Pages.Add(Me.pageResource)
        Me.wizData.Pages.Add(Me.pageArea)
        Me.wizData.Size = New System.Drawing.Size(456, 307)
        Me.wizData.TabIndex = 0
        Me.wizData.Text = "RadWizard1"
        Me.wizData.ThemeName = "Office2010Silver"
        Me.wizData.WelcomePage = Nothing
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.rbNothing)
        Me.Panel2.Controls.Add(Me.ckSelect)
        Me.Panel2.Controls.Add(Me.rbLayer)
        Me.Panel2.Controls.Add(Me.rbGraphic)
        Me.Panel2.Controls.Add(Me.lbLayers)
        Me.Panel2.Location = New System.Drawing.Point(0, 81)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(456, 178)
        Me.Panel2.TabIndex = 1
        '
        'rbNothing
        '
        Me.rbNothing.Location = New System.Drawing.Point(12, 112)
        Me.rbNothing.Name = "rbNothing"
        Me.rbNothing.Size = New System.Drawing.Size(110, 38)
        Me.rbNothing.TabIndex = 12
        Me.rbNothing.Text = "Область не учитывается"
        Me.rbNothing.UseVisualStyleBackColor = True
        '
        'ckSelect
        '
        Me.ckSelect.Location = New System.Drawing.Point(165, 146)
        Me.ckSelect.Name = "ckSelect"
        Me.ckSelect.Size = New System.Drawing.Size(123, 18)
        Me.ckSelect.TabIndex = 11
        Me.ckSelect.Text = "Учитывать выборку"
        Me.ckSelect.ThemeName = "Office2010Silver"
        '
        'rbLayer
        '
        Me.rbLayer.Checked = True
        Me.rbLayer.Location = New System.Drawing.Point(12, 13)
        Me.rbLayer.Name = "rbLayer"
        Me.rbLayer.Size = New System.Drawing.Size(123, 38)
        Me.rbLayer.TabIndex = 9
        Me.rbLayer.TabStop = True
        Me.rbLayer.Text = "Площадные слои с выборкой"
        Me.rbLayer.UseVisualStyleBackColor = True
        '
        'rbGraphic
        '
        Me.rbGraphic.Location = New System.Drawing.Point(12, 57)
        Me.rbGraphic.Name = "rbGraphic"
        Me.rbGraphic.Size = New System.Drawing.Size(110, 49)
        Me.rbGraphic.TabIndex = 8
        Me.rbGraphic.Text = "Выбранный графический элемент"
        Me.rbGraphic.UseVisualStyleBackColor = True
        '
        'lbLayers
        '
        Me.lbLayers.Location = New System.Drawing.Point(165, 13)
        Me.lbLayers.Name = "lbLayers"
        Me.lbLayers.Size = New System.Drawing.Size(279, 127)
        Me.lbLayers.TabIndex = 6
        Me.lbLayers.Text = "RadListControl1"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.cbResource)
        Me.Panel1.Controls.Add(Me.edDescription)
        Me.Panel1.Controls.Add(Me.buResourceSetup)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(0, 81)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(456, 178)
        Me.Panel1.TabIndex = 2
        '
        'cbResource
        '
        Me.cbResource.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbResource.Location = New System.Drawing.Point(15, 39)
        Me.cbResource.Name = "cbResource"
        Me.cbResource.Size = New System.Drawing.Size(404, 20)
        Me.cbResource.TabIndex = 35
        Me.cbResource.Text = "RadDropDownList1"
        Me.cbResource.ThemeName = "Office2010Silver"
        '
        'edDescription
        '
        Me.edDescription.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Italic)
        Me.edDescription.Location = New System.Drawing.Point(15, 65)
        Me.edDescription.Multiline = True
        Me.edDescription.Name = "edDescription"
        Me.edDescription.ReadOnly = True
        Me.edDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.edDescription.Size = New System.Drawing.Size(434, 96)
        Me.edDescription.TabIndex = 8
        '
        'buResourceSetup
        '
        Me.buResourceSetup.Location = New System.Drawing.Point(425, 38)
        Me.buResourceSetup.Name = "buResourceSetup"
        Me.buResourceSetup.Size = New System.Drawing.Size(24, 21)
        Me.buResourceSetup.TabIndex = 7
        Me.buResourceSetup.Text = "..."
        Me.buResourceSetup.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Источник данных"
        '
        'pageResource
        '
        Me.pageResource.ContentArea = Me.Panel1
        Me.pageResource.Header = "Выберите и настройке источник данных"
        Me.pageResource.Name = "pageResource"
        Me.pageResource.Title = "Источник данных"
        Me.pageResource.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'pageArea
        '
        Me.pageArea.ContentArea = Me.Panel2
        Me.pageArea.Header = "Выберите область"
        Me.pageArea.Icon = Nothing
        Me.pageArea.Name = "pageArea"
        Me.pageArea.Title = "Область"
        Me.pageArea.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'DialogSource
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(456, 307)
        Me.Controls.Add(Me.wizData)
        Me.Name = "DialogSource"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Источник данных"
        Me.ThemeName = "Office2010Silver"
        CType(Me.wizData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wizData.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.ckSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbLayers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cbResource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Office2010SilverTheme1 As Telerik.WinControls.Themes.Office2010SilverTheme
    Friend WithEvents wizData As Telerik.WinControls.UI.RadWizard
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pageArea As Telerik.WinControls.UI.WizardPage
    Friend WithEvents lbLayers As Telerik.WinControls.UI.RadListControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pageResource As Telerik.WinControls.UI.WizardPage
    Friend WithEvents buResourceSetup As System.Windows.Forms.Button
    Friend WithEvents edDescription As System.Windows.Forms.TextBox
    Friend WithEvents rbLayer As System.Windows.Forms.RadioButton
    Friend WithEvents rbGraphic As System.Windows.Forms.RadioButton
    Friend WithEvents ckSelect As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rbNothing As System.Windows.Forms.RadioButton
    Friend WithEvents cbResource As RadDropDownList
End Class
