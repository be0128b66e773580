' Fills an in-memory index document from the form's controls and saves it, builds the sub-folder
' tree with its photo and drawing management files, checks required input, and handles the form's
' buttons and key filters. MakeIndex_C_XML reads the class-level xmlDoc, overwrites the first
' element of each known tag with a control's value, and writes the whole document out as indented
' Shift_JIS. The two folder builders resolve every location through M_Path.GetRealFolderPath and
' create only the folders that are missing, while the management XML files are opened for append
' on every call. IsInputRequired chooses its required field set from M_IniInfo.IsDataNoCheck and
' the M_IndexXML mode flags.
Imports System.IO
Imports System.Xml
Partial Public Class FrmMakeIndexXML
    Inherits System.Windows.Forms.Form
#Region "メソッド"
#Region "index.xmlの作成"
    ''' <summary>
    ''' Writes the class-level xmlDoc to indexXmlPath after copying the construction-mode controls
    ''' into it. Each field updates only the first element with that tag anywhere under the root. A
    ''' tag the loaded document lacks is skipped without error, so the document decides which fields
    ''' appear. Save runs last, so nothing of the document is written when an earlier step throws.
    ''' </summary>
    Public Sub MakeIndex_C_XML(indexXmlPath As String)
        ' 書き込むXMLファイルを開く(Shift_JIS、インデント有り)
        Dim objXmlTxtWriter As New XmlTextWriter(indexXmlPath, System.Text.Encoding.GetEncoding("Shift_Jis"))
        Dim ndList As XmlNodeList
        Dim dtValue As DateTime

        ' The writer is created before Try, so a failure to open the path, such as a missing
        ' folder or a locked file, goes to the caller and not to the Catch below.
        Try
            ' These layout settings must be set before Save streams the document through this
            ' writer, because they control the saved file's indentation.
            objXmlTxtWriter.Formatting = Formatting.Indented
            objXmlTxtWriter.Indentation = 4
            ' xmlDoc must already be loaded before this call. It is changed in place, so the
            ' form's copy keeps these values after the save.
            Dim objRoot As XmlElement = xmlDoc.DocumentElement

            '発注年度
            ndList = objRoot.GetElementsByTagName("発注年度")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtOrderYear.Text
            End If

            '工事名称
            ndList = objRoot.GetElementsByTagName("工事名称")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtWorkNameC.Text
            End If

            '契約番号
            ndList = objRoot.GetElementsByTagName("契約番号")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtContractNumberC.Text
            End If

            '住所
            ndList = objRoot.GetElementsByTagName("住所")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtAddressC.Text
            End If

            '工事開始日
            dtValue = DateTimeFromC.Value
            ' Builds a yyyy-MM-dd string from the picker and writes it back into the text box as
            ' well, so the box shows exactly what goes into the XML. For example, 5 April 2023
            ' becomes 2023-04-05.
            txtDateFromC.Text = String.Format("{0}-{1}-{2}", dtValue.Year, Format(dtValue.Month, "00"), Format(dtValue.Day, "00"))
            ndList = objRoot.GetElementsByTagName("工期開始日")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtDateFromC.Text
            End If

            '工事終了日
            dtValue = DateTimeToC.Value
            ' Same formatting for the end date. For example, 31 March 2024 gives 2024-03-31.
            txtDateToC.Text = String.Format("{0}-{1}-{2}", dtValue.Year, Format(dtValue.Month, "00"), Format(dtValue.Day, "00"))
            ndList = objRoot.GetElementsByTagName("工期終了日")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtDateToC.Text
            End If

            '西側境界座標経度
            ndList = objRoot.GetElementsByTagName("西側境界座標経度")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtWestC.Text
            End If

            '右側境界座標経度
            ndList = objRoot.GetElementsByTagName("東側境界座標経度")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtEastC.Text
            End If

            '北側境界座標緯度
            ndList = objRoot.GetElementsByTagName("北側境界座標緯度")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtNorthC.Text
            End If

            '下側境界座標緯度
            ndList = objRoot.GetElementsByTagName("南側境界座標緯度")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtSouthC.Text
            End If

            '施設名称
            ndList = objRoot.GetElementsByTagName("施設名称")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtFacilityName.Text
            End If

            '発注部署名
            ndList = objRoot.GetElementsByTagName("発注部署名")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtOrderPostC.Text
            End If

            '請負者名
            ndList = objRoot.GetElementsByTagName("請負者名")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtCompanyNameC.Text
            End If

            '工事分野
            ndList = objRoot.GetElementsByTagName("工事分野")
            If ndList.Count > 0 Then
                ' With nothing selected, the element keeps whatever text the loaded document or an
                ' earlier save left there; it is not cleared.
                If ComboFieldC.SelectedItem <> Nothing Then
                    ndList.Item(0).InnerText = ComboFieldC.SelectedItem.ToString
                End If
            End If

            '工事業種
            ndList = objRoot.GetElementsByTagName("工事業種")
            If ndList.Count > 0 Then
                ' Same rule for the kind combo: no selection leaves the element untouched.
                If ComboKindC.SelectedItem <> Nothing Then
                    ndList.Item(0).InnerText = ComboKindC.SelectedItem.ToString
                End If
            End If

            '工事内容
            ndList = objRoot.GetElementsByTagName("工事内容")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtContentsC.Text
            End If
            '事業種別
            ndList = objRoot.GetElementsByTagName("事業種別")
            If ndList.Count > 0 Then
                ' Maps list position to code: index 0 writes "1", index 1 writes "2" and index 2
                ' writes "0". Any other index, including -1 for no selection, leaves the element
                ' as it was. Reordering the combo's items therefore changes the codes that are
                ' written.
                Select Case ComboJigyoShubetsuC.SelectedIndex
                    Case 0
                        ndList.Item(0).InnerText = "1"
                    Case 1
                        ndList.Item(0).InnerText = "2"
                    Case 2
                        ndList.Item(0).InnerText = "0"
                End Select
            End If

            '数値1～数値10
            ndList = objRoot.GetElementsByTagName("数値1")
            ' The ten numeric fields are copied as typed, with no conversion. An empty box writes
            ' an empty element.
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtNumber01.Text
            End If
            ndList = objRoot.GetElementsByTagName("数値2")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtNumber02.Text
            End If
            ndList = objRoot.GetElementsByTagName("数値3")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtNumber03.Text
            End If
            ndList = objRoot.GetElementsByTagName("数値4")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtNumber04.Text
            End If
            ndList = objRoot.GetElementsByTagName("数値5")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtNumber05.Text
            End If
            ndList = objRoot.GetElementsByTagName("数値6")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtNumber06.Text
            End If
            ndList = objRoot.GetElementsByTagName("数値7")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtNumber07.Text
            End If
            ndList = objRoot.GetElementsByTagName("数値8")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtNumber08.Text
            End If
            ndList = objRoot.GetElementsByTagName("数値9")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtNumber09.Text
            End If
            ndList = objRoot.GetElementsByTagName("数値10")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtNumber10.Text
            End If

            '文字列A～J
            ndList = objRoot.GetElementsByTagName("文字列A")
            ' The string fields A to J are copied verbatim. XmlDocument escapes markup characters
            ' such as < and & when it saves.
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtStringA.Text
            End If
            ndList = objRoot.GetElementsByTagName("文字列B")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtStringB.Text
            End If
            ndList = objRoot.GetElementsByTagName("文字列C")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtStringC.Text
            End If
            ndList = objRoot.GetElementsByTagName("文字列D")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtStringD.Text
            End If
            ndList = objRoot.GetElementsByTagName("文字列E")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtStringE.Text
            End If
            ndList = objRoot.GetElementsByTagName("文字列F")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtStringF.Text
            End If
            ndList = objRoot.GetElementsByTagName("文字列G")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtStringG.Text
            End If
            ndList = objRoot.GetElementsByTagName("文字列H")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtStringH.Text
            End If
            ndList = objRoot.GetElementsByTagName("文字列I")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtStringI.Text
            End If
            ndList = objRoot.GetElementsByTagName("文字列J")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtStringJ.Text
            End If

            '予備
            ndList = objRoot.GetElementsByTagName("予備")
            If ndList.Count > 0 Then
                ndList.Item(0).InnerText = txtYobi.Text
            End If

            ' Writes the whole document, not only the updated fields, in Shift_JIS with four-space
            ' indentation.
            xmlDoc.Save(objXmlTxtWriter)
        Catch ex As Exception
            ' The error is logged with its full text and shown to the user. The method then
            ' returns normally, so a caller cannot tell from it that the save failed.
            ErrorLog.WriteErrorLog(ex.ToString, Nothing)
            MessageBox.Show(ex.Message & "エラーの詳細はLogフォルダに保存されました。", "エラー")
        Finally
            ' Close runs on every path that got past the writer's construction. It releases the
            ' file handle even after an error.
            objXmlTxtWriter.Close()
        End Try

    End Sub
