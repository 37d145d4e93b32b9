<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class winProcess
    Inherits System.Windows.Forms.Form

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
        Me.laStatus = New System.Windows.Forms.Label()
        Me.pbStatus = New Telerik.WinControls.UI.RadProgressBar()
        Me.Office2010SilverTheme1 = New Telerik.WinControls.Themes.Office2010SilverTheme()
        Me.buCancel = New Telerik.WinControls.UI.RadButton()
        CType(Me.pbStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.buCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'laStatus
        '
        Me.laStatus.Location = New System.Drawing.Point(12, 9)
        Me.laStatus.Name = "laStatus"
        Me.laStatus.Size = New System.Drawing.Size(414, 23)
        Me.laStatus.TabIndex = 1
        Me.laStatus.Text = " "
        Me.laStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbStatus
        '
        Me.pbStatus.Location = New System.Drawing.Point(15, 35)
        Me.pbStatus.Name = "pbStatus"
        Me.pbStatus.Size = New System.Drawing.Size(500, 15)
        Me.pbStatus.TabIndex = 2
        Me.pbStatus.Text = " "
        Me.pbStatus.ThemeName = "Office2010Silver"
        '
        'buCancel
        '
        Me.buCancel.Location = New System.Drawing.Point(432, 8)
        Me.buCancel.Name = "buCancel"
        Me.buCancel.Size = New System.Drawing.Size(83, 24)
        Me.buCancel.TabIndex = 3
        Me.buCancel.Text = "Прервать"
        Me.buCancel.ThemeName = "Office2010Silver"
        '
        'winProcess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(527, 57)
        Me.Controls.Add(Me.buCancel)
        Me.Controls.Add(Me.pbStatus)
        Me.Controls.Add(Me.laStatus)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "winProcess"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Процесс обработки"
        CType(Me.pbStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.buCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents laStatus As System.Windows.Forms.Label
    Friend WithEvents pbStatus As Telerik.WinControls.UI.RadProgressBar
    Friend WithEvents Office2010SilverTheme1 As Telerik.WinControls.Themes.Office2010SilverTheme
    Friend WithEvents buCancel As Telerik.WinControls.UI.RadButton
End Class
