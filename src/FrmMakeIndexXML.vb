' Lets the user create or update one of two kinds of index XML, D or C, picked by two radio
' buttons that set the shared flags M_IndexXML.MODE_Index_D and MODE_Index_C and switch which
' group box is shown. On load the form fills its combo boxes. In new mode it then reads a template
' XML from the application folder; otherwise it shows existing data read-only through SetData. The
' update button checks required input, settles the work folder and stores it in
' M_Path.RealIndexFilePath, then writes the XML to the path M_Path derives from it. In new mode it
' also copies the DTD, creates folders, records the folder as recent, and hands control to
' MDIParentForm.
Partial Public Class FrmMakeIndexXML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in a fixed order: input gate, folder choice, RealIndexFilePath assignment, XML write,
    ''' then the new-mode extras. Each later step reads the folder stored by the earlier one, so the
    ''' steps cannot be reordered.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click

        Dim SaveFolder As String = ""

        ' The body runs only when IsInputRequired returns True. Otherwise the warning box, having
        ' only an OK button, returns OK, the comparison is False, and the click does nothing.
        If (IsInputRequired()) OrElse (MessageBox.Show("必須項目が入力されていません。", "必須項目の入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) <> DialogResult.OK) Then

            '______________________________________________________________________________________
            '   フォルダ
            '--------------------------------------------------------------------------------------

            If (M_IndexXML.MODE_Index_D) Then

                ' In new mode the box still holds the "(未登録)" placeholder set by Init_MODE_NEW.
                ' Clearing it makes the empty check below force a folder choice.
                If (MODE_NEW) Then
                    txtFolder.Text = ""
                End If

                If (txtFolder.Text = "") Then
                    ' The text box is checked again after SelectIndexFolder returns True. If it is
                    ' still empty, the OK-only warning returns OK and the handler exits, so
                    ' SaveFolder is never left empty here.
                    If (SelectIndexFolder() = False) OrElse (txtFolder.Text = "" AndAlso (MessageBox.Show("作業フォルダを指定してください。", "ファイルの指定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) = DialogResult.OK)) Then
                        Exit Sub
                    End If
                End If

                SaveFolder = txtFolder.Text

            End If

            ' This block is not exclusive with the D block. If both flags were True, the C folder
            ' would overwrite SaveFolder.
            If (M_IndexXML.MODE_Index_C) Then

                If (MODE_NEW) Then
                    txtFolderC.Text = ""
                End If

                If (txtFolderC.Text = "") Then
                    If (SelectIndexFolder() = False) OrElse (txtFolderC.Text = "" AndAlso (MessageBox.Show("作業フォルダを指定してください。", "ファイルの指定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) = DialogResult.OK)) Then
                        Exit Sub
                    End If
                End If

                SaveFolder = txtFolderC.Text

            End If

            '______________________________________________________________________________________
            '  ディレクトリを作成
            '--------------------------------------------------------------------------------------


            M_Path.RealIndexFilePath = SaveFolder


            '______________________________________________________________________________________
            '  索引XMLファイルを作成してデータを記録
            '--------------------------------------------------------------------------------------

            dSet_Photo = Nothing
            dSet_Drawing = Nothing


            Me.MdiParent = Me.MdiParent


            ' ElseIf gives D precedence. Both writers take the path M_Path builds from the
            ' RealIndexFilePath assigned above, so that assignment must stay before these calls.
            If (M_IndexXML.MODE_Index_D) Then

                MakeIndex_D_XML(M_Path.getRealIndexXmlPath)

            ElseIf (M_IndexXML.MODE_Index_C) Then

                MakeIndex_C_XML(M_Path.getRealIndexXmlPath)

            End If

            '______________________________________________________________________________________
            '   新規：フォルダを作成
            '--------------------------------------------------------------------------------------

            If (MODE_NEW) Then

                ' The overwrite argument True replaces a DTD already in the target folder instead
                ' of raising an IOException.
                IO.File.Copy(M_Path.GetAppDtdFilePath, M_Path.GetRealDtdFilePath, True)

                If (M_IndexXML.MODE_Index_D) Then
                    MakeFolder_D()
                End If

                If (M_IndexXML.MODE_Index_C) Then
                    MakeFolder_C()
                End If

                ' The folder is added to the recent list only after the XML, DTD and subfolders
                ' have been written.
                M_IniInfo.AddRecentFile(SaveFolder)

            End If

            '______________________________________________________________________________________
            '　   記録が終わったらメッセージを表示
            '______________________________________________________________________________________

            MessageBox.Show("管理ファイルを作成／更新しました", "管理ファイルの作成", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Only new mode leaves the form. In update mode it stays open after the message.
            If (MODE_NEW) Then

                If (IS_MODE_COPY) Then
                    CopyToTemporaryFolder()
                End If

                ' The form is closed and disposed before the parent is shown. ShowDialog then
                ' blocks this handler until that parent form closes.
                Me.Close()
                Me.Dispose()
                MDIParentForm.ShowDialog()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler. Each call follows whichever button is checked at that
    ''' moment, so once both events have fired, the two flags match the checked button and exactly
    ''' one group is visible.
    ''' </summary>
    Private Sub opt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optC.CheckedChanged, optD.CheckedChanged

        If (optD.Checked = True) Then

            M_IndexXML.MODE_Index_D = True
            M_IndexXML.MODE_Index_C = False

            Me.GroupD1.Visible = True
            Me.GroupD1.Width = 794
            Me.GroupC1.Visible = False

        End If
        If (optC.Checked = True) Then

            M_IndexXML.MODE_Index_D = False
            M_IndexXML.MODE_Index_C = True

            Me.GroupD1.Visible = False
            Me.GroupC1.Visible = True
            Me.GroupC1.Width = 794
            ' Moving GroupC1 to GroupD1's left edge makes the two groups occupy the same spot when
            ' they are swapped.
            Me.GroupC1.Left = GroupD1.Left
        End If
    End Sub

    Private Sub FrmMakeIndexXML_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Publishes this instance through the shared SaveForm reference for use outside the form.
        SaveForm = Me

        Me.ShowIcon = False
        Me.ControlBox = False
        Me.Dock = DockStyle.Fill

        'すべてのコントロールにイベント追加
        For Each ctrl As Control In GetAllControls(Me)

            'テキストボックスの場合
            If (TypeOf ctrl Is TextBox) Then

                'Validatingイベントを追加する
                AddHandler DirectCast(ctrl, TextBox).Validating, AddressOf txtBox_Validating


            End If

        Next ctrl


        '―――――――――――――――――――――――――――――――――
        '初期状態
        '―――――――――――――――――――――――――――――――――

        Me.GroupC1.Visible = False

        ' Setting Checked raises CheckedChanged only when the value actually changes. That is why
        ' GroupC1's visibility and GroupD1's width are also set directly here, in case the button
        ' was already checked.
        If (M_IndexXML.MODE_Index_D) Then

            Me.optD.Checked = True

        ElseIf (M_IndexXML.MODE_Index_C) Then

            Me.optC.Checked = True

        End If

        Me.Focus()

        ' The OK/Cancel group starts disabled. The branch below enables it again: in new mode
        ' through Init_MODE_NEW, otherwise directly.
        Me.GroupBox2.Enabled = False

        Me.GroupD1.Width = 794

        DesignForm()

        If (MODE_NEW) Then

            Init_MODE_NEW()

        Else
            ' Existing index: the input group and every button are disabled, so the data loaded by
            ' SetData is display-only.
            Me.GroupBox1.Enabled = False

            'OK, Cancelのボタン制御

            Me.GroupBox2.Enabled = True
            Me.cmdUpdate.Enabled = False    '　OKボタン
            Me.cmdCancel.Enabled = False


            Me.cmdFolder.Enabled = False

            ' SetData runs after DesignForm, so the combo boxes already hold their items when data
            ' is placed into them.
            SetData()

        End If

    End Sub

    ''' <summary>
    ''' The handler is empty, so visibility changes trigger nothing here.
    ''' </summary>
    Private Sub FrmMakeIndexXML_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

    End Sub

    Private Sub Init_MODE_NEW()

        Dim appF As String = My.Application.Info.DirectoryPath
        Dim xmlFile As String = ""

        If (M_IndexXML.MODE_Index_D) Then

            ' The template XML comes from the application's own folder, and the mode decides which
            ' file is read. If neither flag is set, xmlFile stays empty when it is passed to
            ' ReadIndexXML.
            xmlFile = appF & "\業務管理.XML"
            Me.txtFolder.Text = "(未登録)"

        ElseIf (M_IndexXML.MODE_Index_C) Then

            xmlFile = appF & "\工事管理.XML"
            Me.txtFolderC.Text = "(未登録)"

        End If

        M_IndexXML.ReadIndexXML(xmlFile)

        Me.GroupBox2.Enabled = True
        ' Only new mode enables the OK button. In update mode Load leaves it disabled.
        Me.cmdUpdate.Enabled = True

    End Sub

    Private Sub DesignForm()

        ' Items are appended on every call, so the lists are correct only because Load calls this
        ' once per instance.
        Me.ComboDesignContents.Items.Add("1:調査設計")
        Me.ComboDesignContents.Items.Add("2:地質調査")
        Me.ComboDesignContents.Items.Add("3:測量")
        Me.ComboDesignContents.Items.Add("4:その他")
        Me.ComboDesignContents.Items.Add("5:補償コンサルタント業務")


        ' Each item holds its code before the colon, so the item text alone carries both the code
        ' and its label.
        Me.ComboDesignCode.Items.Add("0100000:河川、砂防及び海岸")
        Me.ComboDesignCode.Items.Add("0200000:港湾及び空港")
        Me.ComboDesignCode.Items.Add("0300000:電力土木")
        Me.ComboDesignCode.Items.Add("0400000:道路")
        Me.ComboDesignCode.Items.Add("0500000:鉄道")
        Me.ComboDesignCode.Items.Add("0600000:上水道及び工業用水道")
        Me.ComboDesignCode.Items.Add("0700000:下水道")
        Me.ComboDesignCode.Items.Add("0800000:農業土木")
        Me.ComboDesignCode.Items.Add("0900000:森林土木")
        Me.ComboDesignCode.Items.Add("1000000:造園")
        Me.ComboDesignCode.Items.Add("1100000:都市・地域計画及び都市整備")
        Me.ComboDesignCode.Items.Add("1200000:地質")
        Me.ComboDesignCode.Items.Add("1300000:土質及び基礎")
        Me.ComboDesignCode.Items.Add("1400000:鋼構造・コンクリート")
        Me.ComboDesignCode.Items.Add("1500000:トンネル")
        Me.ComboDesignCode.Items.Add("1600000:施工計画、施工設備及び積算")
        Me.ComboDesignCode.Items.Add("1700000:建設環境")
        Me.ComboDesignCode.Items.Add("1800000:建設機械")
        Me.ComboDesignCode.Items.Add("1900000:水産土木")
        Me.ComboDesignCode.Items.Add("2000000:電気・電子")
        Me.ComboDesignCode.Items.Add("3100000:建設電気通信")
        Me.ComboDesignCode.Items.Add("3200000:廃棄物")
        Me.ComboDesignCode.Items.Add("3300000:衛生工学(廃棄物以外)")
        Me.ComboDesignCode.Items.Add("3400000:応用理学(地質以外)")
        Me.ComboDesignCode.Items.Add("3500000:情報")
        Me.ComboDesignCode.Items.Add("3600000:防災")
        Me.ComboDesignCode.Items.Add("3700000:測量")
        Me.ComboDesignCode.Items.Add("3900000:補償")
        Me.ComboDesignCode.Items.Add("9900000:その他")


        ' ComboJigyoShubetsuC below gets the same three entries for the C group, so the two lists
        ' must be edited together.
        Me.ComboJigyoShubetsu.Items.Add("補助事業")
        Me.ComboJigyoShubetsu.Items.Add("市単独事業")
        Me.ComboJigyoShubetsu.Items.Add("その他")

        Me.ComboJigyoShubetsuC.Items.Add("補助事業")
        Me.ComboJigyoShubetsuC.Items.Add("市単独事業")
        Me.ComboJigyoShubetsuC.Items.Add("その他")


        ' ComboFieldC and ComboKindC belong to the C group only. They have no D counterparts here.
        Me.ComboFieldC.Items.Add("河川")
        Me.ComboFieldC.Items.Add("道路")
        Me.ComboFieldC.Items.Add("砂防・地滑り")
        Me.ComboFieldC.Items.Add("上水・工業用水")
        Me.ComboFieldC.Items.Add("下水道")
        Me.ComboFieldC.Items.Add("農業農村整備")
        Me.ComboFieldC.Items.Add("鉄道・軌道")
        Me.ComboFieldC.Items.Add("発電")
        Me.ComboFieldC.Items.Add("空港")
        Me.ComboFieldC.Items.Add("海岸")
        Me.ComboFieldC.Items.Add("港湾")
        Me.ComboFieldC.Items.Add("海洋")
        Me.ComboFieldC.Items.Add("その他のライフライン")
        Me.ComboFieldC.Items.Add("造園(余暇施設含む)")
        Me.ComboFieldC.Items.Add("産業廃棄物")
        Me.ComboFieldC.Items.Add("建築")
        Me.ComboFieldC.Items.Add("機械")
        Me.ComboFieldC.Items.Add("電気")
        Me.ComboFieldC.Items.Add("通信")
        Me.ComboFieldC.Items.Add("その他")


        Me.ComboKindC.Items.Add("土木一式工事")
        Me.ComboKindC.Items.Add("建築一式工事")
        Me.ComboKindC.Items.Add("大工工事")
        Me.ComboKindC.Items.Add("左官工事")
        Me.ComboKindC.Items.Add("どび・土工・コンクリート工事")
        Me.ComboKindC.Items.Add("石工事")
        Me.ComboKindC.Items.Add("屋根工事")
        Me.ComboKindC.Items.Add("電気工事")
        Me.ComboKindC.Items.Add("管工事")
        Me.ComboKindC.Items.Add("タイル・れんが・ブロック工事")
        Me.ComboKindC.Items.Add("鉄構造物工事")
        Me.ComboKindC.Items.Add("鉄筋工事")
        Me.ComboKindC.Items.Add("舗装工事")
        Me.ComboKindC.Items.Add("浚渫工事")
        Me.ComboKindC.Items.Add("板金工事")
        Me.ComboKindC.Items.Add("ガラス工事")
        Me.ComboKindC.Items.Add("塗装工事")
        Me.ComboKindC.Items.Add("防水工事")
        Me.ComboKindC.Items.Add("内装仕上工事")
        Me.ComboKindC.Items.Add("機械器具設置工事")
        Me.ComboKindC.Items.Add("熱絶縁工事")
        Me.ComboKindC.Items.Add("電気通信工事")
        Me.ComboKindC.Items.Add("造園工事")
        Me.ComboKindC.Items.Add("さく井工事")
        Me.ComboKindC.Items.Add("建具工事")
        Me.ComboKindC.Items.Add("水道施設工事")
        Me.ComboKindC.Items.Add("消防施設工事")
        Me.ComboKindC.Items.Add("清掃施設工事")
        Me.ComboKindC.Items.Add("その他")


    End Sub

End Class