#End Region

#Region "接続指定属性フォルダの作成"
    ''' <summary>
    ''' 基本測量モードでの既存のパスから接続指定属性フォルダを作成
    ''' </summary>
    Private Sub MakeFolder_D()
        ''ルートのパス取得
        Dim srPath As String = M_Path.GetRealFolderPath(M_Path.SubFolder.PHOTO)
        Dim drPath As String = M_Path.GetRealFolderPath(M_Path.SubFolder.DRAWING)

        Dim sw As StreamWriter

        ' The photo root must exist before the StreamWriter below opens a file inside it.
        If Not Directory.Exists(srPath) Then
            Directory.CreateDirectory(srPath)
        End If

        '写真管理.xmlの作成
        sw = New StreamWriter(srPath & "\写真管理.xml", True, System.Text.Encoding.GetEncoding("Shift_Jis"))
        ' The writer was opened with append set. An existing 写真管理.xml keeps its content and these
        ' lines follow it. A new file gets only this minimal root element.
        sw.WriteLine("<?xml version=""1.0"" encoding=""shift_jis""?>")
        sw.WriteLine("<photodata>")
        ' The tag text carries the tool name and the running assembly's major.minor version. For
        ' example, version 2.3 produces Ver2.3.
        sw.WriteLine("    <ソフトメーカ用TAG>川崎市版受注者向け納品データ作成ツールVer" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "</ソフトメーカ用TAG>")
        sw.WriteLine("</photodata>")
        ' Closing here flushes the file before the same variable is reused for the drawing file.
        sw.Close()

        ''写真フォルダーの作成
        If Not Directory.Exists(M_Path.GetRealFolderPath(M_Path.SubFolder.PHOTO_PIC)) Then
            ' Each folder step checks for the folder first, so a repeated call leaves existing
            ' folders and their files alone. CreateDirectory also creates any missing parent
            ' folders.
            Directory.CreateDirectory(M_Path.GetRealFolderPath(M_Path.SubFolder.PHOTO_PIC))
        End If

        ''図面フォルダーの作成
        If Not Directory.Exists(M_Path.GetRealFolderPath(M_Path.SubFolder.PHOTO_DRA)) Then
            Directory.CreateDirectory(M_Path.GetRealFolderPath(M_Path.SubFolder.PHOTO_DRA))
        End If

        ' The drawing root is checked separately from the photo folders above, just before its XML
        ' file is opened.
        If Not Directory.Exists(drPath) Then
            Directory.CreateDirectory(drPath)
        End If

        '図面管理.xmlの作成
        sw = New StreamWriter(drPath & "\図面管理.xml", True, System.Text.Encoding.GetEncoding("Shift_Jis"))
        sw.WriteLine("<?xml version=""1.0"" encoding=""shift_jis""?>")
        sw.WriteLine("<drawingdata>")
        sw.WriteLine("    <ソフトメーカ用TAG>川崎市版受注者向け納品データ作成ツールVer" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "</ソフトメーカ用TAG>")
        sw.WriteLine("</drawingdata>")
        sw.Close()

        '土質柱状図_BORINGフォルダ作成
        If Not Directory.Exists(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING)) Then
            Directory.CreateDirectory(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING))
        End If

        '土質柱状図_ボーリング交換用データフォルダ作成
        If Not Directory.Exists(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING_BED)) Then
            Directory.CreateDirectory(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING_BED))
        End If

        '土質柱状図_標準貫入試験用データフォルダ作成
        If Not Directory.Exists(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING_BRG)) Then
            Directory.CreateDirectory(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING_BRG))
        End If

        ' BORING_STB is created only when VersionStr equals exactly "K2020-04". For any other
        ' value, the boring tree has no such folder.
        If VersionStr = "K2020-04" Then
            '土質柱状図_原位置試験データフォルダ作成
            If Not Directory.Exists(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING_STB)) Then
                Directory.CreateDirectory(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING_STB))
            End If
        End If
        '土質柱状図_その他フォルダ作成
        If Not Directory.Exists(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING_OTHRS)) Then
            Directory.CreateDirectory(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING_OTHRS))
        End If

        '地質・土質調査報告書_REPORTフォルダ作成
        If Not Directory.Exists(M_Path.GetRealFolderPath(M_Path.SubFolder.REPORT)) Then
            ' Unlike MakeFolder_C, this builder adds the two REPORT folders and no OTHRS folder.
            Directory.CreateDirectory(M_Path.GetRealFolderPath(M_Path.SubFolder.REPORT))
        End If

        '地質・土質調査報告書_原本フォルダ作成
        If Not Directory.Exists(M_Path.GetRealFolderPath(M_Path.SubFolder.REPORT_ORI)) Then
            Directory.CreateDirectory(M_Path.GetRealFolderPath(M_Path.SubFolder.REPORT_ORI))
        End If

    End Sub
    ''' <summary>
    ''' 完成図モードでの既存のパスから接続指定属性フォルダを作成
    ''' </summary>
    Private Sub MakeFolder_C()
        ''ルートのパス取得
        Dim srPath As String = M_Path.GetRealFolderPath(M_Path.SubFolder.PHOTO)
        Dim dwPath As String = M_Path.GetRealFolderPath(M_Path.SubFolder.DRAWING)
        Dim sw As StreamWriter

        ' Here the drawing file is written before the photo file, the reverse of MakeFolder_D. The
        ' same management files result.
        If Not Directory.Exists(dwPath) Then
            Directory.CreateDirectory(dwPath)
        End If

        '図面管理.xmlの作成
        sw = New StreamWriter(dwPath & "\図面管理.xml", True, System.Text.Encoding.GetEncoding("Shift_Jis"))
        sw.WriteLine("<?xml version=""1.0"" encoding=""shift_jis""?>")
        sw.WriteLine("<drawingdata>")
        sw.WriteLine("    <ソフトメーカ用TAG>川崎市版受注者向け納品データ作成ツールVer" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "</ソフトメーカ用TAG>")
        sw.WriteLine("</drawingdata>")
        sw.Close()

        If Not Directory.Exists(srPath) Then
            Directory.CreateDirectory(srPath)
        End If

        '写真管理.xmlの作成
        sw = New StreamWriter(srPath & "\写真管理.xml", True, System.Text.Encoding.GetEncoding("Shift_Jis"))
        sw.WriteLine("<?xml version=""1.0"" encoding=""shift_jis""?>")
        sw.WriteLine("<photodata>")
        sw.WriteLine("    <ソフトメーカ用TAG>川崎市版受注者向け納品データ作成ツールVer" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "</ソフトメーカ用TAG>")
        sw.WriteLine("</photodata>")
        sw.Close()

        ''写真フォルダーの作成
        If Not Directory.Exists(M_Path.GetRealFolderPath(M_Path.SubFolder.PHOTO_PIC)) Then
            Directory.CreateDirectory(M_Path.GetRealFolderPath(M_Path.SubFolder.PHOTO_PIC))
        End If

        ''図面フォルダーの作成
        If Not Directory.Exists(M_Path.GetRealFolderPath(M_Path.SubFolder.PHOTO_DRA)) Then
            Directory.CreateDirectory(M_Path.GetRealFolderPath(M_Path.SubFolder.PHOTO_DRA))
        End If

        '土質柱状図_BORINGフォルダ作成
        If Not Directory.Exists(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING)) Then
            Directory.CreateDirectory(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING))
        End If
        '土質柱状図_ボーリング交換用データフォルダ作成
        If Not Directory.Exists(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING_BED)) Then
            Directory.CreateDirectory(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING_BED))
        End If
        '土質柱状図_標準貫入試験用データフォルダ作成
        If Not Directory.Exists(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING_BRG)) Then
            Directory.CreateDirectory(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING_BRG))
        End If

        ' The same exact-match version check as in MakeFolder_D governs BORING_STB.
        If VersionStr = "K2020-04" Then
            '土質柱状図_原位置試験データフォルダ作成
            If Not Directory.Exists(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING_STB)) Then
                Directory.CreateDirectory(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING_STB))
            End If
        End If
        '土質柱状図_その他フォルダ作成
        If Not Directory.Exists(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING_OTHRS)) Then
            Directory.CreateDirectory(M_Path.GetRealFolderPath(M_Path.SubFolder.BORING_OTHRS))
        End If

        ' OTHRS is the only folder this builder adds beyond the photo, drawing and boring set it
        ' shares with MakeFolder_D.
        If Not Directory.Exists(M_Path.GetRealFolderPath(M_Path.SubFolder.OTHRS)) Then
            Directory.CreateDirectory(M_Path.GetRealFolderPath(M_Path.SubFolder.OTHRS))
        End If

    End Sub

