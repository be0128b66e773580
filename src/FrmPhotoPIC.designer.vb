<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPhotoPIC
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cmdExcelOut = New System.Windows.Forms.Button()
        Me.cmdSelClear = New System.Windows.Forms.Button()
        Me.cmdSelAll = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdPreview = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.CmdSelectToDaihyo = New System.Windows.Forms.Button()
        Me.CmdResetAllDaihyo = New System.Windows.Forms.Button()
        Me.cmdSelectAllDaihyo = New System.Windows.Forms.Button()
        Me.cmdImportPic = New System.Windows.Forms.Button()
        Me.cmdSortOrder = New System.Windows.Forms.Button()
        Me.cmdSort = New System.Windows.Forms.Button()
        Me.cmdTreeUpdate = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TreeView = New System.Windows.Forms.TreeView()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.cmdDaihyo = New System.Windows.Forms.Button()
        Me.cmdResetAll = New System.Windows.Forms.Button()
        Me.cmdSelectAll = New System.Windows.Forms.Button()
        Me.cmdDel = New System.Windows.Forms.Button()
        Me.cmdShow = New System.Windows.Forms.Button()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.cmdFileAdd = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.PicSub = New System.Windows.Forms.PictureBox()
        Me.cmdCloseSanko = New System.Windows.Forms.Button()
        Me.cmdFileAdd_Sanko = New System.Windows.Forms.Button()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.PicSub, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(673, 693)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(65, 33)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = ">>アルバム表示へ"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'cmdExcelOut
        '
        Me.cmdExcelOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExcelOut.Location = New System.Drawing.Point(393, 701)
        Me.cmdExcelOut.Name = "cmdExcelOut"
        Me.cmdExcelOut.Size = New System.Drawing.Size(72, 25)
        Me.cmdExcelOut.TabIndex = 4
        Me.cmdExcelOut.Text = "リスト出力"
        Me.cmdExcelOut.UseVisualStyleBackColor = True
        '
        'cmdSelClear
        '
        Me.cmdSelClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSelClear.Location = New System.Drawing.Point(189, 699)
        Me.cmdSelClear.Name = "cmdSelClear"
        Me.cmdSelClear.Size = New System.Drawing.Size(75, 25)
        Me.cmdSelClear.TabIndex = 5
        Me.cmdSelClear.Text = "選択クリア"
        Me.cmdSelClear.UseVisualStyleBackColor = True
        '
        'cmdSelAll
        '
        Me.cmdSelAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSelAll.Location = New System.Drawing.Point(108, 699)
        Me.cmdSelAll.Name = "cmdSelAll"
        Me.cmdSelAll.Size = New System.Drawing.Size(75, 25)
        Me.cmdSelAll.TabIndex = 6
        Me.cmdSelAll.Text = "全て選択"
        Me.cmdSelAll.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Location = New System.Drawing.Point(751, 694)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(49, 30)
        Me.cmdClose.TabIndex = 15
        Me.cmdClose.Text = "閉じる"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdPreview
        '
        Me.cmdPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPreview.Location = New System.Drawing.Point(296, 701)
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.Size = New System.Drawing.Size(91, 25)
        Me.cmdPreview.TabIndex = 3
        Me.cmdPreview.Text = "印刷プレビュー"
        Me.cmdPreview.UseVisualStyleBackColor = True
        Me.cmdPreview.Visible = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(608, 693)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(59, 33)
        Me.Button2.TabIndex = 16
        Me.Button2.Text = ">>比較表示へ"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Location = New System.Drawing.Point(543, 693)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(59, 33)
        Me.Button3.TabIndex = 17
        Me.Button3.Text = ">>拡大表示へ"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(812, 736)
        Me.TabControl1.TabIndex = 18
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.CmdSelectToDaihyo)
        Me.TabPage1.Controls.Add(Me.CmdResetAllDaihyo)
        Me.TabPage1.Controls.Add(Me.cmdSelectAllDaihyo)
        Me.TabPage1.Controls.Add(Me.cmdImportPic)
        Me.TabPage1.Controls.Add(Me.cmdSortOrder)
        Me.TabPage1.Controls.Add(Me.cmdSort)
        Me.TabPage1.Controls.Add(Me.cmdTreeUpdate)
        Me.TabPage1.Controls.Add(Me.SplitContainer1)
        Me.TabPage1.Controls.Add(Me.cmdDaihyo)
        Me.TabPage1.Controls.Add(Me.cmdResetAll)
        Me.TabPage1.Controls.Add(Me.cmdSelectAll)
        Me.TabPage1.Controls.Add(Me.cmdDel)
        Me.TabPage1.Controls.Add(Me.cmdShow)
        Me.TabPage1.Controls.Add(Me.cmdUpdate)
        Me.TabPage1.Controls.Add(Me.cmdFileAdd)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(804, 710)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "写真管理ファイル"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'CmdSelectToDaihyo
        '
        Me.CmdSelectToDaihyo.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdSelectToDaihyo.Location = New System.Drawing.Point(684, 80)
        Me.CmdSelectToDaihyo.Name = "CmdSelectToDaihyo"
        Me.CmdSelectToDaihyo.Size = New System.Drawing.Size(112, 25)
        Me.CmdSelectToDaihyo.TabIndex = 34
        Me.CmdSelectToDaihyo.Text = "選択写真チェック"
        Me.CmdSelectToDaihyo.UseVisualStyleBackColor = True
        '
        'CmdResetAllDaihyo
        '
        Me.CmdResetAllDaihyo.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdResetAllDaihyo.Location = New System.Drawing.Point(684, 43)
        Me.CmdResetAllDaihyo.Name = "CmdResetAllDaihyo"
        Me.CmdResetAllDaihyo.Size = New System.Drawing.Size(112, 31)
        Me.CmdResetAllDaihyo.TabIndex = 33
        Me.CmdResetAllDaihyo.Text = "代表写真全解除"
        Me.CmdResetAllDaihyo.UseVisualStyleBackColor = True
        '
        'cmdSelectAllDaihyo
        '
        Me.cmdSelectAllDaihyo.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdSelectAllDaihyo.Location = New System.Drawing.Point(684, 6)
        Me.cmdSelectAllDaihyo.Name = "cmdSelectAllDaihyo"
        Me.cmdSelectAllDaihyo.Size = New System.Drawing.Size(112, 31)
        Me.cmdSelectAllDaihyo.TabIndex = 32
        Me.cmdSelectAllDaihyo.Text = "代表写真全選択"
        Me.cmdSelectAllDaihyo.UseVisualStyleBackColor = True
        '
        'cmdImportPic
        '
        Me.cmdImportPic.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdImportPic.Location = New System.Drawing.Point(591, 43)
        Me.cmdImportPic.Name = "cmdImportPic"
        Me.cmdImportPic.Size = New System.Drawing.Size(84, 62)
        Me.cmdImportPic.TabIndex = 31
        Me.cmdImportPic.Text = "写 真" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "取 込"
        Me.cmdImportPic.UseVisualStyleBackColor = True
        '
        'cmdSortOrder
        '
        Me.cmdSortOrder.Enabled = False
        Me.cmdSortOrder.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdSortOrder.Location = New System.Drawing.Point(498, 43)
        Me.cmdSortOrder.Name = "cmdSortOrder"
        Me.cmdSortOrder.Size = New System.Drawing.Size(84, 62)
        Me.cmdSortOrder.TabIndex = 30
        Me.cmdSortOrder.Text = "項目毎の" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "並べ替え"
        Me.cmdSortOrder.UseVisualStyleBackColor = True
        '
        'cmdSort
        '
        Me.cmdSort.Enabled = False
        Me.cmdSort.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdSort.Location = New System.Drawing.Point(176, 43)
        Me.cmdSort.Name = "cmdSort"
        Me.cmdSort.Size = New System.Drawing.Size(84, 62)
        Me.cmdSort.TabIndex = 29
        Me.cmdSort.Text = "並べ替え"
        Me.cmdSort.UseVisualStyleBackColor = True
        '
        'cmdTreeUpdate
        '
        Me.cmdTreeUpdate.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdTreeUpdate.Location = New System.Drawing.Point(6, 73)
        Me.cmdTreeUpdate.Name = "cmdTreeUpdate"
        Me.cmdTreeUpdate.Size = New System.Drawing.Size(82, 29)
        Me.cmdTreeUpdate.TabIndex = 24
        Me.cmdTreeUpdate.Text = "ツリー更新"
        Me.cmdTreeUpdate.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 125)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TreeView)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridView1)
        Me.SplitContainer1.Size = New System.Drawing.Size(798, 582)
        Me.SplitContainer1.SplitterDistance = 181
        Me.SplitContainer1.TabIndex = 28
        '
        'TreeView
        '
        Me.TreeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView.Location = New System.Drawing.Point(0, 0)
        Me.TreeView.Name = "TreeView"
        Me.TreeView.Size = New System.Drawing.Size(179, 580)
        Me.TreeView.TabIndex = 11
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowDrop = True
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(100)
        Me.DataGridView1.Name = "DataGridView1"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(611, 580)
        Me.DataGridView1.TabIndex = 6
        '
        'cmdDaihyo
        '
        Me.cmdDaihyo.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdDaihyo.Location = New System.Drawing.Point(275, 80)
        Me.cmdDaihyo.Name = "cmdDaihyo"
        Me.cmdDaihyo.Size = New System.Drawing.Size(84, 25)
        Me.cmdDaihyo.TabIndex = 27
        Me.cmdDaihyo.Text = "代表写真のみ"
        Me.cmdDaihyo.UseVisualStyleBackColor = True
        '
        'cmdResetAll
        '
        Me.cmdResetAll.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdResetAll.Location = New System.Drawing.Point(275, 43)
        Me.cmdResetAll.Name = "cmdResetAll"
        Me.cmdResetAll.Size = New System.Drawing.Size(84, 31)
        Me.cmdResetAll.TabIndex = 26
        Me.cmdResetAll.Text = "全解除"
        Me.cmdResetAll.UseVisualStyleBackColor = True
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdSelectAll.Location = New System.Drawing.Point(275, 6)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.Size = New System.Drawing.Size(84, 31)
        Me.cmdSelectAll.TabIndex = 25
        Me.cmdSelectAll.Text = "全選択"
        Me.cmdSelectAll.UseVisualStyleBackColor = True
        '
        'cmdDel
        '
        Me.cmdDel.Enabled = False
        Me.cmdDel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdDel.Location = New System.Drawing.Point(380, 74)
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.Size = New System.Drawing.Size(103, 31)
        Me.cmdDel.TabIndex = 24
        Me.cmdDel.Text = "選択写真を削除"
        Me.cmdDel.UseVisualStyleBackColor = True
        '
        'cmdShow
        '
        Me.cmdShow.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdShow.Location = New System.Drawing.Point(380, 12)
        Me.cmdShow.Name = "cmdShow"
        Me.cmdShow.Size = New System.Drawing.Size(103, 55)
        Me.cmdShow.TabIndex = 8
        Me.cmdShow.Text = "選択写真を表示"
        Me.cmdShow.UseVisualStyleBackColor = True
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Location = New System.Drawing.Point(579, 6)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(99, 29)
        Me.cmdUpdate.TabIndex = 7
        Me.cmdUpdate.Text = "管理ファイル更新"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        Me.cmdUpdate.Visible = False
        '
        'cmdFileAdd
        '
        Me.cmdFileAdd.Location = New System.Drawing.Point(8, 12)
        Me.cmdFileAdd.Name = "cmdFileAdd"
        Me.cmdFileAdd.Size = New System.Drawing.Size(133, 46)
        Me.cmdFileAdd.TabIndex = 6
        Me.cmdFileAdd.Text = "写真ファイル追加"
        Me.cmdFileAdd.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.PicSub)
        Me.TabPage2.Controls.Add(Me.cmdCloseSanko)
        Me.TabPage2.Controls.Add(Me.cmdFileAdd_Sanko)
        Me.TabPage2.Controls.Add(Me.DataGridView2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(804, 710)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "参考図"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'PicSub
        '
        Me.PicSub.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicSub.Location = New System.Drawing.Point(21, 67)
        Me.PicSub.Name = "PicSub"
        Me.PicSub.Size = New System.Drawing.Size(280, 185)
        Me.PicSub.TabIndex = 9
        Me.PicSub.TabStop = False
        '
        'cmdCloseSanko
        '
        Me.cmdCloseSanko.Location = New System.Drawing.Point(148, 21)
        Me.cmdCloseSanko.Name = "cmdCloseSanko"
        Me.cmdCloseSanko.Size = New System.Drawing.Size(77, 29)
        Me.cmdCloseSanko.TabIndex = 8
        Me.cmdCloseSanko.Text = "閉じる"
        Me.cmdCloseSanko.UseVisualStyleBackColor = True
        '
        'cmdFileAdd_Sanko
        '
        Me.cmdFileAdd_Sanko.Location = New System.Drawing.Point(21, 21)
        Me.cmdFileAdd_Sanko.Name = "cmdFileAdd_Sanko"
        Me.cmdFileAdd_Sanko.Size = New System.Drawing.Size(110, 29)
        Me.cmdFileAdd_Sanko.TabIndex = 7
        Me.cmdFileAdd_Sanko.Text = "参考図ファイル追加"
        Me.cmdFileAdd_Sanko.UseVisualStyleBackColor = True
        '
        'DataGridView2
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DataGridView2.Location = New System.Drawing.Point(3, 275)
        Me.DataGridView2.Margin = New System.Windows.Forms.Padding(20)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.RowTemplate.Height = 21
        Me.DataGridView2.Size = New System.Drawing.Size(798, 432)
        Me.DataGridView2.TabIndex = 1
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'FrmPhotoPIC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(812, 736)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSelAll)
        Me.Controls.Add(Me.cmdSelClear)
        Me.Controls.Add(Me.cmdExcelOut)
        Me.Controls.Add(Me.cmdPreview)
        Me.Controls.Add(Me.Button1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPhotoPIC"
        Me.Text = "写真管理"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.PicSub, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cmdExcelOut As System.Windows.Forms.Button
    Friend WithEvents cmdSelClear As System.Windows.Forms.Button
    Friend WithEvents cmdSelAll As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdPreview As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdFileAdd As System.Windows.Forms.Button
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents cmdShow As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdFileAdd_Sanko As System.Windows.Forms.Button
    Friend WithEvents cmdCloseSanko As System.Windows.Forms.Button
    Friend WithEvents cmdDel As System.Windows.Forms.Button
    Friend WithEvents cmdSelectAll As System.Windows.Forms.Button
    Friend WithEvents cmdDaihyo As System.Windows.Forms.Button
    Friend WithEvents cmdResetAll As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeView As System.Windows.Forms.TreeView
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Private WithEvents PicSub As System.Windows.Forms.PictureBox
    Friend WithEvents cmdTreeUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdSort As System.Windows.Forms.Button
    Friend WithEvents cmdSortOrder As System.Windows.Forms.Button
    Friend WithEvents cmdImportPic As System.Windows.Forms.Button
    Friend WithEvents cmdSelectAllDaihyo As System.Windows.Forms.Button
    Friend WithEvents CmdResetAllDaihyo As System.Windows.Forms.Button
    Friend WithEvents CmdSelectToDaihyo As System.Windows.Forms.Button
End Class
