' Moves the values of an XML document held in the form's xmlDoc field into and out of the form's
' input controls. Two modes are supported, chosen by the MODE_Index_D and MODE_Index_C flags, and
' each mode has its own tag names and mostly its own controls. SetData reads the first element
' with each tag name anywhere under the root and fills text boxes, date pickers and combo boxes.
' It also sets VersionStr from 適用要領基準. SelectIndexFolder lets the user pick an empty folder and
' stores a full file path in txtFolder or txtFolderC. MakeIndex_D_XML reverses SetData for the D
' mode only: it writes control values into the elements that already exist in xmlDoc and saves the
' document as indented Shift_JIS, so xmlDoc must be loaded before either method runs.
Imports System.Text
Imports System.Xml


Partial Public Class FrmMakeIndexXML
    Inherits System.Windows.Forms.Form

#Region "メソッド"
    ''' <summary>
    ''' 既存の業務説明.xmlから各項目をセットする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetData()
        ' One node list is reused for every lookup. GetElementsByTagName searches all descendants
        ' of the root, not only its direct children, so each field takes the first match found at
        ' any depth and ignores any later duplicates.
        Dim localNodes As XmlNodeList
        ' Stays empty when the document has no 適用要領基準 element, which sends the Select Case below
        ' to its fallback branch.
        Dim strVersion As String = ""
        Dim i As Integer

        '要領基準バージョンを判別
        Dim node As XmlElement = xmlDoc.DocumentElement
        localNodes = node.GetElementsByTagName("適用要領基準")
        If localNodes.Count > 0 Then
            strVersion = localNodes.Item(0).InnerText
        End If

        ' Only the three listed version strings are kept as they are. Anything else falls back to
        ' "K2010-04", including an empty or missing value. For example, "K2016-02" gives
        ' VersionStr "K2016-02", while "K2018-01" or "" gives "K2010-04".
        Select Case strVersion
            Case "K2010-04", "K2016-02", "K2020-04"
                VersionStr = strVersion
            Case Else
                VersionStr = "K2010-04"
        End Select

        ' The D branch is tested first, so if both mode flags were true only the D controls would
        ' be filled. If neither flag is set, VersionStr is the only thing this method changes.
        If MODE_Index_D Then
            ' Shows the path from GetIndexXMLPath in the D-mode folder box, the same box
            ' SelectIndexFolder fills with a path ending in 業務管理.xml.
            txtFolder.Text = GetIndexXMLPath()

            ' Every plain text field follows this pattern: take the InnerText of the first match,
            ' or clear the box when the tag is absent, so values left over from an earlier load
            ' never survive into the new one.
            localNodes = node.GetElementsByTagName("業務名称")
            If localNodes.Count > 0 Then
                txtWorkName.Text = localNodes.Item(0).InnerText
            Else
                txtWorkName.Text = ""
            End If

            localNodes = node.GetElementsByTagName("契約番号")
            If localNodes.Count > 0 Then
                txtContractNumber.Text = localNodes.Item(0).InnerText
            Else
                txtContractNumber.Text = ""
            End If

            localNodes = node.GetElementsByTagName("住所")
            If localNodes.Count > 0 Then
                txtAddress.Text = localNodes.Item(0).InnerText
            Else
                txtAddress.Text = ""
            End If

            ' The date text is copied verbatim, and the picker is updated only when that text
            ' parses as a date. An unparsable value such as "未定" leaves the picker at its previous
            ' value. Because MakeIndex_D_XML later rebuilds txtDateFrom from the picker, that text
            ' would be replaced on save by the picker's date.
            localNodes = node.GetElementsByTagName("履行期間-着手")
            If localNodes.Count > 0 Then
                txtDateFrom.Text = localNodes.Item(0).InnerText
                If txtDateFrom.Text <> "" Then
                    If IsDate(txtDateFrom.Text) Then
                        ' CDate parses with the current culture, so "2020-04-01" becomes 1 April
                        ' 2020. DateTimePicker.Value accepts only dates between its MinDate and
                        ' MaxDate.
                        DateTimeFromD.Value = CDate(txtDateFrom.Text)
                    End If
                End If
            Else
                txtDateFrom.Text = ""
            End If

            ' Completion date, handled exactly like the start date above but with its own text box
            ' and picker.
            localNodes = node.GetElementsByTagName("履行期間-完了")
            If localNodes.Count > 0 Then
                txtDateTo.Text = localNodes.Item(0).InnerText
                If txtDateTo.Text <> "" Then
                    If IsDate(txtDateTo.Text) Then
                        DateTimeToD.Value = CDate(txtDateTo.Text)
                    End If
                End If
            Else
                txtDateTo.Text = ""
            End If

            ' The four boundary coordinates are kept as raw text, with no numeric or range check
            ' on read or on save.
            localNodes = node.GetElementsByTagName("西側境界座標経度")
            If localNodes.Count > 0 Then
                txtWest.Text = localNodes.Item(0).InnerText
            Else
                txtWest.Text = ""
            End If

            localNodes = node.GetElementsByTagName("東側境界座標経度")
            If localNodes.Count > 0 Then
                txtEast.Text = localNodes.Item(0).InnerText
            Else
                txtEast.Text = ""
            End If

            localNodes = node.GetElementsByTagName("北側境界座標緯度")
            If localNodes.Count > 0 Then
                txtNorth.Text = localNodes.Item(0).InnerText
            Else
                txtNorth.Text = ""
            End If

            localNodes = node.GetElementsByTagName("南側境界座標緯度")
            If localNodes.Count > 0 Then
                txtSouth.Text = localNodes.Item(0).InnerText
            Else
                txtSouth.Text = ""
            End If

            localNodes = node.GetElementsByTagName("施設名称")
            If localNodes.Count > 0 Then
                txtFacilityName.Text = localNodes.Item(0).InnerText
            Else
                txtFacilityName.Text = ""
            End If

            localNodes = node.GetElementsByTagName("発注部署名")
            If localNodes.Count > 0 Then
                txtOrderPost.Text = localNodes.Item(0).InnerText
            Else
                txtOrderPost.Text = ""
            End If

            localNodes = node.GetElementsByTagName("受注者名")
            If localNodes.Count > 0 Then
                txtCompanyName.Text = localNodes.Item(0).InnerText
            Else
                txtCompanyName.Text = ""
            End If

            ' Cleared first so that a non-numeric value leaves no selection. The stored number is
            ' 1-based and the combo index is 0-based: "3" selects index 2, and "0" gives -1, which
            ' means no selection. A value above the item count is not a valid index. IsNumeric
            ' also accepts "2.6", which CInt rounds to 3, giving index 2.
            ComboDesignContents.SelectedIndex = -1
            localNodes = node.GetElementsByTagName("主な業務の内容")
            If localNodes.Count > 0 Then
                If IsNumeric(localNodes.Item(0).InnerText) Then
                    ' On save, MakeIndex_D_XML writes back the first character of the selected
                    ' item's text. The value therefore survives a load and save unchanged only
                    ' while each item's text begins with its own one-digit position number.
                    ComboDesignContents.SelectedIndex = CInt(localNodes.Item(0).InnerText) - 1
                End If
            Else
                ComboDesignContents.SelectedIndex = -1
            End If

            localNodes = node.GetElementsByTagName("業務分野コード")
            ' The code is matched against the first seven characters of each item's text. This
            ' assumes every item is at least seven characters long, since Substring(0, 7) fails on
            ' a shorter string. The loop does not stop at a match, so the last matching item wins.
            ' A non-numeric code leaves the combo unselected even if an item starts with it.
            ComboDesignCode.SelectedIndex = -1
            If localNodes.Count > 0 Then
                If IsNumeric(localNodes.Item(0).InnerText) Then
                    For i = 0 To ComboDesignCode.Items.Count - 1
                        If ComboDesignCode.Items(i).ToString.Substring(0, 7) = localNodes.Item(0).InnerText Then
                            ComboDesignCode.SelectedIndex = i
                        End If
                    Next
                End If
            End If

            localNodes = node.GetElementsByTagName("業務概要")
            If localNodes.Count > 0 Then
                txtContents.Text = localNodes.Item(0).InnerText
            Else
                txtContents.Text = ""
            End If

            ' Maps the stored code to a combo position: "1" gives 0, "2" gives 1 and "0" gives 2,
            ' and any other text clears the selection. With no Else branch, a missing tag leaves
            ' the previous selection untouched, unlike the text fields. MakeIndex_D_XML applies
            ' the reverse mapping.
            localNodes = node.GetElementsByTagName("事業種別")
            If localNodes.Count > 0 Then
                Select Case localNodes.Item(0).InnerText
                    Case "1"
                        ComboJigyoShubetsu.SelectedIndex = 0
                    Case "2"
                        ComboJigyoShubetsu.SelectedIndex = 1
                    Case "0"
                        ComboJigyoShubetsu.SelectedIndex = 2
                    Case Else
                        ComboJigyoShubetsu.SelectedIndex = -1
                End Select
            End If

            ' Values 数値1 to 数値10, 文字列A to 文字列J and 予備 are copied as text without validation. Both
            ' branches write them into the same text boxes, so these boxes are shared between
            ' modes.
            localNodes = node.GetElementsByTagName("数値1")
            If localNodes.Count > 0 Then
                txtNumber01.Text = localNodes.Item(0).InnerText
            Else
                txtNumber01.Text = ""
            End If

            localNodes = node.GetElementsByTagName("数値2")
            If localNodes.Count > 0 Then
                txtNumber02.Text = localNodes.Item(0).InnerText
            Else
                txtNumber02.Text = ""
            End If

            localNodes = node.GetElementsByTagName("数値3")
            If localNodes.Count > 0 Then
                txtNumber03.Text = localNodes.Item(0).InnerText
            Else
                txtNumber03.Text = ""
            End If

            localNodes = node.GetElementsByTagName("数値4")
            If localNodes.Count > 0 Then
                txtNumber04.Text = localNodes.Item(0).InnerText
            Else
                txtNumber04.Text = ""
            End If

            localNodes = node.GetElementsByTagName("数値5")
            If localNodes.Count > 0 Then
                txtNumber05.Text = localNodes.Item(0).InnerText
            Else
                txtNumber05.Text = ""
            End If

            localNodes = node.GetElementsByTagName("数値6")
            If localNodes.Count > 0 Then
                txtNumber06.Text = localNodes.Item(0).InnerText
            Else
                txtNumber06.Text = ""
            End If

            localNodes = node.GetElementsByTagName("数値7")
            If localNodes.Count > 0 Then
                txtNumber07.Text = localNodes.Item(0).InnerText
            Else
                txtNumber07.Text = ""
            End If

            localNodes = node.GetElementsByTagName("数値8")
            If localNodes.Count > 0 Then
                txtNumber08.Text = localNodes.Item(0).InnerText
            Else
                txtNumber08.Text = ""
            End If

            localNodes = node.GetElementsByTagName("数値9")
            If localNodes.Count > 0 Then
                txtNumber09.Text = localNodes.Item(0).InnerText
            Else
                txtNumber09.Text = ""
            End If

            localNodes = node.GetElementsByTagName("数値10")
            If localNodes.Count > 0 Then
                txtNumber10.Text = localNodes.Item(0).InnerText
            Else
                txtNumber10.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列A")
            If localNodes.Count > 0 Then
                txtStringA.Text = localNodes.Item(0).InnerText
            Else
                txtStringA.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列B")
            If localNodes.Count > 0 Then
                txtStringB.Text = localNodes.Item(0).InnerText
            Else
                txtStringB.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列C")
            If localNodes.Count > 0 Then
                txtStringC.Text = localNodes.Item(0).InnerText
            Else
                txtStringC.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列D")
            If localNodes.Count > 0 Then
                txtStringD.Text = localNodes.Item(0).InnerText
            Else
                txtStringD.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列E")
            If localNodes.Count > 0 Then
                txtStringE.Text = localNodes.Item(0).InnerText
            Else
                txtStringE.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列F")
            If localNodes.Count > 0 Then
                txtStringF.Text = localNodes.Item(0).InnerText
            Else
                txtStringF.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列G")
            If localNodes.Count > 0 Then
                txtStringG.Text = localNodes.Item(0).InnerText
            Else
                txtStringG.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列H")
            If localNodes.Count > 0 Then
                txtStringH.Text = localNodes.Item(0).InnerText
            Else
                txtStringH.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列I")
            If localNodes.Count > 0 Then
                txtStringI.Text = localNodes.Item(0).InnerText
            Else
                txtStringI.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列J")
            If localNodes.Count > 0 Then
                txtStringJ.Text = localNodes.Item(0).InnerText
            Else
                txtStringJ.Text = ""
            End If

            localNodes = node.GetElementsByTagName("予備")
            If localNodes.Count > 0 Then
                txtYobi.Text = localNodes.Item(0).InnerText
            Else
                txtYobi.Text = ""
            End If


        ElseIf MODE_Index_C Then
            ' This branch mirrors the D branch with its own tag names and mostly C-suffixed
            ' controls, filling them from the same document.
            txtFolderC.Text = GetIndexXMLPath()

            ' 発注年度 is read only in this mode, and it has no counterpart in the D branch.
            localNodes = node.GetElementsByTagName("発注年度")
            If localNodes.Count > 0 Then
                txtOrderYear.Text = localNodes.Item(0).InnerText
            Else
                txtOrderYear.Text = ""
            End If

            localNodes = node.GetElementsByTagName("工事名称")
            If localNodes.Count > 0 Then
                txtWorkNameC.Text = localNodes.Item(0).InnerText
            Else
                txtWorkNameC.Text = ""
            End If

            localNodes = node.GetElementsByTagName("契約番号")
            If localNodes.Count > 0 Then
                txtContractNumberC.Text = localNodes.Item(0).InnerText
            Else
                txtContractNumberC.Text = ""
            End If

            localNodes = node.GetElementsByTagName("住所")
            If localNodes.Count > 0 Then
                txtAddressC.Text = localNodes.Item(0).InnerText
            Else
                txtAddressC.Text = ""
            End If

            ' Start and end dates use the same rule as the D branch: the picker changes only when
            ' the text parses with IsDate, otherwise it keeps its previous value.
            localNodes = node.GetElementsByTagName("工期開始日")
            If localNodes.Count > 0 Then
                txtDateFromC.Text = localNodes.Item(0).InnerText
                If txtDateFromC.Text <> "" Then
                    If IsDate(txtDateFromC.Text) Then
                        DateTimeFromC.Value = CDate(txtDateFromC.Text)
                    End If
                End If
            Else
                txtDateFromC.Text = ""
            End If

            localNodes = node.GetElementsByTagName("工期終了日")
            If localNodes.Count > 0 Then
                txtDateToC.Text = localNodes.Item(0).InnerText
                If txtDateToC.Text <> "" Then
                    If IsDate(txtDateToC.Text) Then
                        DateTimeToC.Value = CDate(txtDateToC.Text)
                    End If
                End If
            Else
                txtDateToC.Text = ""
            End If

            localNodes = node.GetElementsByTagName("西側境界座標経度")
            If localNodes.Count > 0 Then
                txtWestC.Text = localNodes.Item(0).InnerText
            Else
                txtWestC.Text = ""
            End If

            localNodes = node.GetElementsByTagName("東側境界座標経度")
            If localNodes.Count > 0 Then
                txtEastC.Text = localNodes.Item(0).InnerText
            Else
                txtEastC.Text = ""
            End If

            localNodes = node.GetElementsByTagName("北側境界座標緯度")
            If localNodes.Count > 0 Then
                txtNorthC.Text = localNodes.Item(0).InnerText
            Else
                txtNorthC.Text = ""
            End If

            localNodes = node.GetElementsByTagName("南側境界座標緯度")
            If localNodes.Count > 0 Then
                txtSouthC.Text = localNodes.Item(0).InnerText
            Else
                txtSouthC.Text = ""
            End If

            localNodes = node.GetElementsByTagName("施設名称")
            If localNodes.Count > 0 Then
                txtFacilityName.Text = localNodes.Item(0).InnerText
            Else
                txtFacilityName.Text = ""
            End If

            localNodes = node.GetElementsByTagName("発注部署名")
            If localNodes.Count > 0 Then
                txtOrderPostC.Text = localNodes.Item(0).InnerText
            Else
                txtOrderPostC.Text = ""
            End If

            ' The contractor name is read from 請負者名 here, whereas the D branch reads it from 受注者名.
            localNodes = node.GetElementsByTagName("請負者名")
            If localNodes.Count > 0 Then
                txtCompanyNameC.Text = localNodes.Item(0).InnerText
            Else
                txtCompanyNameC.Text = ""
            End If


            ' Unlike 業務分野コード, 工事分野 must equal an item's whole text. The comparison is an ordinal,
            ' case-sensitive String equality with no numeric filter. The selection is reset first
            ' so that a value with no matching item leaves nothing selected, and the last match
            ' wins.
            localNodes = node.GetElementsByTagName("工事分野")
            ComboFieldC.SelectedIndex = -1
            If localNodes.Count > 0 Then
                For i = 0 To ComboFieldC.Items.Count - 1
                    If ComboFieldC.Items(i).ToString = localNodes.Item(0).InnerText Then
                        ComboFieldC.SelectedIndex = i
                    End If
                Next
            End If

            ' Same whole-text matching as 工事分野, applied to the 工事業種 combo.
            localNodes = node.GetElementsByTagName("工事業種")
            ComboKindC.SelectedIndex = -1
            If localNodes.Count > 0 Then
                For i = 0 To ComboKindC.Items.Count - 1
                    If ComboKindC.Items(i).ToString = localNodes.Item(0).InnerText Then
                        ComboKindC.SelectedIndex = i
                    End If
                Next
            End If

            localNodes = node.GetElementsByTagName("工事内容")
            If localNodes.Count > 0 Then
                txtContentsC.Text = localNodes.Item(0).InnerText
            Else
                txtContentsC.Text = ""
            End If

            ' Same code-to-position mapping as the D branch ("1" gives 0, "2" gives 1, "0" gives
            ' 2), and a missing tag again leaves the current selection as it was.
            localNodes = node.GetElementsByTagName("事業種別")
            If localNodes.Count > 0 Then
                Select Case localNodes.Item(0).InnerText
                    Case "1"
                        ComboJigyoShubetsuC.SelectedIndex = 0
                    Case "2"
                        ComboJigyoShubetsuC.SelectedIndex = 1
                    Case "0"
                        ComboJigyoShubetsuC.SelectedIndex = 2
                    Case Else
                        ComboJigyoShubetsuC.SelectedIndex = -1
                End Select
            End If

            ' These fields go into the same shared number, string and 予備 boxes that the D branch
            ' fills.
            localNodes = node.GetElementsByTagName("数値1")
            If localNodes.Count > 0 Then
                txtNumber01.Text = localNodes.Item(0).InnerText
            Else
                txtNumber01.Text = ""
            End If

            localNodes = node.GetElementsByTagName("数値2")
            If localNodes.Count > 0 Then
                txtNumber02.Text = localNodes.Item(0).InnerText
            Else
                txtNumber02.Text = ""
            End If

            localNodes = node.GetElementsByTagName("数値3")
            If localNodes.Count > 0 Then
                txtNumber03.Text = localNodes.Item(0).InnerText
            Else
                txtNumber03.Text = ""
            End If

            localNodes = node.GetElementsByTagName("数値4")
            If localNodes.Count > 0 Then
                txtNumber04.Text = localNodes.Item(0).InnerText
            Else
                txtNumber04.Text = ""
            End If

            localNodes = node.GetElementsByTagName("数値5")
            If localNodes.Count > 0 Then
                txtNumber05.Text = localNodes.Item(0).InnerText
            Else
                txtNumber05.Text = ""
            End If

            localNodes = node.GetElementsByTagName("数値6")
            If localNodes.Count > 0 Then
                txtNumber06.Text = localNodes.Item(0).InnerText
            Else
                txtNumber06.Text = ""
            End If

            localNodes = node.GetElementsByTagName("数値7")
            If localNodes.Count > 0 Then
                txtNumber07.Text = localNodes.Item(0).InnerText
            Else
                txtNumber07.Text = ""
            End If

            localNodes = node.GetElementsByTagName("数値8")
            If localNodes.Count > 0 Then
                txtNumber08.Text = localNodes.Item(0).InnerText
            Else
                txtNumber08.Text = ""
            End If

            localNodes = node.GetElementsByTagName("数値9")
            If localNodes.Count > 0 Then
                txtNumber09.Text = localNodes.Item(0).InnerText
            Else
                txtNumber09.Text = ""
            End If

            localNodes = node.GetElementsByTagName("数値10")
            If localNodes.Count > 0 Then
                txtNumber10.Text = localNodes.Item(0).InnerText
            Else
                txtNumber10.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列A")
            If localNodes.Count > 0 Then
                txtStringA.Text = localNodes.Item(0).InnerText
            Else
                txtStringA.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列B")
            If localNodes.Count > 0 Then
                txtStringB.Text = localNodes.Item(0).InnerText
            Else
                txtStringB.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列C")
            If localNodes.Count > 0 Then
                txtStringC.Text = localNodes.Item(0).InnerText
            Else
                txtStringC.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列D")
            If localNodes.Count > 0 Then
                txtStringD.Text = localNodes.Item(0).InnerText
            Else
                txtStringD.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列E")
            If localNodes.Count > 0 Then
                txtStringE.Text = localNodes.Item(0).InnerText
            Else
                txtStringE.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列F")
            If localNodes.Count > 0 Then
                txtStringF.Text = localNodes.Item(0).InnerText
            Else
                txtStringF.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列G")
            If localNodes.Count > 0 Then
                txtStringG.Text = localNodes.Item(0).InnerText
            Else
                txtStringG.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列H")
            If localNodes.Count > 0 Then
                txtStringH.Text = localNodes.Item(0).InnerText
            Else
                txtStringH.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列I")
            If localNodes.Count > 0 Then
                txtStringI.Text = localNodes.Item(0).InnerText
            Else
                txtStringI.Text = ""
            End If

            localNodes = node.GetElementsByTagName("文字列J")
            If localNodes.Count > 0 Then
                txtStringJ.Text = localNodes.Item(0).InnerText
            Else
                txtStringJ.Text = ""
            End If

            localNodes = node.GetElementsByTagName("予備")
            If localNodes.Count > 0 Then
                txtYobi.Text = localNodes.Item(0).InnerText
            Else
                txtYobi.Text = ""
            End If

        End If

    End Sub

    ''' <summary>
    ''' フォルダ選択画面を表示する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SelectIndexFolder() As Boolean
        ' The result is False only when the chosen folder is rejected. Cancelling the dialog also
        ' returns True and leaves both folder boxes unchanged, so a True result alone does not
        ' show that a path was chosen.
        SelectIndexFolder = True

        FolderBrowserDialog1.Description =
            "電子納品データを保存するフォルダを指定してください。"

        ' When the configured default folder equals the user's Documents path, the dialog is
        ' rooted there. Otherwise it is rooted at My Computer, so a default folder on any drive
        ' still lies beneath the root and can be preselected by SelectedPath below.
        If M_IniInfo.GetDefaultFolder() = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal).ToString Then
            FolderBrowserDialog1.RootFolder =
                System.Environment.SpecialFolder.Personal
        Else
            FolderBrowserDialog1.RootFolder =
                System.Environment.SpecialFolder.MyComputer
        End If

        ' Preselects the configured default folder so the dialog opens on it.
        FolderBrowserDialog1.SelectedPath = M_IniInfo.GetDefaultFolder()

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' A path is stored only when IsEmptyDirectory returns True for the chosen folder.
            If IsEmptyDirectory(FolderBrowserDialog1.SelectedPath) = True Then

                'ボタンに応じて中間ファイルの作成場所を指定する
                'パスにファイル名まで入っている事に注意
                If MODE_Index_D Then
                    ' The stored value is a file path, not a folder path: choosing D:\Data puts
                    ' "D:\Data\業務管理.xml" in txtFolder. The C mode uses the 工事管理.xml file name
                    ' instead.
                    txtFolder.Text = FolderBrowserDialog1.SelectedPath + "\業務管理.xml"
                ElseIf MODE_Index_C Then
                    txtFolderC.Text = FolderBrowserDialog1.SelectedPath + "\工事管理.xml"
                End If

            Else
                ' For a rejected folder the user is warned, the result becomes False and the
                ' function exits at once, leaving the folder boxes unchanged.
                MessageBox.Show("空ではないフォルダを作業フォルダにすることは出来ません。",
                    "作業フォルダの指定",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Exclamation)
                SelectIndexFolder = False
                Exit Function
            End If

            FolderBrowserDialog1.Dispose()
        End If
    End Function

    ''' <summary>
    ''' indexXml作成
    ''' </summary>
    ''' <param name="indexXmlPath"></param>
    ''' <remarks></remarks>
    Public Sub MakeIndex_D_XML(indexXmlPath As String)

        ' The writer is created before the Try, so a failure to open indexXmlPath propagates to
        ' the caller instead of reaching the Catch below, and the Finally is never entered. The
        ' output is encoded as Shift_JIS.
        Dim xtw As New XmlTextWriter(indexXmlPath, System.Text.Encoding.GetEncoding("Shift_Jis"))

        Try
            ' Set on the shared xmlDoc, so the setting remains in effect for any later use of that
            ' document after this call.
            xmlDoc.PreserveWhitespace = True

            '書き込むときにインデントをつける
            xtw.Formatting = Formatting.Indented
            ' Each nesting level is indented by four characters of the writer's indent character,
            ' which is a space unless changed.
            xtw.Indentation = 4

            ' Only elements that already exist are updated, and no element is ever created. A
            ' control whose tag is absent from the loaded document is therefore dropped from the
            ' output without any message.
            Dim node As XmlElement = xmlDoc.DocumentElement
            Dim localNodes As XmlNodeList

            'テキストボックスの値をGetElementsByTagNameより取得して書き込む
            localNodes = node.GetElementsByTagName("業務名称")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtWorkName.Text
            End If

            localNodes = node.GetElementsByTagName("契約番号")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtContractNumber.Text
            End If

            localNodes = node.GetElementsByTagName("住所")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtAddress.Text
            End If

            ' The date comes from the picker, not the text box, and is formatted as year-month-day
            ' with zero-padded month and day: 5 March 2021 becomes "2021-03-05". The text box is
            ' overwritten too, so it shows exactly what is saved.
            With DateTimeFromD.Value
                txtDateFrom.Text = $"{.Year}-{Format(.Month, "00")}-{Format(.Day, "00")}"
            End With
            localNodes = node.GetElementsByTagName("履行期間-着手")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtDateFrom.Text
            End If

            ' Completion date, built from DateTimeToD the same way as the start date.
            With DateTimeToD.Value
                txtDateTo.Text = $"{.Year}-{Format(.Month, "00")}-{Format(.Day, "00")}"
            End With
            localNodes = node.GetElementsByTagName("履行期間-完了")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtDateTo.Text
            End If

            localNodes = node.GetElementsByTagName("西側境界座標経度")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtWest.Text
            End If

            localNodes = node.GetElementsByTagName("東側境界座標経度")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtEast.Text
            End If

            localNodes = node.GetElementsByTagName("北側境界座標緯度")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtNorth.Text
            End If

            localNodes = node.GetElementsByTagName("南側境界座標緯度")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtSouth.Text
            End If

            localNodes = node.GetElementsByTagName("施設名称")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtFacilityName.Text
            End If

            localNodes = node.GetElementsByTagName("発注部署名")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtOrderPost.Text
            End If

            localNodes = node.GetElementsByTagName("受注者名")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtCompanyName.Text
            End If

            ' Skipped when nothing is selected, which keeps the element's existing text. Otherwise
            ' only the first character of the item text is stored: an item starting with "3" saves
            ' "3", which SetData turns back into index 2.
            localNodes = node.GetElementsByTagName("主な業務の内容")
            If localNodes.Count > 0 _
            AndAlso ComboDesignContents.SelectedItem <> Nothing Then
                localNodes.Item(0).InnerText =
                    ComboDesignContents.SelectedItem.ToString.Substring(0, 1)
            End If

            ' Stores the first seven characters of the selected item, the same prefix that SetData
            ' compares when it reselects the item on load.
            localNodes = node.GetElementsByTagName("業務分野コード")
            If localNodes.Count > 0 _
            AndAlso ComboDesignCode.SelectedItem <> Nothing Then
                localNodes.Item(0).InnerText =
                    ComboDesignCode.SelectedItem.ToString().Substring(0, 7)
            End If

            localNodes = node.GetElementsByTagName("業務概要")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtContents.Text
            End If

            ' The reverse of SetData's mapping: position 0 gives "1", 1 gives "2" and 2 gives "0".
            ' SelectedIndex -1 matches no Case, so the element keeps its previous text.
            localNodes = node.GetElementsByTagName("事業種別")
            If localNodes.Count > 0 Then
                Select Case ComboJigyoShubetsu.SelectedIndex
                    Case 0
                        localNodes.Item(0).InnerText = "1"
                    Case 1
                        localNodes.Item(0).InnerText = "2"
                    Case 2
                        localNodes.Item(0).InnerText = "0"
                End Select
            End If

            ' The remaining number, string and 予備 fields are written back verbatim from their text
            ' boxes, in the same order SetData reads them.
            localNodes = node.GetElementsByTagName("数値1")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtNumber01.Text
            End If

            localNodes = node.GetElementsByTagName("数値2")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtNumber02.Text
            End If

            localNodes = node.GetElementsByTagName("数値3")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtNumber03.Text
            End If

            localNodes = node.GetElementsByTagName("数値4")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtNumber04.Text
            End If

            localNodes = node.GetElementsByTagName("数値5")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtNumber05.Text
            End If

            localNodes = node.GetElementsByTagName("数値6")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtNumber06.Text
            End If

            localNodes = node.GetElementsByTagName("数値7")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtNumber07.Text
            End If

            localNodes = node.GetElementsByTagName("数値8")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtNumber08.Text
            End If

            localNodes = node.GetElementsByTagName("数値9")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtNumber09.Text
            End If

            localNodes = node.GetElementsByTagName("数値10")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtNumber10.Text
            End If

            localNodes = node.GetElementsByTagName("文字列A")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtStringA.Text
            End If

            localNodes = node.GetElementsByTagName("文字列B")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtStringB.Text
            End If

            localNodes = node.GetElementsByTagName("文字列C")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtStringC.Text
            End If

            localNodes = node.GetElementsByTagName("文字列D")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtStringD.Text
            End If

            localNodes = node.GetElementsByTagName("文字列E")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtStringE.Text
            End If

            localNodes = node.GetElementsByTagName("文字列F")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtStringF.Text
            End If

            localNodes = node.GetElementsByTagName("文字列G")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtStringG.Text
            End If

            localNodes = node.GetElementsByTagName("文字列H")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtStringH.Text
            End If

            localNodes = node.GetElementsByTagName("文字列I")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtStringI.Text
            End If

            localNodes = node.GetElementsByTagName("文字列J")
            If localNodes.Count > 0 Then
                localNodes.Item(0).InnerText = txtStringJ.Text
            End If

            localNodes = node.GetElementsByTagName("予備")
            If localNodes.Count > 0 Then
                ' After this last field the whole document, including every element not touched
                ' above, is serialised through the indenting writer.
                localNodes.Item(0).InnerText = txtYobi.Text
            End If

            'XML書き込み
            xmlDoc.Save(xtw)

        Catch ex As Exception
            ' Any failure while updating or saving is logged with its full exception text and
            ' shown to the user. It is not rethrown, so the caller continues as if the method had
            ' finished.
            ErrorLog.WriteErrorLog(ex.ToString(), Nothing)
            '   残念！エラーが発生しました。ま〜ショウ・ガナイ・ナ〜♪
            MessageBox.Show(ex.Message + "エラーの詳細はLogフォルダに保存されました。", "エラー")
        Finally
            ' Closing in Finally releases the file handle and flushes buffered output on both the
            ' success path and the error path.
            xtw.Close()
        End Try
    End Sub


#End Region

End Class
