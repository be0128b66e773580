<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOptions
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.lblDefaultFolder = New System.Windows.Forms.Label()
        Me.txtDefaultFolder = New System.Windows.Forms.TextBox()
        Me.cmdEnd = New System.Windows.Forms.Button()
        Me.cmdDefaultFolder = New System.Windows.Forms.Button()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblDefaultFolder
        '
        Me.lblDefaultFolder.AutoSize = True
        Me.lblDefaultFolder.Location = New System.Drawing.Point(16, 24)
        Me.lblDefaultFolder.Name = "lblDefaultFolder"
        Me.lblDefaultFolder.Size = New System.Drawing.Size(98, 12)
        Me.lblDefaultFolder.TabIndex = 0
        Me.lblDefaultFolder.Text = "既定の作業フォルダ"
        '
        'txtDefaultFolder
        '
        Me.txtDefaultFolder.Location = New System.Drawing.Point(18, 39)
        Me.txtDefaultFolder.Name = "txtDefaultFolder"
        Me.txtDefaultFolder.ReadOnly = True
        Me.txtDefaultFolder.Size = New System.Drawing.Size(394, 19)
        Me.txtDefaultFolder.TabIndex = 1
        '
        'cmdEnd
        '
        Me.cmdEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEnd.Location = New System.Drawing.Point(439, 94)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.Size = New System.Drawing.Size(56, 30)
        Me.cmdEnd.TabIndex = 3
        Me.cmdEnd.Text = "閉じる"
        Me.cmdEnd.UseVisualStyleBackColor = True
        '
        'cmdDefaultFolder
        '
        Me.cmdDefaultFolder.Location = New System.Drawing.Point(420, 35)
        Me.cmdDefaultFolder.Name = "cmdDefaultFolder"
        Me.cmdDefaultFolder.Size = New System.Drawing.Size(75, 23)
        Me.cmdDefaultFolder.TabIndex = 4
        Me.cmdDefaultFolder.Text = "参照"
        Me.cmdDefaultFolder.UseVisualStyleBackColor = True
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUpdate.Location = New System.Drawing.Point(377, 94)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(56, 30)
        Me.cmdUpdate.TabIndex = 5
        Me.cmdUpdate.Text = "設定"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'FrmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(507, 136)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.cmdDefaultFolder)
        Me.Controls.Add(Me.cmdEnd)
        Me.Controls.Add(Me.txtDefaultFolder)
        Me.Controls.Add(Me.lblDefaultFolder)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FrmOptions"
        Me.Text = "各種設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblDefaultFolder As System.Windows.Forms.Label
    Friend WithEvents txtDefaultFolder As System.Windows.Forms.TextBox
    Friend WithEvents cmdEnd As System.Windows.Forms.Button
    Friend WithEvents cmdDefaultFolder As System.Windows.Forms.Button
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
End Class
