<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmOutputSelect
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOutput = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optDiscDivide = New System.Windows.Forms.RadioButton()
        Me.optDataCheck = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCDTotal = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCDprint = New System.Windows.Forms.TextBox()
        Me.lblCDNumber = New System.Windows.Forms.Label()
        Me.txtVirusDate = New System.Windows.Forms.TextBox()
        Me.lblVirusDate = New System.Windows.Forms.Label()
        Me.txtVirusSoft = New System.Windows.Forms.TextBox()
        Me.lblVirusSoft = New System.Windows.Forms.Label()
        Me.optNouhin = New System.Windows.Forms.RadioButton()
        Me.optCDLabel = New System.Windows.Forms.RadioButton()
        Me.optFolder = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(473, 387)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "閉じる"
        Me.cmdCancel.UseVisualStyleBackColor = true
        '
        'cmdOutput
        '
        Me.cmdOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdOutput.Location = New System.Drawing.Point(390, 387)
        Me.cmdOutput.Name = "cmdOutput"
        Me.cmdOutput.Size = New System.Drawing.Size(73, 25)
        Me.cmdOutput.TabIndex = 5
        Me.cmdOutput.Text = "出力"
        Me.cmdOutput.UseVisualStyleBackColor = true
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optDiscDivide)
        Me.GroupBox1.Controls.Add(Me.optDataCheck)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.optNouhin)
        Me.GroupBox1.Controls.Add(Me.optCDLabel)
        Me.GroupBox1.Controls.Add(Me.optFolder)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(518, 354)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "出力項目を選択してください"
        '
        'optDiscDivide
        '
        Me.optDiscDivide.AutoSize = true
        Me.optDiscDivide.Location = New System.Drawing.Point(20, 97)
        Me.optDiscDivide.Name = "optDiscDivide"
        Me.optDiscDivide.Size = New System.Drawing.Size(169, 16)
        Me.optDiscDivide.TabIndex = 5
        Me.optDiscDivide.Text = "データ分割出力（CD/DVD用）"
        Me.optDiscDivide.UseVisualStyleBackColor = true
        '
        'optDataCheck
        '
        Me.optDataCheck.AutoSize = true
        Me.optDataCheck.Checked = true
        Me.optDataCheck.Location = New System.Drawing.Point(19, 30)
        Me.optDataCheck.Name = "optDataCheck"
        Me.optDataCheck.Size = New System.Drawing.Size(82, 16)
        Me.optDataCheck.TabIndex = 4
        Me.optDataCheck.TabStop = true
        Me.optDataCheck.Text = "データチェック"
        Me.optDataCheck.UseVisualStyleBackColor = true
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtCDTotal)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtCDprint)
        Me.GroupBox2.Controls.Add(Me.lblCDNumber)
        Me.GroupBox2.Controls.Add(Me.txtVirusDate)
        Me.GroupBox2.Controls.Add(Me.lblVirusDate)
        Me.GroupBox2.Controls.Add(Me.txtVirusSoft)
        Me.GroupBox2.Controls.Add(Me.lblVirusSoft)
        Me.GroupBox2.Location = New System.Drawing.Point(20, 202)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(473, 128)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = false
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(286, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 12)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "枚"
        '
        'txtCDTotal
        '
        Me.txtCDTotal.Location = New System.Drawing.Point(223, 89)
        Me.txtCDTotal.MaxLength = 4
        Me.txtCDTotal.Name = "txtCDTotal"
        Me.txtCDTotal.Size = New System.Drawing.Size(57, 19)
        Me.txtCDTotal.TabIndex = 7
        Me.txtCDTotal.Text = "1"
        Me.txtCDTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(200, 92)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 12)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "／"
        '
        'txtCDprint
        '
        Me.txtCDprint.Location = New System.Drawing.Point(137, 89)
        Me.txtCDprint.MaxLength = 4
        Me.txtCDprint.Name = "txtCDprint"
        Me.txtCDprint.Size = New System.Drawing.Size(57, 19)
        Me.txtCDprint.TabIndex = 5
        Me.txtCDprint.Text = "1"
        Me.txtCDprint.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCDNumber
        '
        Me.lblCDNumber.AutoSize = true
        Me.lblCDNumber.Location = New System.Drawing.Point(15, 92)
        Me.lblCDNumber.Name = "lblCDNumber"
        Me.lblCDNumber.Size = New System.Drawing.Size(47, 12)
        Me.lblCDNumber.TabIndex = 4
        Me.lblCDNumber.Text = "ＣＤ枚数"
        '
        'txtVirusDate
        '
        Me.txtVirusDate.Location = New System.Drawing.Point(137, 57)
        Me.txtVirusDate.MaxLength = 20
        Me.txtVirusDate.Name = "txtVirusDate"
        Me.txtVirusDate.Size = New System.Drawing.Size(159, 19)
        Me.txtVirusDate.TabIndex = 3
        '
        'lblVirusDate
        '
        Me.lblVirusDate.AutoSize = true
        Me.lblVirusDate.Location = New System.Drawing.Point(15, 60)
        Me.lblVirusDate.Name = "lblVirusDate"
        Me.lblVirusDate.Size = New System.Drawing.Size(66, 12)
        Me.lblVirusDate.TabIndex = 2
        Me.lblVirusDate.Text = "ウイルス定義"
        '
        'txtVirusSoft
        '
        Me.txtVirusSoft.Location = New System.Drawing.Point(137, 23)
        Me.txtVirusSoft.MaxLength = 50
        Me.txtVirusSoft.Name = "txtVirusSoft"
        Me.txtVirusSoft.Size = New System.Drawing.Size(318, 19)
        Me.txtVirusSoft.TabIndex = 1
        '
        'lblVirusSoft
        '
        Me.lblVirusSoft.AutoSize = true
        Me.lblVirusSoft.Location = New System.Drawing.Point(15, 26)
        Me.lblVirusSoft.Name = "lblVirusSoft"
        Me.lblVirusSoft.Size = New System.Drawing.Size(103, 12)
        Me.lblVirusSoft.TabIndex = 0
        Me.lblVirusSoft.Text = "ウイルス対策ソフト名"
        '
        'optNouhin
        '
        Me.optNouhin.AutoSize = true
        Me.optNouhin.Location = New System.Drawing.Point(20, 167)
        Me.optNouhin.Name = "optNouhin"
        Me.optNouhin.Size = New System.Drawing.Size(131, 16)
        Me.optNouhin.TabIndex = 2
        Me.optNouhin.Text = "電子媒体納品書出力"
        Me.optNouhin.UseVisualStyleBackColor = true
        '
        'optCDLabel
        '
        Me.optCDLabel.AutoSize = true
        Me.optCDLabel.Location = New System.Drawing.Point(20, 133)
        Me.optCDLabel.Name = "optCDLabel"
        Me.optCDLabel.Size = New System.Drawing.Size(91, 16)
        Me.optCDLabel.TabIndex = 1
        Me.optCDLabel.Text = "CDラベル作成"
        Me.optCDLabel.UseVisualStyleBackColor = true
        '
        'optFolder
        '
        Me.optFolder.AutoSize = true
        Me.optFolder.Location = New System.Drawing.Point(19, 61)
        Me.optFolder.Name = "optFolder"
        Me.optFolder.Size = New System.Drawing.Size(99, 16)
        Me.optFolder.TabIndex = 0
        Me.optFolder.Text = "データ一括出力"
        Me.optFolder.UseVisualStyleBackColor = true
        '
        'FrmOutputSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 12!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(558, 424)
        Me.ControlBox = false
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOutput)
        Me.Name = "FrmOutputSelect"
        Me.ShowInTaskbar = false
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "データ出力"
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.GroupBox2.ResumeLayout(false)
        Me.GroupBox2.PerformLayout
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents cmdCancel As Button
    Friend WithEvents cmdOutput As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents optCDLabel As RadioButton
    Friend WithEvents optFolder As RadioButton
    Friend WithEvents optNouhin As RadioButton
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtVirusSoft As TextBox
    Friend WithEvents lblVirusSoft As Label
    Friend WithEvents txtVirusDate As TextBox
    Friend WithEvents lblVirusDate As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtCDprint As TextBox
    Friend WithEvents lblCDNumber As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtCDTotal As TextBox
    Friend WithEvents optDiscDivide As RadioButton
    Friend WithEvents optDataCheck As RadioButton
End Class