#End Region
    ''' <summary>
    ''' Returns True only when the required fields for the active mode are all non-empty. The result
    ''' starts as False, and each failed check exits early with that value. If neither mode flag is
    ''' set, nothing is checked and True is returned.
    ''' </summary>
    Private Function IsInputRequired() As Boolean
        IsInputRequired = False
        ' With IsDataNoCheck set, only work name, contract number and ordering department are
        ' required. Otherwise the full lists below apply.
        If True = M_IniInfo.IsDataNoCheck Then
            ' The D and C blocks are tested one after the other. If both flags were set, both
            ' field sets would have to pass.
            If (True = M_IndexXML.MODE_Index_D) AndAlso (txtWorkName.Text.Length = 0 OrElse txtContractNumber.Text.Length = 0 OrElse txtOrderPost.Text.Length = 0) Then
                Exit Function
            End If
            If (True = M_IndexXML.MODE_Index_C) AndAlso (txtWorkNameC.Text.Length = 0 OrElse txtContractNumberC.Text.Length = 0 OrElse txtOrderPostC.Text.Length = 0) Then
                Exit Function
            End If
        Else
            If (True = M_IndexXML.MODE_Index_D) AndAlso (txtWorkName.Text.Length = 0 OrElse txtContractNumber.Text.Length = 0 OrElse txtAddress.Text.Length = 0 OrElse txtContents.Text.Length = 0 _
                OrElse txtWest.Text.Length = 0 OrElse txtEast.Text.Length = 0 OrElse txtNorth.Text.Length = 0 OrElse txtSouth.Text.Length = 0 OrElse txtOrderPost.Text.Length = 0 OrElse txtCompanyName.Text.Length = 0 _
                OrElse ComboDesignContents.Text.Length = 0 OrElse ComboDesignCode.Text.Length = 0 OrElse ComboJigyoShubetsu.Text.Length = 0) Then
                Exit Function
            End If
            ' The construction-mode list also requires the order year, and it uses the field and
            ' kind combos in place of the design ones. Combos are tested by their Text, so typed
            ' text counts even when no item is selected.
            If (True = M_IndexXML.MODE_Index_C) AndAlso (txtWorkNameC.Text.Length = 0 OrElse txtContractNumberC.Text.Length = 0 OrElse txtOrderYear.Text.Length = 0 OrElse txtAddressC.Text.Length = 0 OrElse txtContentsC.Text.Length = 0 _
               OrElse txtWestC.Text.Length = 0 OrElse txtEastC.Text.Length = 0 OrElse txtNorthC.Text.Length = 0 OrElse txtSouthC.Text.Length = 0 OrElse txtOrderPostC.Text.Length = 0 OrElse txtCompanyNameC.Text.Length = 0 _
               OrElse ComboFieldC.Text.Length = 0 OrElse ComboKindC.Text.Length = 0 OrElse ComboJigyoShubetsuC.Text.Length = 0) Then
                Exit Function
            End If
        End If
        IsInputRequired = True
    End Function
#End Region
#Region "イベントプロシージャ"
    ''' <summary>
    ''' Accepts only a numeric year strictly between 1900 and 2100, and sets both period pickers to
    ''' 1 April of that year. For example, 2023 gives 2023/04/01 for both start and end. Any other
    ''' text leaves the pickers unchanged.
    ''' </summary>
    Private Sub cmdOrderYear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOrderYear.Click
        If IsNumeric(txtOrderYear.Text) Then
            If CInt(txtOrderYear.Text) > 1900 And CInt(txtOrderYear.Text) < 2100 Then
                DateTimeFromC.Value = CDate(txtOrderYear.Text & "/04/01")
                DateTimeToC.Value = CDate(txtOrderYear.Text & "/04/01")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Closes this form first, then makes the start form visible again so the user returns to it.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Close()
        FrmStart.Visible = True
    End Sub
    ''' <summary>
    ''' It has no Handles clause, so it runs only for controls wired to it elsewhere with
    ''' AddHandler. Setting e.Cancel keeps focus in the box until its text passes CheckKinsoku.
    ''' </summary>
    Private Sub txtBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim cntl As Control = sender
        '禁止文字チェック
        If Not CheckKinsoku(cntl.Text) Then
            e.Cancel = True
            MessageBox.Show("禁止文字が入力されています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Select Case cntl.Name
            Case "txtContractNumber"
            Case "txtWest"
            Case "txtEast"
            Case "txtNorth"
            Case "txtSouth"
        End Select

    End Sub
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumber01.KeyPress, txtNumber05.KeyPress, txtNumber04.KeyPress, txtNumber03.KeyPress, txtNumber02.KeyPress, txtNumber10.KeyPress, txtNumber09.KeyPress, txtNumber08.KeyPress, txtNumber07.KeyPress, txtNumber06.KeyPress, txtSouth.KeyPress, txtNorth.KeyPress, txtEast.KeyPress, txtWest.KeyPress, txtContractNumber.KeyPress, txtOrderYear.KeyPress, txtSouthC.KeyPress, txtNorthC.KeyPress, txtEastC.KeyPress, txtWestC.KeyPress, txtContractNumberC.KeyPress
        ' Char comparison is ordinal, so only ASCII 0 to 9 and backspace pass. Every other key,
        ' including '.', '-' and full-width digits, is marked handled and never reaches the box.
        If ((e.KeyChar < "0"c) Or (e.KeyChar > "9"c)) And (e.KeyChar <> vbBack) Then
            '0～9と、バックスペースキー以外の時は、イベントをキャンセルする
            e.Handled = True
        End If
    End Sub
#End Region

End Class
