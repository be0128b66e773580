<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WaitDialog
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMainMsg = New System.Windows.Forms.Label()
        Me.lblSubMsg = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblProgressMsg = New System.Windows.Forms.Label()
        Me.cmdAbort = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblMainMsg
        '
        Me.lblMainMsg.Location = New System.Drawing.Point(12, 9)
        Me.lblMainMsg.Name = "lblMainMsg"
        Me.lblMainMsg.Size = New System.Drawing.Size(360, 18)
        Me.lblMainMsg.TabIndex = 0
        '
        'lblSubMsg
        '
        Me.lblSubMsg.Location = New System.Drawing.Point(12, 30)
        Me.lblSubMsg.Name = "lblSubMsg"
        Me.lblSubMsg.Size = New System.Drawing.Size(360, 18)
        Me.lblSubMsg.TabIndex = 1
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 54)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(360, 20)
        Me.ProgressBar1.TabIndex = 2
        '
        'lblProgressMsg
        '
        Me.lblProgressMsg.Location = New System.Drawing.Point(12, 80)
        Me.lblProgressMsg.Name = "lblProgressMsg"
        Me.lblProgressMsg.Size = New System.Drawing.Size(260, 18)
        Me.lblProgressMsg.TabIndex = 3
        '
        'cmdAbort
        '
        Me.cmdAbort.Location = New System.Drawing.Point(292, 78)
        Me.cmdAbort.Name = "cmdAbort"
        Me.cmdAbort.Size = New System.Drawing.Size(80, 26)
        Me.cmdAbort.TabIndex = 4
        Me.cmdAbort.Text = "中止"
        Me.cmdAbort.UseVisualStyleBackColor = True
        '
        'WaitDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 112)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdAbort)
        Me.Controls.Add(Me.lblProgressMsg)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblSubMsg)
        Me.Controls.Add(Me.lblMainMsg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "WaitDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "処理中"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMainMsg As System.Windows.Forms.Label
    Friend WithEvents lblSubMsg As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblProgressMsg As System.Windows.Forms.Label
    Friend WithEvents cmdAbort As System.Windows.Forms.Button
End Class
