<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTreeView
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
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.cmdPhotoMODE = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdOTHRS = New System.Windows.Forms.Button
        Me.cmdBRG = New System.Windows.Forms.Button
        Me.cmdSTB = New System.Windows.Forms.Button
        Me.cmdReport_Ori = New System.Windows.Forms.Button
        Me.cmdBED = New System.Windows.Forms.Button
        Me.cmdPhotoXML = New System.Windows.Forms.Button
        Me.cmdDrawingXML = New System.Windows.Forms.Button
        Me.cmdReport = New System.Windows.Forms.Button
        Me.cmdIndexXML = New System.Windows.Forms.Button
        Me.cmdEnd = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdDataOutput = New System.Windows.Forms.Button
        Me.cmdVersion = New System.Windows.Forms.Button
        Me.cmdStart = New System.Windows.Forms.Button
        Me.cmdTrash = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(8, 5)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(151, 537)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.cmdPhotoMODE)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.cmdOTHRS)
        Me.TabPage1.Controls.Add(Me.cmdBRG)
        Me.TabPage1.Controls.Add(Me.cmdSTB)
        Me.TabPage1.Controls.Add(Me.cmdReport_Ori)
        Me.TabPage1.Controls.Add(Me.cmdBED)
        Me.TabPage1.Controls.Add(Me.cmdPhotoXML)
        Me.TabPage1.Controls.Add(Me.cmdDrawingXML)
        Me.TabPage1.Controls.Add(Me.cmdReport)
        Me.TabPage1.Controls.Add(Me.cmdIndexXML)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(143, 511)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "フォルダ一覧"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'cmdPhotoMODE
        '
        Me.cmdPhotoMODE.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdPhotoMODE.Location = New System.Drawing.Point(21, 303)
        Me.cmdPhotoMODE.Name = "cmdPhotoMODE"
        Me.cmdPhotoMODE.Size = New System.Drawing.Size(116, 26)
        Me.cmdPhotoMODE.TabIndex = 26
        Me.cmdPhotoMODE.Text = "削除・並べ替え有効化"
        Me.cmdPhotoMODE.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 332)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 16)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "地質"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 241)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 16)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "写真"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 179)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "図面"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "報告書"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "業務管理"
        '
        'cmdOTHRS
        '
        Me.cmdOTHRS.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdOTHRS.Location = New System.Drawing.Point(7, 478)
        Me.cmdOTHRS.Name = "cmdOTHRS"
        Me.cmdOTHRS.Size = New System.Drawing.Size(130, 30)
        Me.cmdOTHRS.TabIndex = 20
        Me.cmdOTHRS.Text = "その他"
        Me.cmdOTHRS.UseVisualStyleBackColor = True
        '
        'cmdBRG
        '
        Me.cmdBRG.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdBRG.Location = New System.Drawing.Point(7, 396)
        Me.cmdBRG.Name = "cmdBRG"
        Me.cmdBRG.Size = New System.Drawing.Size(130, 40)
        Me.cmdBRG.TabIndex = 18
        Me.cmdBRG.Text = "柱状図ファイル"
        Me.cmdBRG.UseVisualStyleBackColor = True
        '
        'cmdSTB
        '
        Me.cmdSTB.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdSTB.Location = New System.Drawing.Point(7, 437)
        Me.cmdSTB.Name = "cmdSTB"
        Me.cmdSTB.Size = New System.Drawing.Size(130, 40)
        Me.cmdSTB.TabIndex = 19
        Me.cmdSTB.Text = "土質試験結果"
        Me.cmdSTB.UseVisualStyleBackColor = True
        '
        'cmdReport_Ori
        '
        Me.cmdReport_Ori.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdReport_Ori.Location = New System.Drawing.Point(7, 135)
        Me.cmdReport_Ori.Name = "cmdReport_Ori"
        Me.cmdReport_Ori.Size = New System.Drawing.Size(130, 40)
        Me.cmdReport_Ori.TabIndex = 15
        Me.cmdReport_Ori.Text = "報告書" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "元データ"
        Me.cmdReport_Ori.UseVisualStyleBackColor = True
        '
        'cmdBED
        '
        Me.cmdBED.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdBED.Location = New System.Drawing.Point(7, 355)
        Me.cmdBED.Name = "cmdBED"
        Me.cmdBED.Size = New System.Drawing.Size(130, 40)
        Me.cmdBED.TabIndex = 14
        Me.cmdBED.Text = "ボーリング" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "交換用データ"
        Me.cmdBED.UseVisualStyleBackColor = True
        '
        'cmdPhotoXML
        '
        Me.cmdPhotoXML.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdPhotoXML.Location = New System.Drawing.Point(7, 262)
        Me.cmdPhotoXML.Name = "cmdPhotoXML"
        Me.cmdPhotoXML.Size = New System.Drawing.Size(130, 35)
        Me.cmdPhotoXML.TabIndex = 13
        Me.cmdPhotoXML.Text = "写真管理" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.cmdPhotoXML.UseVisualStyleBackColor = True
        '
        'cmdDrawingXML
        '
        Me.cmdDrawingXML.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdDrawingXML.Location = New System.Drawing.Point(7, 200)
        Me.cmdDrawingXML.Name = "cmdDrawingXML"
        Me.cmdDrawingXML.Size = New System.Drawing.Size(130, 35)
        Me.cmdDrawingXML.TabIndex = 12
        Me.cmdDrawingXML.Text = "図面管理" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.cmdDrawingXML.UseVisualStyleBackColor = True
        '
        'cmdReport
        '
        Me.cmdReport.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdReport.Location = New System.Drawing.Point(7, 95)
        Me.cmdReport.Name = "cmdReport"
        Me.cmdReport.Size = New System.Drawing.Size(130, 40)
        Me.cmdReport.TabIndex = 11
        Me.cmdReport.Text = "報告書" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ファイル"
        Me.cmdReport.UseVisualStyleBackColor = True
        '
        'cmdIndexXML
        '
        Me.cmdIndexXML.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdIndexXML.Location = New System.Drawing.Point(7, 30)
        Me.cmdIndexXML.Name = "cmdIndexXML"
        Me.cmdIndexXML.Size = New System.Drawing.Size(130, 40)
        Me.cmdIndexXML.TabIndex = 10
        Me.cmdIndexXML.Text = "業務管理" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "XML"
        Me.cmdIndexXML.UseVisualStyleBackColor = True
        '
        'cmdEnd
        '
        Me.cmdEnd.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdEnd.Location = New System.Drawing.Point(12, 660)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.Size = New System.Drawing.Size(143, 27)
        Me.cmdEnd.TabIndex = 21
        Me.cmdEnd.Text = "終了"
        Me.cmdEnd.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdSave.Location = New System.Drawing.Point(12, 574)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(143, 27)
        Me.cmdSave.TabIndex = 22
        Me.cmdSave.Text = "保存"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdDataOutput
        '
        Me.cmdDataOutput.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdDataOutput.Location = New System.Drawing.Point(12, 545)
        Me.cmdDataOutput.Name = "cmdDataOutput"
        Me.cmdDataOutput.Size = New System.Drawing.Size(143, 27)
        Me.cmdDataOutput.TabIndex = 23
        Me.cmdDataOutput.Text = "データ出力"
        Me.cmdDataOutput.UseVisualStyleBackColor = True
        '
        'cmdVersion
        '
        Me.cmdVersion.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdVersion.Location = New System.Drawing.Point(12, 630)
        Me.cmdVersion.Name = "cmdVersion"
        Me.cmdVersion.Size = New System.Drawing.Size(84, 27)
        Me.cmdVersion.TabIndex = 24
        Me.cmdVersion.Text = "バージョン情報"
        Me.cmdVersion.UseVisualStyleBackColor = True
        '
        'cmdStart
        '
        Me.cmdStart.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdStart.Location = New System.Drawing.Point(12, 602)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(143, 27)
        Me.cmdStart.TabIndex = 25
        Me.cmdStart.Text = "初期画面へ"
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'cmdTrash
        '
        Me.cmdTrash.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdTrash.Location = New System.Drawing.Point(98, 630)
        Me.cmdTrash.Name = "cmdTrash"
        Me.cmdTrash.Size = New System.Drawing.Size(57, 27)
        Me.cmdTrash.TabIndex = 26
        Me.cmdTrash.Text = "ゴミ箱"
        Me.cmdTrash.UseVisualStyleBackColor = True
        '
        'FrmTreeView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(167, 693)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdTrash)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.cmdVersion)
        Me.Controls.Add(Me.cmdDataOutput)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdEnd)
        Me.Controls.Add(Me.TabControl1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmTreeView"
        Me.ShowIcon = False
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents cmdBED As System.Windows.Forms.Button
    Friend WithEvents cmdPhotoXML As System.Windows.Forms.Button
    Friend WithEvents cmdDrawingXML As System.Windows.Forms.Button
    Friend WithEvents cmdReport As System.Windows.Forms.Button
    Friend WithEvents cmdIndexXML As System.Windows.Forms.Button
    Friend WithEvents cmdReport_Ori As System.Windows.Forms.Button
    Friend WithEvents cmdOTHRS As System.Windows.Forms.Button
    Friend WithEvents cmdBRG As System.Windows.Forms.Button
    Friend WithEvents cmdSTB As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdEnd As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdDataOutput As System.Windows.Forms.Button
    Friend WithEvents cmdVersion As System.Windows.Forms.Button
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents cmdTrash As System.Windows.Forms.Button
    Friend WithEvents cmdPhotoMODE As System.Windows.Forms.Button
End Class
