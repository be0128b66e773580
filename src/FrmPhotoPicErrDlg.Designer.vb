<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPhotoPicErrDlg
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        lblConfirm = New System.Windows.Forms.Label()
        cmdEnd = New System.Windows.Forms.Button()
        cmdFileCopy = New System.Windows.Forms.Button()
        cmdDel = New System.Windows.Forms.Button()
        SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        SuspendLayout()
        ' 
        ' lblConfirm
        ' 
        lblConfirm.AutoSize = True
        lblConfirm.Location = New System.Drawing.Point(21, 18)
        lblConfirm.Name = "lblConfirm"
        lblConfirm.Size = New System.Drawing.Size(209, 24)
        lblConfirm.TabIndex = 11
        lblConfirm.Text = "選択したファイルを削除しようとしています。" & vbCrLf & "このファイルを削除してもよろしいでしょうか？"
        ' 
        ' cmdEnd
        ' 
        cmdEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdEnd.Location = New System.Drawing.Point(315, 103)
        cmdEnd.Name = "cmdEnd"
        cmdEnd.Size = New System.Drawing.Size(56, 30)
        cmdEnd.TabIndex = 12
        cmdEnd.Text = "閉じる"
        cmdEnd.UseVisualStyleBackColor = True
        ' 
        ' cmdFileCopy
        ' 
        cmdFileCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdFileCopy.Location = New System.Drawing.Point(35, 61)
        cmdFileCopy.Name = "cmdFileCopy"
        cmdFileCopy.Size = New System.Drawing.Size(178, 30)
        cmdFileCopy.TabIndex = 13
        cmdFileCopy.Text = "このファイルを退避する"
        cmdFileCopy.UseVisualStyleBackColor = True
        ' 
        ' cmdDel
        ' 
        cmdDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdDel.Location = New System.Drawing.Point(248, 61)
        cmdDel.Name = "cmdDel"
        cmdDel.Size = New System.Drawing.Size(102, 30)
        cmdDel.TabIndex = 14
        cmdDel.Text = "削除する"
        cmdDel.UseVisualStyleBackColor = True
        ' 
        ' FrmPhotoPicErrDlg
        ' 
        AutoScaleDimensions = New System.Drawing.SizeF(6F, 12F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ClientSize = New System.Drawing.Size(375, 137)
        ControlBox = False
        Controls.Add(cmdDel)
        Controls.Add(cmdFileCopy)
        Controls.Add(cmdEnd)
        Controls.Add(lblConfirm)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "FrmPhotoPicErrDlg"
        ShowIcon = False
        ShowInTaskbar = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Text = "確認"
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents lblConfirm As System.Windows.Forms.Label
    Friend WithEvents cmdEnd As System.Windows.Forms.Button
    Friend WithEvents cmdFileCopy As System.Windows.Forms.Button
    Friend WithEvents cmdDel As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
End Class
