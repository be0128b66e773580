<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDrawing
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
      Me.cmdUpdate = New System.Windows.Forms.Button()
      Me.cmdFileAdd = New System.Windows.Forms.Button()
      Me.DataGridView1 = New System.Windows.Forms.DataGridView()
      Me.cmdDownBottom = New System.Windows.Forms.Button()
      Me.cmdDown1 = New System.Windows.Forms.Button()
      Me.cmdUpTop = New System.Windows.Forms.Button()
      Me.cmdUp1 = New System.Windows.Forms.Button()
      Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
      Me.DataGridView2 = New System.Windows.Forms.DataGridView()
      Me.Label1 = New System.Windows.Forms.Label()
      Me.Label2 = New System.Windows.Forms.Label()
      Me.PictureBox1 = New System.Windows.Forms.PictureBox()
      Me.Label3 = New System.Windows.Forms.Label()
      CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'cmdUpdate
      '
      Me.cmdUpdate.Location = New System.Drawing.Point(376, 20)
      Me.cmdUpdate.Name = "cmdUpdate"
      Me.cmdUpdate.Size = New System.Drawing.Size(99, 29)
      Me.cmdUpdate.TabIndex = 14
      Me.cmdUpdate.Text = "管理ファイル更新"
      Me.cmdUpdate.UseVisualStyleBackColor = True
      Me.cmdUpdate.Visible = False
      '
      'cmdFileAdd
      '
      Me.cmdFileAdd.Location = New System.Drawing.Point(13, 20)
      Me.cmdFileAdd.Name = "cmdFileAdd"
      Me.cmdFileAdd.Size = New System.Drawing.Size(100, 29)
      Me.cmdFileAdd.TabIndex = 13
      Me.cmdFileAdd.Text = "図面ファイル追加"
      Me.cmdFileAdd.UseVisualStyleBackColor = True
      '
      'DataGridView1
      '
      Me.DataGridView1.AllowDrop = True
      Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
      Me.DataGridView1.Location = New System.Drawing.Point(13, 89)
      Me.DataGridView1.Margin = New System.Windows.Forms.Padding(100)
      Me.DataGridView1.Name = "DataGridView1"
      Me.DataGridView1.RowTemplate.Height = 21
      Me.DataGridView1.Size = New System.Drawing.Size(826, 290)
      Me.DataGridView1.TabIndex = 12
      '
      'cmdDownBottom
      '
      Me.cmdDownBottom.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
      Me.cmdDownBottom.Location = New System.Drawing.Point(301, 60)
      Me.cmdDownBottom.Name = "cmdDownBottom"
      Me.cmdDownBottom.Size = New System.Drawing.Size(84, 31)
      Me.cmdDownBottom.TabIndex = 11
      Me.cmdDownBottom.Text = "一番下へ"
      Me.cmdDownBottom.UseVisualStyleBackColor = True
      Me.cmdDownBottom.Visible = False
      '
      'cmdDown1
      '
      Me.cmdDown1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
      Me.cmdDown1.Location = New System.Drawing.Point(271, 19)
      Me.cmdDown1.Name = "cmdDown1"
      Me.cmdDown1.Size = New System.Drawing.Size(84, 31)
      Me.cmdDown1.TabIndex = 10
      Me.cmdDown1.Text = "一つ下へ"
      Me.cmdDown1.UseVisualStyleBackColor = True
      '
      'cmdUpTop
      '
      Me.cmdUpTop.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
      Me.cmdUpTop.Location = New System.Drawing.Point(391, 60)
      Me.cmdUpTop.Name = "cmdUpTop"
      Me.cmdUpTop.Size = New System.Drawing.Size(84, 31)
      Me.cmdUpTop.TabIndex = 9
      Me.cmdUpTop.Text = "一番上へ"
      Me.cmdUpTop.UseVisualStyleBackColor = True
      Me.cmdUpTop.Visible = False
      '
      'cmdUp1
      '
      Me.cmdUp1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
      Me.cmdUp1.Location = New System.Drawing.Point(181, 19)
      Me.cmdUp1.Name = "cmdUp1"
      Me.cmdUp1.Size = New System.Drawing.Size(84, 31)
      Me.cmdUp1.TabIndex = 8
      Me.cmdUp1.Text = "一つ上へ"
      Me.cmdUp1.UseVisualStyleBackColor = True
      '
      'OpenFileDialog1
      '
      Me.OpenFileDialog1.FileName = "OpenFileDialog1"
      '
      'DataGridView2
      '
      Me.DataGridView2.AllowDrop = True
      Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
      Me.DataGridView2.Location = New System.Drawing.Point(13, 437)
      Me.DataGridView2.Margin = New System.Windows.Forms.Padding(100)
      Me.DataGridView2.Name = "DataGridView2"
      Me.DataGridView2.RowTemplate.Height = 21
      Me.DataGridView2.Size = New System.Drawing.Size(497, 189)
      Me.DataGridView2.TabIndex = 15
      '
      'Label1
      '
      Me.Label1.AutoSize = True
      Me.Label1.Location = New System.Drawing.Point(12, 69)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(498, 12)
      Me.Label1.TabIndex = 16
      Me.Label1.Text = "☆図面ファイル(ＳＦＣ形式、ＰＤＦ形式、ＣＡＤソフトのオリジナル形式等)は、上段の一覧に表示されます。"
      '
      'Label2
      '
      Me.Label2.AutoSize = True
      Me.Label2.Location = New System.Drawing.Point(160, 406)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(430, 24)
      Me.Label2.TabIndex = 18
      Me.Label2.Text = "☆図面に添付したラスタファイル(ＴＩＦＦ形式、ＪＰＥＧ形式)は、下段の一覧に表示されます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(ファイル名は、図面ファイルとの整合性を図るため変更されません。)"
      '
      'PictureBox1
      '
      Me.PictureBox1.Image = My.Resources.Resources.image001
      Me.PictureBox1.Location = New System.Drawing.Point(61, 386)
      Me.PictureBox1.Name = "PictureBox1"
      Me.PictureBox1.Size = New System.Drawing.Size(64, 44)
      Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
      Me.PictureBox1.TabIndex = 17
      Me.PictureBox1.TabStop = False
      '
      'Label3
      '
      Me.Label3.Location = New System.Drawing.Point(538, 465)
      Me.Label3.Name = "Label3"
      Me.Label3.Size = New System.Drawing.Size(282, 110)
      Me.Label3.TabIndex = 19
      Me.Label3.Text = "☆スキャンした画面を登録する方法" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　納品データ作成ツールは、画面をＴＩＦＦ形式やＪＰＥＧ形式でスキャンしたデータを図面ファイルとして登録す" &
    "ることが出来ません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　特記仕様書や発注者の指示等により、スキャンした画面を登録する場合には、ＰＤＦ形式等、ＴＩＦＦ形式やＪＰＥＧ形式" &
    "以外の形式で登録してください。"
      '
      'FrmDrawing
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.AutoScroll = True
      Me.ClientSize = New System.Drawing.Size(938, 636)
      Me.ControlBox = False
      Me.Controls.Add(Me.Label3)
      Me.Controls.Add(Me.Label2)
      Me.Controls.Add(Me.PictureBox1)
      Me.Controls.Add(Me.Label1)
      Me.Controls.Add(Me.DataGridView2)
      Me.Controls.Add(Me.cmdUpdate)
      Me.Controls.Add(Me.cmdFileAdd)
      Me.Controls.Add(Me.DataGridView1)
      Me.Controls.Add(Me.cmdDownBottom)
      Me.Controls.Add(Me.cmdDown1)
      Me.Controls.Add(Me.cmdUpTop)
      Me.Controls.Add(Me.cmdUp1)
      Me.Name = "FrmDrawing"
      Me.Text = "図面"
      CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)
      Me.PerformLayout()

    End Sub

    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdFileAdd As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents cmdDownBottom As System.Windows.Forms.Button
    Friend WithEvents cmdDown1 As System.Windows.Forms.Button
    Friend WithEvents cmdUpTop As System.Windows.Forms.Button
    Friend WithEvents cmdUp1 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
  Friend WithEvents Label1 As Label
  Friend WithEvents PictureBox1 As PictureBox
  Friend WithEvents Label2 As Label
  Friend WithEvents Label3 As Label
End Class
