Partial Class FrmMakeIndexXML
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdDC = New System.Windows.Forms.Button
        Me.optC = New System.Windows.Forms.RadioButton
        Me.optD = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupD1 = New System.Windows.Forms.GroupBox
        Me.ComboJigyoShubetsu = New System.Windows.Forms.ComboBox
        Me.lblDesignKind = New System.Windows.Forms.Label
        Me.DateTimeToD = New System.Windows.Forms.DateTimePicker
        Me.DateTimeFromD = New System.Windows.Forms.DateTimePicker
        Me.ComboDesignCode = New System.Windows.Forms.ComboBox
        Me.lblDesignCode = New System.Windows.Forms.Label
        Me.ComboDesignContents = New System.Windows.Forms.ComboBox
        Me.lblDesignContents = New System.Windows.Forms.Label
        Me.txtCompanyName = New System.Windows.Forms.TextBox
        Me.lblCompanyName = New System.Windows.Forms.Label
        Me.txtOrderPost = New System.Windows.Forms.TextBox
        Me.lblOrderPost = New System.Windows.Forms.Label
        Me.cmdFolder = New System.Windows.Forms.Button
        Me.txtFolder = New System.Windows.Forms.TextBox
        Me.lblFolder = New System.Windows.Forms.Label
        Me.txtSouth = New System.Windows.Forms.TextBox
        Me.lblSouth = New System.Windows.Forms.Label
        Me.txtNorth = New System.Windows.Forms.TextBox
        Me.lblNorth = New System.Windows.Forms.Label
        Me.txtEast = New System.Windows.Forms.TextBox
        Me.lblEast = New System.Windows.Forms.Label
        Me.txtWest = New System.Windows.Forms.TextBox
        Me.lblWest = New System.Windows.Forms.Label
        Me.txtContents = New System.Windows.Forms.TextBox
        Me.lblContents = New System.Windows.Forms.Label
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.lblAddress = New System.Windows.Forms.Label
        Me.txtDateTo = New System.Windows.Forms.TextBox
        Me.lblDateTo = New System.Windows.Forms.Label
        Me.txtDateFrom = New System.Windows.Forms.TextBox
        Me.lblDateFrom = New System.Windows.Forms.Label
        Me.txtContractNumber = New System.Windows.Forms.TextBox
        Me.lblContractNumber = New System.Windows.Forms.Label
        Me.txtWorkName = New System.Windows.Forms.TextBox
        Me.ｌｂｌWorkName = New System.Windows.Forms.Label
        Me.GroupC1 = New System.Windows.Forms.GroupBox
        Me.cmdOrderYear = New System.Windows.Forms.Button
        Me.ComboJigyoShubetsuC = New System.Windows.Forms.ComboBox
        Me.lblDesignKindC = New System.Windows.Forms.Label
        Me.DateTimeToC = New System.Windows.Forms.DateTimePicker
        Me.DateTimeFromC = New System.Windows.Forms.DateTimePicker
        Me.txtOrderYear = New System.Windows.Forms.TextBox
        Me.lblOrderYear = New System.Windows.Forms.Label
        Me.ComboKindC = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboFieldC = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtCompanyNameC = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtOrderPostC = New System.Windows.Forms.TextBox
        Me.lblOrderPostC = New System.Windows.Forms.Label
        Me.cmdFolderC = New System.Windows.Forms.Button
        Me.txtFolderC = New System.Windows.Forms.TextBox
        Me.lblFolderC = New System.Windows.Forms.Label
        Me.txtSouthC = New System.Windows.Forms.TextBox
        Me.lblSouthC = New System.Windows.Forms.Label
        Me.txtNorthC = New System.Windows.Forms.TextBox
        Me.lblNorthC = New System.Windows.Forms.Label
        Me.txtEastC = New System.Windows.Forms.TextBox
        Me.lblEastC = New System.Windows.Forms.Label
        Me.txtWestC = New System.Windows.Forms.TextBox
        Me.lblWestC = New System.Windows.Forms.Label
        Me.txtContentsC = New System.Windows.Forms.TextBox
        Me.lblContentsC = New System.Windows.Forms.Label
        Me.txtAddressC = New System.Windows.Forms.TextBox
        Me.lblAddressC = New System.Windows.Forms.Label
        Me.txtDateToC = New System.Windows.Forms.TextBox
        Me.lblDateToC = New System.Windows.Forms.Label
        Me.txtDateFromC = New System.Windows.Forms.TextBox
        Me.lblDateFromC = New System.Windows.Forms.Label
        Me.txtContractNumberC = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtWorkNameC = New System.Windows.Forms.TextBox
        Me.ｌｂｌWorkNameC = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupD2 = New System.Windows.Forms.GroupBox
        Me.lblStringJ = New System.Windows.Forms.Label
        Me.lblStringI = New System.Windows.Forms.Label
        Me.lblStringH = New System.Windows.Forms.Label
        Me.lblStringG = New System.Windows.Forms.Label
        Me.lblStringF = New System.Windows.Forms.Label
        Me.lblStringE = New System.Windows.Forms.Label
        Me.lblStringD = New System.Windows.Forms.Label
        Me.lblStringC = New System.Windows.Forms.Label
        Me.lblStringB = New System.Windows.Forms.Label
        Me.txtFacilityName = New System.Windows.Forms.TextBox
        Me.lblFacilityName = New System.Windows.Forms.Label
        Me.txtYobi = New System.Windows.Forms.TextBox
        Me.lblYobi = New System.Windows.Forms.Label
        Me.txtStringJ = New System.Windows.Forms.TextBox
        Me.txtStringI = New System.Windows.Forms.TextBox
        Me.txtStringH = New System.Windows.Forms.TextBox
        Me.txtStringG = New System.Windows.Forms.TextBox
        Me.txtStringF = New System.Windows.Forms.TextBox
        Me.txtStringE = New System.Windows.Forms.TextBox
        Me.txtStringD = New System.Windows.Forms.TextBox
        Me.txtStringC = New System.Windows.Forms.TextBox
        Me.txtStringB = New System.Windows.Forms.TextBox
        Me.txtNumber10 = New System.Windows.Forms.TextBox
        Me.txtNumber09 = New System.Windows.Forms.TextBox
        Me.txtNumber08 = New System.Windows.Forms.TextBox
        Me.txtNumber07 = New System.Windows.Forms.TextBox
        Me.txtNumber06 = New System.Windows.Forms.TextBox
        Me.txtNumber05 = New System.Windows.Forms.TextBox
        Me.txtNumber04 = New System.Windows.Forms.TextBox
        Me.txtNumber03 = New System.Windows.Forms.TextBox
        Me.txtNumber02 = New System.Windows.Forms.TextBox
        Me.txtStringA = New System.Windows.Forms.TextBox
        Me.lblStringA = New System.Windows.Forms.Label
        Me.lblNumber10 = New System.Windows.Forms.Label
        Me.lblNumber09 = New System.Windows.Forms.Label
        Me.lblNumber08 = New System.Windows.Forms.Label
        Me.lblNumber07 = New System.Windows.Forms.Label
        Me.lblNumber06 = New System.Windows.Forms.Label
        Me.lblNumber05 = New System.Windows.Forms.Label
        Me.lblNumber04 = New System.Windows.Forms.Label
        Me.lblNumber03 = New System.Windows.Forms.Label
        Me.lblNumber02 = New System.Windows.Forms.Label
        Me.txtNumber01 = New System.Windows.Forms.TextBox
        Me.lblNumber01 = New System.Windows.Forms.Label
        Me.cmdUpdate = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupD1.SuspendLayout()
        Me.GroupC1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupD2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdDC)
        Me.GroupBox1.Controls.Add(Me.optC)
        Me.GroupBox1.Controls.Add(Me.optD)
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(188, 45)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "業務/工事"
        '
        'cmdDC
        '
        Me.cmdDC.Location = New System.Drawing.Point(141, 14)
        Me.cmdDC.Name = "cmdDC"
        Me.cmdDC.Size = New System.Drawing.Size(55, 25)
        Me.cmdDC.TabIndex = 2
        Me.cmdDC.Text = "決定"
        Me.cmdDC.UseVisualStyleBackColor = True
        Me.cmdDC.Visible = False
        '
        'optC
        '
        Me.optC.AutoSize = True
        Me.optC.Location = New System.Drawing.Point(93, 18)
        Me.optC.Name = "optC"
        Me.optC.Size = New System.Drawing.Size(47, 16)
        Me.optC.TabIndex = 1
        Me.optC.Text = "工事"
        Me.optC.UseVisualStyleBackColor = True
        '
        'optD
        '
        Me.optD.AutoSize = True
        Me.optD.Location = New System.Drawing.Point(20, 18)
        Me.optD.Name = "optD"
        Me.optD.Size = New System.Drawing.Size(47, 16)
        Me.optD.TabIndex = 0
        Me.optD.Text = "業務"
        Me.optD.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TabControl1)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 78)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(820, 531)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "必須項目と任意項目を入力してください"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(6, 18)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(808, 506)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupD1)
        Me.TabPage1.Controls.Add(Me.GroupC1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(800, 480)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "必須項目"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupD1
        '
        Me.GroupD1.Controls.Add(Me.ComboJigyoShubetsu)
        Me.GroupD1.Controls.Add(Me.lblDesignKind)
        Me.GroupD1.Controls.Add(Me.DateTimeToD)
        Me.GroupD1.Controls.Add(Me.DateTimeFromD)
        Me.GroupD1.Controls.Add(Me.ComboDesignCode)
        Me.GroupD1.Controls.Add(Me.lblDesignCode)
        Me.GroupD1.Controls.Add(Me.ComboDesignContents)
        Me.GroupD1.Controls.Add(Me.lblDesignContents)
        Me.GroupD1.Controls.Add(Me.txtCompanyName)
        Me.GroupD1.Controls.Add(Me.lblCompanyName)
        Me.GroupD1.Controls.Add(Me.txtOrderPost)
        Me.GroupD1.Controls.Add(Me.lblOrderPost)
        Me.GroupD1.Controls.Add(Me.cmdFolder)
        Me.GroupD1.Controls.Add(Me.txtFolder)
        Me.GroupD1.Controls.Add(Me.lblFolder)
        Me.GroupD1.Controls.Add(Me.txtSouth)
        Me.GroupD1.Controls.Add(Me.lblSouth)
        Me.GroupD1.Controls.Add(Me.txtNorth)
        Me.GroupD1.Controls.Add(Me.lblNorth)
        Me.GroupD1.Controls.Add(Me.txtEast)
        Me.GroupD1.Controls.Add(Me.lblEast)
        Me.GroupD1.Controls.Add(Me.txtWest)
        Me.GroupD1.Controls.Add(Me.lblWest)
        Me.GroupD1.Controls.Add(Me.txtContents)
        Me.GroupD1.Controls.Add(Me.lblContents)
        Me.GroupD1.Controls.Add(Me.txtAddress)
        Me.GroupD1.Controls.Add(Me.lblAddress)
        Me.GroupD1.Controls.Add(Me.txtDateTo)
        Me.GroupD1.Controls.Add(Me.lblDateTo)
        Me.GroupD1.Controls.Add(Me.txtDateFrom)
        Me.GroupD1.Controls.Add(Me.lblDateFrom)
        Me.GroupD1.Controls.Add(Me.txtContractNumber)
        Me.GroupD1.Controls.Add(Me.lblContractNumber)
        Me.GroupD1.Controls.Add(Me.txtWorkName)
        Me.GroupD1.Controls.Add(Me.ｌｂｌWorkName)
        Me.GroupD1.Location = New System.Drawing.Point(3, 6)
        Me.GroupD1.Name = "GroupD1"
        Me.GroupD1.Size = New System.Drawing.Size(656, 457)
        Me.GroupD1.TabIndex = 38
        Me.GroupD1.TabStop = False
        Me.GroupD1.Text = "業務"
        '
        'ComboJigyoShubetsu
        '
        Me.ComboJigyoShubetsu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboJigyoShubetsu.FormattingEnabled = True
        Me.ComboJigyoShubetsu.Location = New System.Drawing.Point(71, 399)
        Me.ComboJigyoShubetsu.Name = "ComboJigyoShubetsu"
        Me.ComboJigyoShubetsu.Size = New System.Drawing.Size(131, 20)
        Me.ComboJigyoShubetsu.TabIndex = 75
        '
        'lblDesignKind
        '
        Me.lblDesignKind.AutoSize = True
        Me.lblDesignKind.Location = New System.Drawing.Point(6, 402)
        Me.lblDesignKind.Name = "lblDesignKind"
        Me.lblDesignKind.Size = New System.Drawing.Size(53, 12)
        Me.lblDesignKind.TabIndex = 76
        Me.lblDesignKind.Text = "事業種別"
        '
        'DateTimeToD
        '
        Me.DateTimeToD.Location = New System.Drawing.Point(448, 110)
        Me.DateTimeToD.Name = "DateTimeToD"
        Me.DateTimeToD.Size = New System.Drawing.Size(138, 19)
        Me.DateTimeToD.TabIndex = 4
        '
        'DateTimeFromD
        '
        Me.DateTimeFromD.Location = New System.Drawing.Point(121, 110)
        Me.DateTimeFromD.Name = "DateTimeFromD"
        Me.DateTimeFromD.Size = New System.Drawing.Size(138, 19)
        Me.DateTimeFromD.TabIndex = 3
        '
        'ComboDesignCode
        '
        Me.ComboDesignCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDesignCode.FormattingEnabled = True
        Me.ComboDesignCode.Location = New System.Drawing.Point(447, 141)
        Me.ComboDesignCode.Name = "ComboDesignCode"
        Me.ComboDesignCode.Size = New System.Drawing.Size(269, 20)
        Me.ComboDesignCode.TabIndex = 6
        '
        'lblDesignCode
        '
        Me.lblDesignCode.AutoSize = True
        Me.lblDesignCode.Location = New System.Drawing.Point(332, 141)
        Me.lblDesignCode.Name = "lblDesignCode"
        Me.lblDesignCode.Size = New System.Drawing.Size(80, 12)
        Me.lblDesignCode.TabIndex = 70
        Me.lblDesignCode.Text = "業務分野コード"
        '
        'ComboDesignContents
        '
        Me.ComboDesignContents.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDesignContents.FormattingEnabled = True
        Me.ComboDesignContents.Location = New System.Drawing.Point(121, 138)
        Me.ComboDesignContents.Name = "ComboDesignContents"
        Me.ComboDesignContents.Size = New System.Drawing.Size(131, 20)
        Me.ComboDesignContents.TabIndex = 5
        '
        'lblDesignContents
        '
        Me.lblDesignContents.AutoSize = True
        Me.lblDesignContents.Location = New System.Drawing.Point(6, 146)
        Me.lblDesignContents.Name = "lblDesignContents"
        Me.lblDesignContents.Size = New System.Drawing.Size(85, 12)
        Me.lblDesignContents.TabIndex = 68
        Me.lblDesignContents.Text = "主な業務の内容"
        '
        'txtCompanyName
        '
        Me.txtCompanyName.Location = New System.Drawing.Point(71, 374)
        Me.txtCompanyName.MaxLength = 254
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCompanyName.Size = New System.Drawing.Size(709, 19)
        Me.txtCompanyName.TabIndex = 14
        '
        'lblCompanyName
        '
        Me.lblCompanyName.AutoSize = True
        Me.lblCompanyName.Location = New System.Drawing.Point(6, 377)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(53, 12)
        Me.lblCompanyName.TabIndex = 66
        Me.lblCompanyName.Text = "受注者名"
        '
        'txtOrderPost
        '
        Me.txtOrderPost.Location = New System.Drawing.Point(71, 352)
        Me.txtOrderPost.MaxLength = 254
        Me.txtOrderPost.Name = "txtOrderPost"
        Me.txtOrderPost.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOrderPost.Size = New System.Drawing.Size(709, 19)
        Me.txtOrderPost.TabIndex = 13
        '
        'lblOrderPost
        '
        Me.lblOrderPost.AutoSize = True
        Me.lblOrderPost.Location = New System.Drawing.Point(6, 355)
        Me.lblOrderPost.Name = "lblOrderPost"
        Me.lblOrderPost.Size = New System.Drawing.Size(65, 12)
        Me.lblOrderPost.TabIndex = 64
        Me.lblOrderPost.Text = "発注部署名"
        '
        'cmdFolder
        '
        Me.cmdFolder.Location = New System.Drawing.Point(570, 21)
        Me.cmdFolder.Name = "cmdFolder"
        Me.cmdFolder.Size = New System.Drawing.Size(49, 23)
        Me.cmdFolder.TabIndex = 41
        Me.cmdFolder.Text = "参照"
        Me.cmdFolder.UseVisualStyleBackColor = True
        Me.cmdFolder.Visible = False
        '
        'txtFolder
        '
        Me.txtFolder.Location = New System.Drawing.Point(72, 23)
        Me.txtFolder.MaxLength = 10
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.ReadOnly = True
        Me.txtFolder.Size = New System.Drawing.Size(467, 19)
        Me.txtFolder.TabIndex = 0
        '
        'lblFolder
        '
        Me.lblFolder.AutoSize = True
        Me.lblFolder.Location = New System.Drawing.Point(6, 26)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(52, 12)
        Me.lblFolder.TabIndex = 62
        Me.lblFolder.Text = "フォルダ名"
        '
        'txtSouth
        '
        Me.txtSouth.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSouth.Location = New System.Drawing.Point(399, 300)
        Me.txtSouth.MaxLength = 8
        Me.txtSouth.Name = "txtSouth"
        Me.txtSouth.Size = New System.Drawing.Size(116, 19)
        Me.txtSouth.TabIndex = 12
        '
        'lblSouth
        '
        Me.lblSouth.AutoSize = True
        Me.lblSouth.Location = New System.Drawing.Point(268, 303)
        Me.lblSouth.Name = "lblSouth"
        Me.lblSouth.Size = New System.Drawing.Size(101, 12)
        Me.lblSouth.TabIndex = 60
        Me.lblSouth.Text = "南側境界座標緯度"
        '
        'txtNorth
        '
        Me.txtNorth.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNorth.Location = New System.Drawing.Point(121, 297)
        Me.txtNorth.MaxLength = 8
        Me.txtNorth.Name = "txtNorth"
        Me.txtNorth.Size = New System.Drawing.Size(116, 19)
        Me.txtNorth.TabIndex = 11
        '
        'lblNorth
        '
        Me.lblNorth.AutoSize = True
        Me.lblNorth.Location = New System.Drawing.Point(5, 300)
        Me.lblNorth.Name = "lblNorth"
        Me.lblNorth.Size = New System.Drawing.Size(101, 12)
        Me.lblNorth.TabIndex = 58
        Me.lblNorth.Text = "北側境界座標緯度"
        '
        'txtEast
        '
        Me.txtEast.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEast.Location = New System.Drawing.Point(399, 275)
        Me.txtEast.MaxLength = 8
        Me.txtEast.Name = "txtEast"
        Me.txtEast.Size = New System.Drawing.Size(116, 19)
        Me.txtEast.TabIndex = 10
        '
        'lblEast
        '
        Me.lblEast.AutoSize = True
        Me.lblEast.Location = New System.Drawing.Point(268, 278)
        Me.lblEast.Name = "lblEast"
        Me.lblEast.Size = New System.Drawing.Size(101, 12)
        Me.lblEast.TabIndex = 56
        Me.lblEast.Text = "東側境界座標経度"
        '
        'txtWest
        '
        Me.txtWest.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtWest.Location = New System.Drawing.Point(121, 271)
        Me.txtWest.MaxLength = 8
        Me.txtWest.Name = "txtWest"
        Me.txtWest.Size = New System.Drawing.Size(116, 19)
        Me.txtWest.TabIndex = 9
        '
        'lblWest
        '
        Me.lblWest.AutoSize = True
        Me.lblWest.Location = New System.Drawing.Point(5, 275)
        Me.lblWest.Name = "lblWest"
        Me.lblWest.Size = New System.Drawing.Size(101, 12)
        Me.lblWest.TabIndex = 54
        Me.lblWest.Text = "西側境界座標経度"
        '
        'txtContents
        '
        Me.txtContents.Location = New System.Drawing.Point(65, 201)
        Me.txtContents.MaxLength = 600
        Me.txtContents.Multiline = True
        Me.txtContents.Name = "txtContents"
        Me.txtContents.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtContents.Size = New System.Drawing.Size(715, 47)
        Me.txtContents.TabIndex = 8
        '
        'lblContents
        '
        Me.lblContents.AutoSize = True
        Me.lblContents.Location = New System.Drawing.Point(6, 204)
        Me.lblContents.Name = "lblContents"
        Me.lblContents.Size = New System.Drawing.Size(53, 12)
        Me.lblContents.TabIndex = 52
        Me.lblContents.Text = "業務概要"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(65, 172)
        Me.txtAddress.MaxLength = 254
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAddress.Size = New System.Drawing.Size(715, 19)
        Me.txtAddress.TabIndex = 7
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Location = New System.Drawing.Point(5, 179)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(29, 12)
        Me.lblAddress.TabIndex = 50
        Me.lblAddress.Text = "住所"
        '
        'txtDateTo
        '
        Me.txtDateTo.Location = New System.Drawing.Point(447, 111)
        Me.txtDateTo.MaxLength = 10
        Me.txtDateTo.Name = "txtDateTo"
        Me.txtDateTo.Size = New System.Drawing.Size(116, 19)
        Me.txtDateTo.TabIndex = 4
        '
        'lblDateTo
        '
        Me.lblDateTo.AutoSize = True
        Me.lblDateTo.Location = New System.Drawing.Point(332, 118)
        Me.lblDateTo.Name = "lblDateTo"
        Me.lblDateTo.Size = New System.Drawing.Size(89, 12)
        Me.lblDateTo.TabIndex = 48
        Me.lblDateTo.Text = "履行期間－完了"
        '
        'txtDateFrom
        '
        Me.txtDateFrom.Location = New System.Drawing.Point(121, 110)
        Me.txtDateFrom.MaxLength = 10
        Me.txtDateFrom.Name = "txtDateFrom"
        Me.txtDateFrom.Size = New System.Drawing.Size(116, 19)
        Me.txtDateFrom.TabIndex = 3
        '
        'lblDateFrom
        '
        Me.lblDateFrom.AutoSize = True
        Me.lblDateFrom.Location = New System.Drawing.Point(6, 118)
        Me.lblDateFrom.Name = "lblDateFrom"
        Me.lblDateFrom.Size = New System.Drawing.Size(89, 12)
        Me.lblDateFrom.TabIndex = 45
        Me.lblDateFrom.Text = "履行期間－着手"
        '
        'txtContractNumber
        '
        Me.txtContractNumber.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtContractNumber.Location = New System.Drawing.Point(72, 73)
        Me.txtContractNumber.MaxLength = 10
        Me.txtContractNumber.Name = "txtContractNumber"
        Me.txtContractNumber.Size = New System.Drawing.Size(116, 19)
        Me.txtContractNumber.TabIndex = 2
        '
        'lblContractNumber
        '
        Me.lblContractNumber.AutoSize = True
        Me.lblContractNumber.Location = New System.Drawing.Point(6, 80)
        Me.lblContractNumber.Name = "lblContractNumber"
        Me.lblContractNumber.Size = New System.Drawing.Size(53, 12)
        Me.lblContractNumber.TabIndex = 40
        Me.lblContractNumber.Text = "契約番号"
        '
        'txtWorkName
        '
        Me.txtWorkName.Location = New System.Drawing.Point(72, 48)
        Me.txtWorkName.MaxLength = 254
        Me.txtWorkName.Name = "txtWorkName"
        Me.txtWorkName.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtWorkName.Size = New System.Drawing.Size(708, 19)
        Me.txtWorkName.TabIndex = 1
        '
        'ｌｂｌWorkName
        '
        Me.ｌｂｌWorkName.AutoSize = True
        Me.ｌｂｌWorkName.Location = New System.Drawing.Point(6, 51)
        Me.ｌｂｌWorkName.Name = "ｌｂｌWorkName"
        Me.ｌｂｌWorkName.Size = New System.Drawing.Size(53, 12)
        Me.ｌｂｌWorkName.TabIndex = 38
        Me.ｌｂｌWorkName.Text = "業務名称"
        '
        'GroupC1
        '
        Me.GroupC1.Controls.Add(Me.cmdOrderYear)
        Me.GroupC1.Controls.Add(Me.ComboJigyoShubetsuC)
        Me.GroupC1.Controls.Add(Me.lblDesignKindC)
        Me.GroupC1.Controls.Add(Me.DateTimeToC)
        Me.GroupC1.Controls.Add(Me.DateTimeFromC)
        Me.GroupC1.Controls.Add(Me.txtOrderYear)
        Me.GroupC1.Controls.Add(Me.lblOrderYear)
        Me.GroupC1.Controls.Add(Me.ComboKindC)
        Me.GroupC1.Controls.Add(Me.Label1)
        Me.GroupC1.Controls.Add(Me.ComboFieldC)
        Me.GroupC1.Controls.Add(Me.Label2)
        Me.GroupC1.Controls.Add(Me.txtCompanyNameC)
        Me.GroupC1.Controls.Add(Me.Label3)
        Me.GroupC1.Controls.Add(Me.txtOrderPostC)
        Me.GroupC1.Controls.Add(Me.lblOrderPostC)
        Me.GroupC1.Controls.Add(Me.cmdFolderC)
        Me.GroupC1.Controls.Add(Me.txtFolderC)
        Me.GroupC1.Controls.Add(Me.lblFolderC)
        Me.GroupC1.Controls.Add(Me.txtSouthC)
        Me.GroupC1.Controls.Add(Me.lblSouthC)
        Me.GroupC1.Controls.Add(Me.txtNorthC)
        Me.GroupC1.Controls.Add(Me.lblNorthC)
        Me.GroupC1.Controls.Add(Me.txtEastC)
        Me.GroupC1.Controls.Add(Me.lblEastC)
        Me.GroupC1.Controls.Add(Me.txtWestC)
        Me.GroupC1.Controls.Add(Me.lblWestC)
        Me.GroupC1.Controls.Add(Me.txtContentsC)
        Me.GroupC1.Controls.Add(Me.lblContentsC)
        Me.GroupC1.Controls.Add(Me.txtAddressC)
        Me.GroupC1.Controls.Add(Me.lblAddressC)
        Me.GroupC1.Controls.Add(Me.txtDateToC)
        Me.GroupC1.Controls.Add(Me.lblDateToC)
        Me.GroupC1.Controls.Add(Me.txtDateFromC)
        Me.GroupC1.Controls.Add(Me.lblDateFromC)
        Me.GroupC1.Controls.Add(Me.txtContractNumberC)
        Me.GroupC1.Controls.Add(Me.Label15)
        Me.GroupC1.Controls.Add(Me.txtWorkNameC)
        Me.GroupC1.Controls.Add(Me.ｌｂｌWorkNameC)
        Me.GroupC1.Location = New System.Drawing.Point(59, 6)
        Me.GroupC1.Name = "GroupC1"
        Me.GroupC1.Size = New System.Drawing.Size(619, 457)
        Me.GroupC1.TabIndex = 41
        Me.GroupC1.TabStop = False
        Me.GroupC1.Text = "工事"
        '
        'cmdOrderYear
        '
        Me.cmdOrderYear.Location = New System.Drawing.Point(489, 73)
        Me.cmdOrderYear.Name = "cmdOrderYear"
        Me.cmdOrderYear.Size = New System.Drawing.Size(55, 19)
        Me.cmdOrderYear.TabIndex = 75
        Me.cmdOrderYear.Text = "決定"
        Me.cmdOrderYear.UseVisualStyleBackColor = True
        '
        'ComboJigyoShubetsuC
        '
        Me.ComboJigyoShubetsuC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboJigyoShubetsuC.FormattingEnabled = True
        Me.ComboJigyoShubetsuC.Location = New System.Drawing.Point(72, 399)
        Me.ComboJigyoShubetsuC.Name = "ComboJigyoShubetsuC"
        Me.ComboJigyoShubetsuC.Size = New System.Drawing.Size(131, 20)
        Me.ComboJigyoShubetsuC.TabIndex = 73
        '
        'lblDesignKindC
        '
        Me.lblDesignKindC.AutoSize = True
        Me.lblDesignKindC.Location = New System.Drawing.Point(6, 402)
        Me.lblDesignKindC.Name = "lblDesignKindC"
        Me.lblDesignKindC.Size = New System.Drawing.Size(53, 12)
        Me.lblDesignKindC.TabIndex = 74
        Me.lblDesignKindC.Text = "事業種別"
        '
        'DateTimeToC
        '
        Me.DateTimeToC.Location = New System.Drawing.Point(417, 111)
        Me.DateTimeToC.Name = "DateTimeToC"
        Me.DateTimeToC.Size = New System.Drawing.Size(138, 19)
        Me.DateTimeToC.TabIndex = 19
        '
        'DateTimeFromC
        '
        Me.DateTimeFromC.Location = New System.Drawing.Point(93, 110)
        Me.DateTimeFromC.Name = "DateTimeFromC"
        Me.DateTimeFromC.Size = New System.Drawing.Size(138, 19)
        Me.DateTimeFromC.TabIndex = 18
        '
        'txtOrderYear
        '
        Me.txtOrderYear.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOrderYear.Location = New System.Drawing.Point(417, 73)
        Me.txtOrderYear.MaxLength = 4
        Me.txtOrderYear.Name = "txtOrderYear"
        Me.txtOrderYear.Size = New System.Drawing.Size(66, 19)
        Me.txtOrderYear.TabIndex = 17
        '
        'lblOrderYear
        '
        Me.lblOrderYear.AutoSize = True
        Me.lblOrderYear.Location = New System.Drawing.Point(328, 80)
        Me.lblOrderYear.Name = "lblOrderYear"
        Me.lblOrderYear.Size = New System.Drawing.Size(53, 12)
        Me.lblOrderYear.TabIndex = 72
        Me.lblOrderYear.Text = "発注年度"
        '
        'ComboKindC
        '
        Me.ComboKindC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboKindC.FormattingEnabled = True
        Me.ComboKindC.Location = New System.Drawing.Point(417, 141)
        Me.ComboKindC.Name = "ComboKindC"
        Me.ComboKindC.Size = New System.Drawing.Size(269, 20)
        Me.ComboKindC.TabIndex = 21
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(328, 146)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "工事業種"
        '
        'ComboFieldC
        '
        Me.ComboFieldC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFieldC.FormattingEnabled = True
        Me.ComboFieldC.Location = New System.Drawing.Point(93, 138)
        Me.ComboFieldC.Name = "ComboFieldC"
        Me.ComboFieldC.Size = New System.Drawing.Size(160, 20)
        Me.ComboFieldC.TabIndex = 20
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 146)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 68
        Me.Label2.Text = "工事分野"
        '
        'txtCompanyNameC
        '
        Me.txtCompanyNameC.Location = New System.Drawing.Point(72, 374)
        Me.txtCompanyNameC.MaxLength = 254
        Me.txtCompanyNameC.Name = "txtCompanyNameC"
        Me.txtCompanyNameC.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCompanyNameC.Size = New System.Drawing.Size(704, 19)
        Me.txtCompanyNameC.TabIndex = 29
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 377)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 66
        Me.Label3.Text = "請負者名"
        '
        'txtOrderPostC
        '
        Me.txtOrderPostC.Location = New System.Drawing.Point(72, 352)
        Me.txtOrderPostC.MaxLength = 254
        Me.txtOrderPostC.Name = "txtOrderPostC"
        Me.txtOrderPostC.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOrderPostC.Size = New System.Drawing.Size(704, 19)
        Me.txtOrderPostC.TabIndex = 28
        '
        'lblOrderPostC
        '
        Me.lblOrderPostC.AutoSize = True
        Me.lblOrderPostC.Location = New System.Drawing.Point(6, 355)
        Me.lblOrderPostC.Name = "lblOrderPostC"
        Me.lblOrderPostC.Size = New System.Drawing.Size(65, 12)
        Me.lblOrderPostC.TabIndex = 64
        Me.lblOrderPostC.Text = "発注部署名"
        '
        'cmdFolderC
        '
        Me.cmdFolderC.Location = New System.Drawing.Point(619, 21)
        Me.cmdFolderC.Name = "cmdFolderC"
        Me.cmdFolderC.Size = New System.Drawing.Size(49, 23)
        Me.cmdFolderC.TabIndex = 41
        Me.cmdFolderC.Text = "参照"
        Me.cmdFolderC.UseVisualStyleBackColor = True
        Me.cmdFolderC.Visible = False
        '
        'txtFolderC
        '
        Me.txtFolderC.Location = New System.Drawing.Point(71, 23)
        Me.txtFolderC.MaxLength = 10
        Me.txtFolderC.Name = "txtFolderC"
        Me.txtFolderC.ReadOnly = True
        Me.txtFolderC.Size = New System.Drawing.Size(467, 19)
        Me.txtFolderC.TabIndex = 15
        '
        'lblFolderC
        '
        Me.lblFolderC.AutoSize = True
        Me.lblFolderC.Location = New System.Drawing.Point(6, 26)
        Me.lblFolderC.Name = "lblFolderC"
        Me.lblFolderC.Size = New System.Drawing.Size(64, 12)
        Me.lblFolderC.TabIndex = 62
        Me.lblFolderC.Text = "作業フォルダ"
        '
        'txtSouthC
        '
        Me.txtSouthC.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSouthC.Location = New System.Drawing.Point(399, 300)
        Me.txtSouthC.MaxLength = 8
        Me.txtSouthC.Name = "txtSouthC"
        Me.txtSouthC.Size = New System.Drawing.Size(116, 19)
        Me.txtSouthC.TabIndex = 27
        '
        'lblSouthC
        '
        Me.lblSouthC.AutoSize = True
        Me.lblSouthC.Location = New System.Drawing.Point(268, 303)
        Me.lblSouthC.Name = "lblSouthC"
        Me.lblSouthC.Size = New System.Drawing.Size(101, 12)
        Me.lblSouthC.TabIndex = 60
        Me.lblSouthC.Text = "南側境界座標緯度"
        '
        'txtNorthC
        '
        Me.txtNorthC.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNorthC.Location = New System.Drawing.Point(136, 297)
        Me.txtNorthC.MaxLength = 8
        Me.txtNorthC.Name = "txtNorthC"
        Me.txtNorthC.Size = New System.Drawing.Size(116, 19)
        Me.txtNorthC.TabIndex = 26
        '
        'lblNorthC
        '
        Me.lblNorthC.AutoSize = True
        Me.lblNorthC.Location = New System.Drawing.Point(5, 300)
        Me.lblNorthC.Name = "lblNorthC"
        Me.lblNorthC.Size = New System.Drawing.Size(101, 12)
        Me.lblNorthC.TabIndex = 58
        Me.lblNorthC.Text = "北側境界座標緯度"
        '
        'txtEastC
        '
        Me.txtEastC.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEastC.Location = New System.Drawing.Point(399, 275)
        Me.txtEastC.MaxLength = 8
        Me.txtEastC.Name = "txtEastC"
        Me.txtEastC.Size = New System.Drawing.Size(116, 19)
        Me.txtEastC.TabIndex = 25
        '
        'lblEastC
        '
        Me.lblEastC.AutoSize = True
        Me.lblEastC.Location = New System.Drawing.Point(268, 278)
        Me.lblEastC.Name = "lblEastC"
        Me.lblEastC.Size = New System.Drawing.Size(101, 12)
        Me.lblEastC.TabIndex = 56
        Me.lblEastC.Text = "東側境界座標経度"
        '
        'txtWestC
        '
        Me.txtWestC.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtWestC.Location = New System.Drawing.Point(136, 272)
        Me.txtWestC.MaxLength = 8
        Me.txtWestC.Name = "txtWestC"
        Me.txtWestC.Size = New System.Drawing.Size(116, 19)
        Me.txtWestC.TabIndex = 24
        '
        'lblWestC
        '
        Me.lblWestC.AutoSize = True
        Me.lblWestC.Location = New System.Drawing.Point(5, 275)
        Me.lblWestC.Name = "lblWestC"
        Me.lblWestC.Size = New System.Drawing.Size(101, 12)
        Me.lblWestC.TabIndex = 54
        Me.lblWestC.Text = "西側境界座標経度"
        '
        'txtContentsC
        '
        Me.txtContentsC.Location = New System.Drawing.Point(71, 201)
        Me.txtContentsC.MaxLength = 600
        Me.txtContentsC.Multiline = True
        Me.txtContentsC.Name = "txtContentsC"
        Me.txtContentsC.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtContentsC.Size = New System.Drawing.Size(705, 47)
        Me.txtContentsC.TabIndex = 23
        '
        'lblContentsC
        '
        Me.lblContentsC.AutoSize = True
        Me.lblContentsC.Location = New System.Drawing.Point(6, 204)
        Me.lblContentsC.Name = "lblContentsC"
        Me.lblContentsC.Size = New System.Drawing.Size(53, 12)
        Me.lblContentsC.TabIndex = 52
        Me.lblContentsC.Text = "工事内容"
        '
        'txtAddressC
        '
        Me.txtAddressC.Location = New System.Drawing.Point(71, 172)
        Me.txtAddressC.MaxLength = 254
        Me.txtAddressC.Name = "txtAddressC"
        Me.txtAddressC.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAddressC.Size = New System.Drawing.Size(705, 19)
        Me.txtAddressC.TabIndex = 22
        '
        'lblAddressC
        '
        Me.lblAddressC.AutoSize = True
        Me.lblAddressC.Location = New System.Drawing.Point(5, 179)
        Me.lblAddressC.Name = "lblAddressC"
        Me.lblAddressC.Size = New System.Drawing.Size(29, 12)
        Me.lblAddressC.TabIndex = 50
        Me.lblAddressC.Text = "住所"
        '
        'txtDateToC
        '
        Me.txtDateToC.Location = New System.Drawing.Point(417, 110)
        Me.txtDateToC.MaxLength = 10
        Me.txtDateToC.Name = "txtDateToC"
        Me.txtDateToC.Size = New System.Drawing.Size(116, 19)
        Me.txtDateToC.TabIndex = 19
        '
        'lblDateToC
        '
        Me.lblDateToC.AutoSize = True
        Me.lblDateToC.Location = New System.Drawing.Point(328, 114)
        Me.lblDateToC.Name = "lblDateToC"
        Me.lblDateToC.Size = New System.Drawing.Size(65, 12)
        Me.lblDateToC.TabIndex = 48
        Me.lblDateToC.Text = "工期終了日"
        '
        'txtDateFromC
        '
        Me.txtDateFromC.Location = New System.Drawing.Point(93, 110)
        Me.txtDateFromC.MaxLength = 10
        Me.txtDateFromC.Name = "txtDateFromC"
        Me.txtDateFromC.Size = New System.Drawing.Size(116, 19)
        Me.txtDateFromC.TabIndex = 18
        '
        'lblDateFromC
        '
        Me.lblDateFromC.AutoSize = True
        Me.lblDateFromC.Location = New System.Drawing.Point(6, 114)
        Me.lblDateFromC.Name = "lblDateFromC"
        Me.lblDateFromC.Size = New System.Drawing.Size(65, 12)
        Me.lblDateFromC.TabIndex = 45
        Me.lblDateFromC.Text = "工期開始日"
        '
        'txtContractNumberC
        '
        Me.txtContractNumberC.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtContractNumberC.Location = New System.Drawing.Point(71, 73)
        Me.txtContractNumberC.MaxLength = 10
        Me.txtContractNumberC.Name = "txtContractNumberC"
        Me.txtContractNumberC.Size = New System.Drawing.Size(116, 19)
        Me.txtContractNumberC.TabIndex = 16
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 80)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 12)
        Me.Label15.TabIndex = 40
        Me.Label15.Text = "契約番号"
        '
        'txtWorkNameC
        '
        Me.txtWorkNameC.Location = New System.Drawing.Point(71, 48)
        Me.txtWorkNameC.MaxLength = 254
        Me.txtWorkNameC.Name = "txtWorkNameC"
        Me.txtWorkNameC.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtWorkNameC.Size = New System.Drawing.Size(705, 19)
        Me.txtWorkNameC.TabIndex = 15
        '
        'ｌｂｌWorkNameC
        '
        Me.ｌｂｌWorkNameC.AutoSize = True
        Me.ｌｂｌWorkNameC.Location = New System.Drawing.Point(6, 51)
        Me.ｌｂｌWorkNameC.Name = "ｌｂｌWorkNameC"
        Me.ｌｂｌWorkNameC.Size = New System.Drawing.Size(53, 12)
        Me.ｌｂｌWorkNameC.TabIndex = 38
        Me.ｌｂｌWorkNameC.Text = "工事名称"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupD2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(800, 480)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "任意項目"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupD2
        '
        Me.GroupD2.Controls.Add(Me.lblStringJ)
        Me.GroupD2.Controls.Add(Me.lblStringI)
        Me.GroupD2.Controls.Add(Me.lblStringH)
        Me.GroupD2.Controls.Add(Me.lblStringG)
        Me.GroupD2.Controls.Add(Me.lblStringF)
        Me.GroupD2.Controls.Add(Me.lblStringE)
        Me.GroupD2.Controls.Add(Me.lblStringD)
        Me.GroupD2.Controls.Add(Me.lblStringC)
        Me.GroupD2.Controls.Add(Me.lblStringB)
        Me.GroupD2.Controls.Add(Me.txtFacilityName)
        Me.GroupD2.Controls.Add(Me.lblFacilityName)
        Me.GroupD2.Controls.Add(Me.txtYobi)
        Me.GroupD2.Controls.Add(Me.lblYobi)
        Me.GroupD2.Controls.Add(Me.txtStringJ)
        Me.GroupD2.Controls.Add(Me.txtStringI)
        Me.GroupD2.Controls.Add(Me.txtStringH)
        Me.GroupD2.Controls.Add(Me.txtStringG)
        Me.GroupD2.Controls.Add(Me.txtStringF)
        Me.GroupD2.Controls.Add(Me.txtStringE)
        Me.GroupD2.Controls.Add(Me.txtStringD)
        Me.GroupD2.Controls.Add(Me.txtStringC)
        Me.GroupD2.Controls.Add(Me.txtStringB)
        Me.GroupD2.Controls.Add(Me.txtNumber10)
        Me.GroupD2.Controls.Add(Me.txtNumber09)
        Me.GroupD2.Controls.Add(Me.txtNumber08)
        Me.GroupD2.Controls.Add(Me.txtNumber07)
        Me.GroupD2.Controls.Add(Me.txtNumber06)
        Me.GroupD2.Controls.Add(Me.txtNumber05)
        Me.GroupD2.Controls.Add(Me.txtNumber04)
        Me.GroupD2.Controls.Add(Me.txtNumber03)
        Me.GroupD2.Controls.Add(Me.txtNumber02)
        Me.GroupD2.Controls.Add(Me.txtStringA)
        Me.GroupD2.Controls.Add(Me.lblStringA)
        Me.GroupD2.Controls.Add(Me.lblNumber10)
        Me.GroupD2.Controls.Add(Me.lblNumber09)
        Me.GroupD2.Controls.Add(Me.lblNumber08)
        Me.GroupD2.Controls.Add(Me.lblNumber07)
        Me.GroupD2.Controls.Add(Me.lblNumber06)
        Me.GroupD2.Controls.Add(Me.lblNumber05)
        Me.GroupD2.Controls.Add(Me.lblNumber04)
        Me.GroupD2.Controls.Add(Me.lblNumber03)
        Me.GroupD2.Controls.Add(Me.lblNumber02)
        Me.GroupD2.Controls.Add(Me.txtNumber01)
        Me.GroupD2.Controls.Add(Me.lblNumber01)
        Me.GroupD2.Location = New System.Drawing.Point(3, 6)
        Me.GroupD2.Name = "GroupD2"
        Me.GroupD2.Size = New System.Drawing.Size(794, 469)
        Me.GroupD2.TabIndex = 82
        Me.GroupD2.TabStop = False
        '
        'lblStringJ
        '
        Me.lblStringJ.AutoSize = True
        Me.lblStringJ.Location = New System.Drawing.Point(6, 381)
        Me.lblStringJ.Name = "lblStringJ"
        Me.lblStringJ.Size = New System.Drawing.Size(48, 12)
        Me.lblStringJ.TabIndex = 81
        Me.lblStringJ.Text = "文字列J"
        '
        'lblStringI
        '
        Me.lblStringI.AutoSize = True
        Me.lblStringI.Location = New System.Drawing.Point(6, 351)
        Me.lblStringI.Name = "lblStringI"
        Me.lblStringI.Size = New System.Drawing.Size(44, 12)
        Me.lblStringI.TabIndex = 80
        Me.lblStringI.Text = "文字列I"
        '
        'lblStringH
        '
        Me.lblStringH.AutoSize = True
        Me.lblStringH.Location = New System.Drawing.Point(5, 321)
        Me.lblStringH.Name = "lblStringH"
        Me.lblStringH.Size = New System.Drawing.Size(49, 12)
        Me.lblStringH.TabIndex = 79
        Me.lblStringH.Text = "文字列H"
        '
        'lblStringG
        '
        Me.lblStringG.AutoSize = True
        Me.lblStringG.Location = New System.Drawing.Point(5, 291)
        Me.lblStringG.Name = "lblStringG"
        Me.lblStringG.Size = New System.Drawing.Size(49, 12)
        Me.lblStringG.TabIndex = 78
        Me.lblStringG.Text = "文字列G"
        '
        'lblStringF
        '
        Me.lblStringF.AutoSize = True
        Me.lblStringF.Location = New System.Drawing.Point(5, 261)
        Me.lblStringF.Name = "lblStringF"
        Me.lblStringF.Size = New System.Drawing.Size(48, 12)
        Me.lblStringF.TabIndex = 77
        Me.lblStringF.Text = "文字列F"
        '
        'lblStringE
        '
        Me.lblStringE.AutoSize = True
        Me.lblStringE.Location = New System.Drawing.Point(6, 231)
        Me.lblStringE.Name = "lblStringE"
        Me.lblStringE.Size = New System.Drawing.Size(48, 12)
        Me.lblStringE.TabIndex = 76
        Me.lblStringE.Text = "文字列E"
        '
        'lblStringD
        '
        Me.lblStringD.AutoSize = True
        Me.lblStringD.Location = New System.Drawing.Point(6, 201)
        Me.lblStringD.Name = "lblStringD"
        Me.lblStringD.Size = New System.Drawing.Size(49, 12)
        Me.lblStringD.TabIndex = 75
        Me.lblStringD.Text = "文字列D"
        '
        'lblStringC
        '
        Me.lblStringC.AutoSize = True
        Me.lblStringC.Location = New System.Drawing.Point(5, 171)
        Me.lblStringC.Name = "lblStringC"
        Me.lblStringC.Size = New System.Drawing.Size(49, 12)
        Me.lblStringC.TabIndex = 74
        Me.lblStringC.Text = "文字列C"
        '
        'lblStringB
        '
        Me.lblStringB.AutoSize = True
        Me.lblStringB.Location = New System.Drawing.Point(5, 141)
        Me.lblStringB.Name = "lblStringB"
        Me.lblStringB.Size = New System.Drawing.Size(49, 12)
        Me.lblStringB.TabIndex = 73
        Me.lblStringB.Text = "文字列B"
        '
        'txtFacilityName
        '
        Me.txtFacilityName.Location = New System.Drawing.Point(69, 37)
        Me.txtFacilityName.MaxLength = 127
        Me.txtFacilityName.Name = "txtFacilityName"
        Me.txtFacilityName.Size = New System.Drawing.Size(723, 19)
        Me.txtFacilityName.TabIndex = 31
        '
        'lblFacilityName
        '
        Me.lblFacilityName.AutoSize = True
        Me.lblFacilityName.Location = New System.Drawing.Point(5, 37)
        Me.lblFacilityName.Name = "lblFacilityName"
        Me.lblFacilityName.Size = New System.Drawing.Size(53, 12)
        Me.lblFacilityName.TabIndex = 71
        Me.lblFacilityName.Text = "施設名称"
        '
        'txtYobi
        '
        Me.txtYobi.Location = New System.Drawing.Point(69, 418)
        Me.txtYobi.MaxLength = 254
        Me.txtYobi.Multiline = True
        Me.txtYobi.Name = "txtYobi"
        Me.txtYobi.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtYobi.Size = New System.Drawing.Size(722, 30)
        Me.txtYobi.TabIndex = 52
        '
        'lblYobi
        '
        Me.lblYobi.AutoSize = True
        Me.lblYobi.Location = New System.Drawing.Point(5, 421)
        Me.lblYobi.Name = "lblYobi"
        Me.lblYobi.Size = New System.Drawing.Size(29, 12)
        Me.lblYobi.TabIndex = 69
        Me.lblYobi.Text = "予備"
        '
        'txtStringJ
        '
        Me.txtStringJ.Location = New System.Drawing.Point(69, 378)
        Me.txtStringJ.MaxLength = 256
        Me.txtStringJ.Multiline = True
        Me.txtStringJ.Name = "txtStringJ"
        Me.txtStringJ.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStringJ.Size = New System.Drawing.Size(722, 30)
        Me.txtStringJ.TabIndex = 51
        '
        'txtStringI
        '
        Me.txtStringI.Location = New System.Drawing.Point(69, 348)
        Me.txtStringI.MaxLength = 256
        Me.txtStringI.Multiline = True
        Me.txtStringI.Name = "txtStringI"
        Me.txtStringI.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStringI.Size = New System.Drawing.Size(722, 30)
        Me.txtStringI.TabIndex = 50
        '
        'txtStringH
        '
        Me.txtStringH.Location = New System.Drawing.Point(69, 318)
        Me.txtStringH.MaxLength = 256
        Me.txtStringH.Multiline = True
        Me.txtStringH.Name = "txtStringH"
        Me.txtStringH.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStringH.Size = New System.Drawing.Size(722, 30)
        Me.txtStringH.TabIndex = 49
        '
        'txtStringG
        '
        Me.txtStringG.Location = New System.Drawing.Point(69, 288)
        Me.txtStringG.MaxLength = 256
        Me.txtStringG.Multiline = True
        Me.txtStringG.Name = "txtStringG"
        Me.txtStringG.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStringG.Size = New System.Drawing.Size(722, 30)
        Me.txtStringG.TabIndex = 48
        '
        'txtStringF
        '
        Me.txtStringF.Location = New System.Drawing.Point(69, 258)
        Me.txtStringF.MaxLength = 256
        Me.txtStringF.Multiline = True
        Me.txtStringF.Name = "txtStringF"
        Me.txtStringF.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStringF.Size = New System.Drawing.Size(722, 30)
        Me.txtStringF.TabIndex = 47
        '
        'txtStringE
        '
        Me.txtStringE.Location = New System.Drawing.Point(69, 228)
        Me.txtStringE.MaxLength = 256
        Me.txtStringE.Multiline = True
        Me.txtStringE.Name = "txtStringE"
        Me.txtStringE.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStringE.Size = New System.Drawing.Size(722, 30)
        Me.txtStringE.TabIndex = 46
        '
        'txtStringD
        '
        Me.txtStringD.Location = New System.Drawing.Point(69, 198)
        Me.txtStringD.MaxLength = 256
        Me.txtStringD.Multiline = True
        Me.txtStringD.Name = "txtStringD"
        Me.txtStringD.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStringD.Size = New System.Drawing.Size(722, 30)
        Me.txtStringD.TabIndex = 45
        '
        'txtStringC
        '
        Me.txtStringC.Location = New System.Drawing.Point(69, 168)
        Me.txtStringC.MaxLength = 256
        Me.txtStringC.Multiline = True
        Me.txtStringC.Name = "txtStringC"
        Me.txtStringC.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStringC.Size = New System.Drawing.Size(722, 30)
        Me.txtStringC.TabIndex = 44
        '
        'txtStringB
        '
        Me.txtStringB.Location = New System.Drawing.Point(69, 138)
        Me.txtStringB.MaxLength = 256
        Me.txtStringB.Multiline = True
        Me.txtStringB.Name = "txtStringB"
        Me.txtStringB.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStringB.Size = New System.Drawing.Size(722, 30)
        Me.txtStringB.TabIndex = 43
        '
        'txtNumber10
        '
        Me.txtNumber10.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNumber10.Location = New System.Drawing.Point(686, 84)
        Me.txtNumber10.MaxLength = 16
        Me.txtNumber10.Name = "txtNumber10"
        Me.txtNumber10.Size = New System.Drawing.Size(105, 19)
        Me.txtNumber10.TabIndex = 41
        '
        'txtNumber09
        '
        Me.txtNumber09.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNumber09.Location = New System.Drawing.Point(527, 84)
        Me.txtNumber09.MaxLength = 16
        Me.txtNumber09.Name = "txtNumber09"
        Me.txtNumber09.Size = New System.Drawing.Size(105, 19)
        Me.txtNumber09.TabIndex = 40
        '
        'txtNumber08
        '
        Me.txtNumber08.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNumber08.Location = New System.Drawing.Point(366, 84)
        Me.txtNumber08.MaxLength = 16
        Me.txtNumber08.Name = "txtNumber08"
        Me.txtNumber08.Size = New System.Drawing.Size(105, 19)
        Me.txtNumber08.TabIndex = 39
        '
        'txtNumber07
        '
        Me.txtNumber07.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNumber07.Location = New System.Drawing.Point(205, 84)
        Me.txtNumber07.MaxLength = 16
        Me.txtNumber07.Name = "txtNumber07"
        Me.txtNumber07.Size = New System.Drawing.Size(105, 19)
        Me.txtNumber07.TabIndex = 38
        '
        'txtNumber06
        '
        Me.txtNumber06.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNumber06.Location = New System.Drawing.Point(46, 84)
        Me.txtNumber06.MaxLength = 16
        Me.txtNumber06.Name = "txtNumber06"
        Me.txtNumber06.Size = New System.Drawing.Size(105, 19)
        Me.txtNumber06.TabIndex = 37
        '
        'txtNumber05
        '
        Me.txtNumber05.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNumber05.Location = New System.Drawing.Point(686, 62)
        Me.txtNumber05.MaxLength = 16
        Me.txtNumber05.Name = "txtNumber05"
        Me.txtNumber05.Size = New System.Drawing.Size(105, 19)
        Me.txtNumber05.TabIndex = 36
        '
        'txtNumber04
        '
        Me.txtNumber04.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNumber04.Location = New System.Drawing.Point(527, 62)
        Me.txtNumber04.MaxLength = 16
        Me.txtNumber04.Name = "txtNumber04"
        Me.txtNumber04.Size = New System.Drawing.Size(105, 19)
        Me.txtNumber04.TabIndex = 35
        '
        'txtNumber03
        '
        Me.txtNumber03.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNumber03.Location = New System.Drawing.Point(366, 62)
        Me.txtNumber03.MaxLength = 16
        Me.txtNumber03.Name = "txtNumber03"
        Me.txtNumber03.Size = New System.Drawing.Size(105, 19)
        Me.txtNumber03.TabIndex = 34
        '
        'txtNumber02
        '
        Me.txtNumber02.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNumber02.Location = New System.Drawing.Point(205, 62)
        Me.txtNumber02.MaxLength = 16
        Me.txtNumber02.Name = "txtNumber02"
        Me.txtNumber02.Size = New System.Drawing.Size(105, 19)
        Me.txtNumber02.TabIndex = 33
        '
        'txtStringA
        '
        Me.txtStringA.Location = New System.Drawing.Point(69, 108)
        Me.txtStringA.MaxLength = 256
        Me.txtStringA.Multiline = True
        Me.txtStringA.Name = "txtStringA"
        Me.txtStringA.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStringA.Size = New System.Drawing.Size(722, 30)
        Me.txtStringA.TabIndex = 42
        '
        'lblStringA
        '
        Me.lblStringA.AutoSize = True
        Me.lblStringA.Location = New System.Drawing.Point(5, 111)
        Me.lblStringA.Name = "lblStringA"
        Me.lblStringA.Size = New System.Drawing.Size(49, 12)
        Me.lblStringA.TabIndex = 49
        Me.lblStringA.Text = "文字列A"
        '
        'lblNumber10
        '
        Me.lblNumber10.AutoSize = True
        Me.lblNumber10.Location = New System.Drawing.Point(642, 87)
        Me.lblNumber10.Name = "lblNumber10"
        Me.lblNumber10.Size = New System.Drawing.Size(41, 12)
        Me.lblNumber10.TabIndex = 48
        Me.lblNumber10.Text = "数値10"
        '
        'lblNumber09
        '
        Me.lblNumber09.AutoSize = True
        Me.lblNumber09.Location = New System.Drawing.Point(486, 87)
        Me.lblNumber09.Name = "lblNumber09"
        Me.lblNumber09.Size = New System.Drawing.Size(35, 12)
        Me.lblNumber09.TabIndex = 47
        Me.lblNumber09.Text = "数値9"
        '
        'lblNumber08
        '
        Me.lblNumber08.AutoSize = True
        Me.lblNumber08.Location = New System.Drawing.Point(325, 87)
        Me.lblNumber08.Name = "lblNumber08"
        Me.lblNumber08.Size = New System.Drawing.Size(35, 12)
        Me.lblNumber08.TabIndex = 46
        Me.lblNumber08.Text = "数値8"
        '
        'lblNumber07
        '
        Me.lblNumber07.AutoSize = True
        Me.lblNumber07.Location = New System.Drawing.Point(164, 87)
        Me.lblNumber07.Name = "lblNumber07"
        Me.lblNumber07.Size = New System.Drawing.Size(35, 12)
        Me.lblNumber07.TabIndex = 45
        Me.lblNumber07.Text = "数値7"
        '
        'lblNumber06
        '
        Me.lblNumber06.AutoSize = True
        Me.lblNumber06.Location = New System.Drawing.Point(6, 87)
        Me.lblNumber06.Name = "lblNumber06"
        Me.lblNumber06.Size = New System.Drawing.Size(35, 12)
        Me.lblNumber06.TabIndex = 44
        Me.lblNumber06.Text = "数値6"
        '
        'lblNumber05
        '
        Me.lblNumber05.AutoSize = True
        Me.lblNumber05.Location = New System.Drawing.Point(642, 65)
        Me.lblNumber05.Name = "lblNumber05"
        Me.lblNumber05.Size = New System.Drawing.Size(35, 12)
        Me.lblNumber05.TabIndex = 43
        Me.lblNumber05.Text = "数値5"
        '
        'lblNumber04
        '
        Me.lblNumber04.AutoSize = True
        Me.lblNumber04.Location = New System.Drawing.Point(486, 65)
        Me.lblNumber04.Name = "lblNumber04"
        Me.lblNumber04.Size = New System.Drawing.Size(35, 12)
        Me.lblNumber04.TabIndex = 42
        Me.lblNumber04.Text = "数値4"
        '
        'lblNumber03
        '
        Me.lblNumber03.AutoSize = True
        Me.lblNumber03.Location = New System.Drawing.Point(325, 65)
        Me.lblNumber03.Name = "lblNumber03"
        Me.lblNumber03.Size = New System.Drawing.Size(35, 12)
        Me.lblNumber03.TabIndex = 41
        Me.lblNumber03.Text = "数値3"
        '
        'lblNumber02
        '
        Me.lblNumber02.AutoSize = True
        Me.lblNumber02.Location = New System.Drawing.Point(164, 65)
        Me.lblNumber02.Name = "lblNumber02"
        Me.lblNumber02.Size = New System.Drawing.Size(35, 12)
        Me.lblNumber02.TabIndex = 40
        Me.lblNumber02.Text = "数値2"
        '
        'txtNumber01
        '
        Me.txtNumber01.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNumber01.Location = New System.Drawing.Point(46, 62)
        Me.txtNumber01.MaxLength = 16
        Me.txtNumber01.Name = "txtNumber01"
        Me.txtNumber01.Size = New System.Drawing.Size(105, 19)
        Me.txtNumber01.TabIndex = 32
        '
        'lblNumber01
        '
        Me.lblNumber01.AutoSize = True
        Me.lblNumber01.Location = New System.Drawing.Point(6, 65)
        Me.lblNumber01.Name = "lblNumber01"
        Me.lblNumber01.Size = New System.Drawing.Size(35, 12)
        Me.lblNumber01.TabIndex = 38
        Me.lblNumber01.Text = "数値1"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Location = New System.Drawing.Point(676, 620)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(73, 25)
        Me.cmdUpdate.TabIndex = 3
        Me.cmdUpdate.Text = "登録"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(759, 620)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "キャンセル"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'FrmMakeIndexXML
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(841, 657)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMakeIndexXML"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "業務/工事管理.xmlの作成"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupD1.ResumeLayout(False)
        Me.GroupD1.PerformLayout()
        Me.GroupC1.ResumeLayout(False)
        Me.GroupC1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupD2.ResumeLayout(False)
        Me.GroupD2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
