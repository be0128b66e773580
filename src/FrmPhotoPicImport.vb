' Lets the user pick a photo-management XML file named 写真管理.xml or PHOTO.xml and load its photo
' entries and reference-drawing entries into two staging tables. The photos are shown in a grid,
' then added to dTable_Photo and dTable_Sanko while the image and drawing files are copied into
' the PHOTO_PIC and PHOTO_DRA folders. Control runs Open, then Load, then Import. Open sets the
' mode from the file name. Load runs SetData, DesignDataGridView and CellValidating. Import runs
' CheckSanko, then CheckFiles, then ImportData. The form-level flags carry state between the
' steps: the two mode flags choose the source folder names and how file names are renamed, and
' FLG_Kinsoku keeps the import button disabled after any rejected value. New serials continue from
' the highest Serial already in dTable_Photo, and each photo gets a three-character serial prefix
' that its reference rows follow.
Imports System.Windows.Forms.DataGridView
Imports System.Windows.Forms.DataGridViewColumn
Imports System.Windows.Forms.DataGridViewCell
Imports System.Windows.Forms.DataGridViewCellStyle
Imports System.Windows.Forms.DataGridViewColumnHeaderCell

Public Class FrmPhotoPicImport
    ''' <summary>
    ''' True after a file named 写真管理.xml is chosen. Source folders are then 写真ファイル and 参考図ファイル, and
    ''' photo names are expected to start with a three-character serial, which is replaced on
    ''' import.
    ''' </summary>
    Dim MODE_Solnera As Boolean
    ''' <summary>
    ''' True after a file named PHOTO.xml is chosen. Source folders are then PIC and DRA, and the
    ''' serial prefix is added in front of the photo name. cmdOpen_Click sets this flag and
    ''' MODE_Solnera as a pair, so at most one of them is True.
    ''' </summary>
    Dim MODE_CALS As Boolean
    '禁則文字が検出された場合に立てるフラグ
    Dim FLG_Kinsoku As Boolean
    ''' <summary>
    ''' Staging table for the photo entries read from the XML. It has one row per 写真情報 element, and
    ''' its Serial values are already offset past the highest serial in dTable_Photo. SetDataTable
    ''' replaces the instance created here.
    ''' </summary>
    Dim dTable_Photo_Imp As DataTable = New DataTable()
    ''' <summary>
    ''' Staging table for reference drawings, with one row per non-empty 付加情報 element.
    ''' ParentFileName holds the photo's file name as written in the XML, and ImportData uses it to
    ''' find each reference's photo row.
    ''' </summary>
    Dim dTable_Sanko_Imp As DataTable = New DataTable()

    Private Sub FrmPhotoPicImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '取込ボタンは最初無効
        cmdImport.Enabled = False
        ' Builds both staging tables once per form instance. Later loads only clear their rows, so
        ' the column layout set here stays in place for the life of the form.
        SetDataTable()
    End Sub

    Private Sub cmdOpen_Click(sender As Object, e As EventArgs) Handles cmdOpen.Click
        With OpenFileDialog1
            .Title = "写真管理情報ファイルの選択"
            .InitialDirectory = GetDefaultFolder()
            .CheckFileExists = True
            .RestoreDirectory = False
            .Filter = "xmlファイル(*.xml) |*.xml"
            .FileName = ""
        End With
        ' A cancelled dialog returns without touching the current mode flags, the path box or any
        ' loaded rows.
        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        Else
            ' The file name alone selects the layout. ToUpper makes the match case-insensitive,
            ' and an unrecognised name leaves the modes, the path box and the loaded list as they
            ' were.
            Select Case IO.Path.GetFileName(OpenFileDialog1.FileName).ToUpper
                Case "写真管理.XML"
                    MODE_Solnera = True
                    MODE_CALS = False
                Case "PHOTO.XML"
                    MODE_Solnera = False
                    MODE_CALS = True
                Case Else
                    MessageBox.Show("写真管理.xmlまたはPHOTO.xmlを指定してください。", "ファイルの指定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
            End Select
            ' The path box is only filled after a recognised name, so cmdLoad always finds one of
            ' the two mode flags set for the path shown.
            txtFileName.Text = OpenFileDialog1.FileName
            cmdLoad.Select()
        End If
    End Sub

    Private Sub cmdLoad_Click(sender As Object, e As EventArgs) Handles cmdLoad.Click
        'ファイル名が選択されているか調べる
        If txtFileName.Text = "" Then
            Exit Sub
        End If

        ' Every load starts with the flag cleared and both staging tables empty. Otherwise a
        ' rejected value or rows from an earlier file would carry over into the new grid.
        FLG_Kinsoku = False
        dTable_Photo_Imp.Clear()
        dTable_Sanko_Imp.Clear()
        SetData()
        ' The grid is rebuilt before binding. DesignDataGridView turns off AutoGenerateColumns, so
        ' binding the table shows only the eleven columns it defines.
        DesignDataGridView()
        DataGridView1.DataSource = dTable_Photo_Imp
        DataGridView1.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        ' Runs after binding because it reads values through the grid's cells. It does nothing if
        ' SetData already set FLG_Kinsoku for an unknown 写真-大分類 value.
        CellValidating()
        ' The import button is enabled only when neither SetData nor CellValidating rejected a
        ' value. After a serial overflow the tables are empty, and ImportData then returns True
        ' without copying anything.
        If FLG_Kinsoku = False Then
            cmdImport.Enabled = True
        Else
            cmdImport.Enabled = False
        End If
        cmdImport.Select()
    End Sub

    Private Sub cmdImport_Click(sender As Object, e As EventArgs) Handles cmdImport.Click
        '参考図ファイル名に重複が無いか調べて 
        '写真ファイル名に重複が無いか調べる
        If CheckSanko() = True Then
            If CheckFiles() = True Then
                'インポートに成功した場合はダイアログの戻り値をOKにする
                If ImportData() Then
                    DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            End If
        End If
    End Sub

    Private Sub SetDataTable()
        ' Each column is typed. Values assigned later as strings, such as Sel = "False", are
        ' converted to the column type when they are stored.
        dTable_Photo_Imp = New DataTable()
        dTable_Photo_Imp.Columns.Clear()
        dTable_Photo_Imp.Columns.Add("Sel", System.Type.GetType("System.Boolean"))
        dTable_Photo_Imp.Columns.Add("Serial", System.Type.GetType("System.Int32"))
        dTable_Photo_Imp.Columns.Add("FileNameE", System.Type.GetType("System.String"))
        dTable_Photo_Imp.Columns.Add("FileNameJ", System.Type.GetType("System.String"))
        dTable_Photo_Imp.Columns.Add("Daibunrui", System.Type.GetType("System.String"))
        dTable_Photo_Imp.Columns.Add("ShaKubun", System.Type.GetType("System.String"))
        dTable_Photo_Imp.Columns.Add("KoShu", System.Type.GetType("System.String"))
        dTable_Photo_Imp.Columns.Add("Shubetu", System.Type.GetType("System.String"))
        dTable_Photo_Imp.Columns.Add("Saibetu", System.Type.GetType("System.String"))
        dTable_Photo_Imp.Columns.Add("ShaTitle", System.Type.GetType("System.String"))
        dTable_Photo_Imp.Columns.Add("Koshuyobi", System.Type.GetType("System.String"))
        dTable_Photo_Imp.Columns.Add("SankouFNameE", System.Type.GetType("System.String"))
        dTable_Photo_Imp.Columns.Add("SankouFNameJ", System.Type.GetType("System.String"))
        dTable_Photo_Imp.Columns.Add("SankouTitle", System.Type.GetType("System.String"))
        dTable_Photo_Imp.Columns.Add("Place", System.Type.GetType("System.String"))
        dTable_Photo_Imp.Columns.Add("Date", System.Type.GetType("System.String"))
        dTable_Photo_Imp.Columns.Add("Daihyo", System.Type.GetType("System.String"))
        dTable_Photo_Imp.Columns.Add("TreeIDX", System.Type.GetType("System.Int32"))

        ' Holds only the four reference fields. The photo table's SankouFNameE, SankouFNameJ and
        ' SankouTitle columns are never filled by SetData.
        dTable_Sanko_Imp = New DataTable()
        dTable_Sanko_Imp.Columns.Add("ParentFileName", System.Type.GetType("System.String"))
        dTable_Sanko_Imp.Columns.Add("SankouFNameE", System.Type.GetType("System.String"))
        dTable_Sanko_Imp.Columns.Add("SankouFNameJ", System.Type.GetType("System.String"))
        dTable_Sanko_Imp.Columns.Add("SankouTitle", System.Type.GetType("System.String"))
    End Sub

    Private Sub SetData()
        Dim i As Integer
        Dim j As Integer
        Dim defSerial As Integer
        Dim fname As String
        fname = txtFileName.Text

        ' With no file on disk, the tables stay empty. cmdLoad still binds the grid and enables
        ' the import button when nothing was rejected.
        If IO.File.Exists(fname) = False Then
            Exit Sub
        End If

        Dim xdoc_Import As Object = New Xml.XmlDocument()
        ' With no resolver, the document does not load external resources such as DTDs or external
        ' entities that the XML file refers to.
        xdoc_Import.XmlResolver = Nothing
        xdoc_Import.Load(fname)

        'ノードリストを順次取得し、dTable_Photoに入れていく
        Dim xmlElement1 = CType(xdoc_Import.DocumentElement, Xml.XmlElement)
        Dim flg_overFlow As Boolean
        flg_overFlow = False
        ' GetElementsByTagName matches 写真情報 elements at any depth and keeps document order. That
        ' order decides the serial each entry receives.
        Dim xmlNodeList1 As Xml.XmlNodeList = xmlElement1.GetElementsByTagName("写真情報")
        ' An empty list skips the whole loop and the progress dialog, leaving both tables empty.
        If xmlNodeList1.Count > 0 Then
            'プログレスアクション
            Dim dialogProg As WaitDialog = New WaitDialog()
            Dim maxCount As Integer = xmlNodeList1.Count
            dialogProg.Owner = Me
            dialogProg.MainMsg = "処理中"
            dialogProg.SubMsg = "写真データセット中……"
            dialogProg.ProgressMax = maxCount
            dialogProg.ProgressMin = 0
            dialogProg.ProgressStep = 1
            dialogProg.ProgressValue = 0
            ' The form is disabled while the dialog is shown, and it is re-enabled after the loop
            ' ends, whether the loop was aborted or completed.
            Me.Enabled = False
            dialogProg.Show()

            For i = 0 To xmlNodeList1.Count - 1
                ' The row is added before the overflow test. The row left behind when the loop
                ' exits is removed by the Clear calls after the loop.
                Dim dRow = dTable_Photo_Imp.NewRow()
                dTable_Photo_Imp.Rows.Add(dRow)

                ' GetMaxSerial reads dTable_Photo, which this loop does not change, so defSerial
                ' is the same on every pass. The i + 1 offset gives consecutive serials; for
                ' example, a maximum of 40 gives 41, 42, 43 and so on.
                defSerial = GetMaxSerial()

                ' 3599 is the highest serial whose ImportData prefix is still a letter followed by
                ' two digits. Fix(3599 / 100) + 55 = 90 gives "Z99", while 3600 would give
                ' Chr(91), "[".
                If (defSerial + i + 1) > 3599 Then
                    flg_overFlow = True
                    Exit For
                End If

                dRow("Serial") = defSerial + i + 1

                ' Only the first matching descendant is used. A missing element stores an empty
                ' string rather than DBNull, so later ToString calls and comparisons see "".
                Dim xmlNodeList2 As Xml.XmlNodeList = CType(xmlNodeList1(i), Xml.XmlElement).GetElementsByTagName("写真ファイル名")
                If xmlNodeList2.Item(0) Is Nothing Then
                    dRow("FileNameE") = ""
                Else
                    dRow("FileNameE") = xmlNodeList2.Item(0).InnerText
                End If

                xmlNodeList2 = CType(xmlNodeList1(i), Xml.XmlElement).GetElementsByTagName("写真ファイル日本語名")
                If xmlNodeList2.Item(0) Is Nothing Then
                    dRow("FileNameJ") = ""
                Else
                    dRow("FileNameJ") = xmlNodeList2.Item(0).InnerText
                End If

                xmlNodeList2 = CType(xmlNodeList1(i), Xml.XmlElement).GetElementsByTagName("写真-大分類")
                If xmlNodeList2.Item(0) Is Nothing Then
                    dRow("Daibunrui") = ""
                Else
                    ' Only the listed categories are accepted. Any other value is still stored,
                    ' but it sets FLG_Kinsoku; the loop then ends at the check after the progress
                    ' step, and the import button stays disabled.
                    Select Case xmlNodeList2.Item(0).InnerText
                        Case "工事", "調査", "地質", "測量", "設計", "広報", "その他"
                            dRow("Daibunrui") = xmlNodeList2.Item(0).InnerText
                        Case Else
                            dRow("Daibunrui") = xmlNodeList2.Item(0).InnerText
                            FLG_Kinsoku = True
                            MessageBox.Show("写真-大分類に電子納品要領上規定されていない文字が入力されているため、処理を中断します。" + vbCrLf _
                                            + "取込ボタンを無効にします。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                End If

                xmlNodeList2 = CType(xmlNodeList1(i), Xml.XmlElement).GetElementsByTagName("写真区分")
                If xmlNodeList2.Item(0) Is Nothing Then
                    dRow("ShaKubun") = ""
                Else
                    dRow("ShaKubun") = xmlNodeList2.Item(0).InnerText
                End If

                xmlNodeList2 = CType(xmlNodeList1(i), Xml.XmlElement).GetElementsByTagName("工種")
                If xmlNodeList2.Item(0) Is Nothing Then
                    dRow("KoShu") = ""
                Else
                    dRow("KoShu") = xmlNodeList2.Item(0).InnerText
                End If

                xmlNodeList2 = CType(xmlNodeList1(i), Xml.XmlElement).GetElementsByTagName("種別")
                If xmlNodeList2.Item(0) Is Nothing Then
                    dRow("Shubetu") = ""
                Else
                    dRow("Shubetu") = xmlNodeList2.Item(0).InnerText
                End If

                xmlNodeList2 = CType(xmlNodeList1(i), Xml.XmlElement).GetElementsByTagName("細別")
                If xmlNodeList2.Item(0) Is Nothing Then
                    dRow("Saibetu") = ""
                Else
                    dRow("Saibetu") = xmlNodeList2.Item(0).InnerText
                End If

                xmlNodeList2 = CType(xmlNodeList1(i), Xml.XmlElement).GetElementsByTagName("写真タイトル")
                If xmlNodeList2.Item(0) Is Nothing Then
                    dRow("ShaTitle") = ""
                Else
                    dRow("ShaTitle") = xmlNodeList2.Item(0).InnerText
                End If

                xmlNodeList2 = CType(xmlNodeList1(i), Xml.XmlElement).GetElementsByTagName("撮影箇所")
                If xmlNodeList2.Item(0) Is Nothing Then
                    dRow("Place") = ""
                Else
                    dRow("Place") = xmlNodeList2.Item(0).InnerText
                End If

                xmlNodeList2 = CType(xmlNodeList1(i), Xml.XmlElement).GetElementsByTagName("撮影年月日")
                If xmlNodeList2.Item(0) Is Nothing Then
                    dRow("Date") = ""
                Else
                    dRow("Date") = xmlNodeList2.Item(0).InnerText
                End If


                xmlNodeList2 = CType(xmlNodeList1(i), Xml.XmlElement).GetElementsByTagName("代表写真")
                If xmlNodeList2.Item(0) Is Nothing Then
                    dRow("Daihyo") = ""
                Else
                    dRow("Daihyo") = xmlNodeList2.Item(0).InnerText
                End If

                ' The string is converted to False by the Boolean Sel column.
                dRow("Sel") = "False"

                ' Only direct children named 付加情報 are examined. An entry is recorded only when its
                ' first child has text, and each of its children fills the reference field that
                ' matches the child's name.
                For j = 0 To xmlNodeList1(i).ChildNodes.Count - 1
                    If xmlNodeList1(i).ChildNodes(j).Name = "付加情報" Then
                        If xmlNodeList1(i).ChildNodes(j).ChildNodes(0).InnerText <> "" Then
                            Dim newRow = dTable_Sanko_Imp.NewRow()
                            dTable_Sanko_Imp.Rows.Add(newRow)
                            ' The photo's name is copied as read from the XML, before any serial
                            ' renaming. ImportData matches on this value and then stores the
                            ' renamed name in dTable_Sanko.
                            newRow("ParentFileName") = dRow("FileNameE")
                            For k = 0 To xmlNodeList1(i).ChildNodes(j).ChildNodes.Count - 1
                                Select Case xmlNodeList1(i).ChildNodes(j).ChildNodes(k).Name
                                    Case "参考図ファイル名"
                                        newRow("SankouFNameE") = xmlNodeList1(i).ChildNodes(j).ChildNodes(k).InnerText
                                    Case "参考図ファイル日本語名"
                                        newRow("SankouFNameJ") = xmlNodeList1(i).ChildNodes(j).ChildNodes(k).InnerText
                                    Case "参考図タイトル"
                                        newRow("SankouTitle") = xmlNodeList1(i).ChildNodes(j).ChildNodes(k).InnerText
                                End Select
                            Next
                        End If
                    End If
                Next

                ' Checked after the row has been filled, so an abort keeps the entries read so far
                ' in both tables.
                If dialogProg.IsAborting = True Then
                    Exit For
                End If

                ' The percentage is based on the zero-based index. For example, i = 5 of 20 shows
                ' "25%（5 / 20 件）", and the final pass never shows 100% here.
                If maxCount <> 0 Then
                    dialogProg.ProgressMsg = (CInt(i * 100 / maxCount)).ToString + "%　（" + i.ToString + " / " & maxCount & " 件）"
                End If
                ' Lets the progress dialog repaint and receive input while the loop runs on the UI
                ' thread.
                Application.DoEvents()
                dialogProg.PerformStep()

                'ファイル名禁則エラー
                If FLG_Kinsoku = True Then
                    dialogProg.DialogResult = DialogResult.Abort
                    Exit For
                End If
            Next
            ' The closing message depends on the dialog's result. FLG_Kinsoku sets that result to
            ' Abort before leaving the loop.
            If dialogProg.DialogResult = DialogResult.Abort Then
                dialogProg.SubMsg = "処理を中断しました。"
            Else
                dialogProg.SubMsg = "処理を完了しました。"
                dialogProg.ProgressMsg = "100%" + "　（" & maxCount & " / " & maxCount & " 件）"
            End If
            Application.DoEvents()
            Me.Activate()
            dialogProg.Close()
            Me.Enabled = True
        End If

        ' Overflow discards everything read from this file, so nothing is imported from a file
        ' that would pass serial 3599.
        If flg_overFlow = True Then
            dTable_Photo_Imp.Clear()
            dTable_Sanko_Imp.Clear()
            MessageBox.Show("写真ファイル数が3599 枚を超えてしまいました。処理を中止します。", "写真取込", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    Private Sub DesignDataGridView()
        Dim i As Integer
        With DataGridView1
            ' Hidden while the columns are rebuilt, then shown again at the end.
            .Visible = False
            ' Unbound first, so that the table bound at an earlier load binds the new columns again.
            .DataSource = Nothing
            .Columns.Clear()
            .RowHeadersVisible = False
            .ClipboardCopyMode = Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText

            ' Each column's name and header text are both the Japanese label, and DataPropertyName
            ' ties the column to a staging-table column. Sel, Place, the reference columns and
            ' TreeIDX are not shown.
            .Columns.Add("シリアル番号", "シリアル番号")
            .Columns(0).DataPropertyName = ("Serial")
            .Columns.Add("写真ファイル名", "写真ファイル名")
            .Columns(1).DataPropertyName = ("FileNameE")
            .Columns.Add("写真ファイル日本語名", "写真ファイル日本語名")
            .Columns(2).DataPropertyName = ("FileNameJ")
            .Columns.Add("写真大分類", "写真大分類")
            .Columns(3).DataPropertyName = ("Daibunrui")
            .Columns.Add("写真区分", "写真区分")
            .Columns(4).DataPropertyName = ("ShaKubun")
            .Columns.Add("工種", "工種")
            .Columns(5).DataPropertyName = ("KoShu")
            .Columns.Add("種別", "種別")
            .Columns(6).DataPropertyName = ("Shubetu")
            .Columns.Add("細別", "細別")
            .Columns(7).DataPropertyName = ("Saibetu")
            .Columns.Add("写真タイトル", "写真タイトル")
            .Columns(8).DataPropertyName = ("ShaTitle")
            .Columns.Add("撮影年月日", "撮影年月日")
            .Columns(9).DataPropertyName = ("Date")
            .Columns.Add("代表写真", "代表写真")
            .Columns(10).DataPropertyName = ("Daihyo")

            .AllowUserToResizeRows = False
            .AllowUserToAddRows = False
            .AutoGenerateColumns = False

            'ヘッダを中央に配置する
            For i = 1 To .Columns.Count - 1
                .Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            Next
            .Visible = True
        End With
    End Sub

    Private Function ImportData() As Boolean
        ' The result starts as True. An empty grid exits straight away with True, which
        ' cmdImport_Click treats as a successful import.
        ImportData = True
        Dim fname As String
        Dim SRC_FOLDER_PIC As String = ""
        Dim SRC_FOLDER_DRA As String = ""
        Dim SRC_FILE As String = ""
        Dim DEST_FILE As String = ""

        'Read control value
        fname = txtFileName.Text
        'Xmlファイルがあるフォルダと一致
        If DataGridView1.Rows.Count < 1 Then Exit Function

        ' Source folders sit beside the XML file, and their names depend on the mode. If neither
        ' mode is set, both paths stay empty.
        If MODE_Solnera = True Then
            SRC_FOLDER_PIC = IO.Path.GetDirectoryName(fname) + "\写真ファイル\"
            SRC_FOLDER_DRA = IO.Path.GetDirectoryName(fname) + "\参考図ファイル\"
        ElseIf MODE_CALS = True Then
            SRC_FOLDER_PIC = IO.Path.GetDirectoryName(fname) + "\PIC\"
            SRC_FOLDER_DRA = IO.Path.GetDirectoryName(fname) + "\DRA\"
        End If

        'プログレスアクション
        Dim dialogProg As WaitDialog = New WaitDialog()
        Try
            Dim i As Integer
            Dim j As Integer
            Dim dRowSrc As DataRow
            Dim dRowDest As DataRow
            Dim dRowSrcSanko As DataRow
            Dim dRowDestSanko As DataRow

            SRC_FILE = ""
            DEST_FILE = ""

            Dim SRCPATH_DRA As String = ""
            Dim DESTPATH_DRA As String = ""

            Dim maxCount As Integer = dTable_Photo_Imp.Rows.Count
            dialogProg.Owner = Me
            dialogProg.MainMsg = "処理中"
            dialogProg.SubMsg = "写真データセット中……"
            dialogProg.ProgressMax = maxCount
            dialogProg.ProgressMin = 0
            dialogProg.ProgressStep = 1
            dialogProg.ProgressValue = 0
            Me.Enabled = False
            dialogProg.Show()

            '写真フォルダがない場合は作成
            If IO.Directory.Exists(GetFolderPath(SubFolder.PHOTO_PIC)) = False Then
                IO.Directory.CreateDirectory(GetFolderPath(SubFolder.PHOTO_PIC))
            End If
            '参考図フォルダがない場合は作成
            If IO.Directory.Exists(GetFolderPath(SubFolder.PHOTO_DRA)) = False Then
                IO.Directory.CreateDirectory(GetFolderPath(SubFolder.PHOTO_DRA))
            End If
            'dTable_Photo_Impからデータを読んで格納先のdTable_Photoへコピーする
            For i = 0 To dTable_Photo_Imp.Rows.Count - 1
                dRowSrc = dTable_Photo_Imp.Rows(i)
                dRowDest = dTable_Photo.NewRow
                dTable_Photo.Rows.Add(dRowDest)

                'Serial番号の設定
                If dRowSrc("FileNameE").ToString.Length > 3 Then
                    Dim serial As String = ""
                    'Serial
                    If dRowSrc("Serial") >= 1000 Then
                        serial = Chr(Fix(dRowSrc("Serial") / 100) + 55)
                        serial += Microsoft.VisualBasic.Strings.Format(dRowSrc("Serial"), "0000").Substring(2, 2)
                    Else
                        serial = Microsoft.VisualBasic.Strings.Format(dRowSrc("Serial"), "000")
                    End If
                    ' In Solnera mode the source name already starts with a three-character
                    ' serial, which is replaced. In CALS mode the serial is added in front.
                    If MODE_Solnera = True Then
                        dRowDest("FileNameE") = serial + Mid(dRowSrc("FileNameE").ToString, 4)
                    ElseIf MODE_CALS = True Then
                        dRowDest("FileNameE") = serial + dRowSrc("FileNameE").ToString
                    End If
                Else
                    dRowDest("FileNameE") = dRowSrc("FileNameE")
                End If

                'Column:Select
                dRowDest("Sel") = dRowSrc("Sel")
                'Column:Serial
                dRowDest("Serial") = dRowSrc("Serial")
                ' Num receives the same serial value as Serial.
                dRowDest("Num") = dRowSrc("Serial")
                'Column:FileNameJ
                dRowDest("FileNameJ") = dRowSrc("FileNameJ")
                'Column:Daibunrui
                dRowDest("Daibunrui") = dRowSrc("Daibunrui")
                'Column:ShaKubun
                dRowDest("ShaKubun") = dRowSrc("ShaKubun")
                'Column:Koshu
                dRowDest("KoShu") = dRowSrc("KoShu")
                'Column:Shubetu
                dRowDest("Shubetu") = dRowSrc("Shubetu")
                'Column:Saibetu
                dRowDest("Saibetu") = dRowSrc("Saibetu")
                'Column:ShaTitle
                dRowDest("ShaTitle") = dRowSrc("ShaTitle")
                'Column:Date
                dRowDest("Date") = dRowSrc("Date")
                'Column:Place
                dRowDest("Place") = dRowSrc("Place")
                'Column:Daihyo
                If dRowSrc("Daihyo").ToString = "1" Then
                    dRowDest("Daihyo") = True
                ElseIf dRowSrc("Daihyo").ToString = "0" Or dRowSrc("Daihyo").ToString = "" Then
                    dRowDest("Daihyo") = False
                End If
                '転送元
                SRC_FILE = SRC_FOLDER_PIC & dRowSrc("FileNameE")
                '転送先
                DEST_FILE = GetFolderPath(SubFolder.PHOTO_PIC) + "\" & dRowDest("FileNameE")

                '上書き
                If SRC_FILE <> DEST_FILE Then
                    If IO.File.Exists(SRC_FILE) = True _
                        AndAlso IsInFolder(SRC_FOLDER_PIC, SRC_FILE) _
                        AndAlso IsInFolder(GetFolderPath(SubFolder.PHOTO_PIC), DEST_FILE) Then
                        ' Overwrites any file of the same name in PHOTO_PIC. CheckFiles has
                        ' already refused imports whose names, without their prefix, match an
                        ' existing photo.
                        IO.File.Copy(SRC_FILE, DEST_FILE, True)
                        '書き込み許可をセット
                        ChangeAttribute_ReadOnly_To_Normal(DEST_FILE)
                    End If
                End If

                ' Every reference row is scanned for every photo, so the work grows with photos
                ' times references. A photo with several 付加情報 entries gets a dTable_Sanko row for
                ' each of them.
                For j = 0 To dTable_Sanko_Imp.Rows.Count - 1
                    dRowSrcSanko = dTable_Sanko_Imp.Rows(j)

                    '参考図ファイル関連のコピー
                    If dRowSrcSanko("ParentFileName") = dRowSrc("FileNameE").ToString Then
                        'dTable_Sanko_Impからデータを読んで格納先のdTable_Sankoへコピーする
                        dRowDestSanko = dTable_Sanko.NewRow
                        dTable_Sanko.Rows.Add(dRowDestSanko)
                        ' Links the reference to the renamed photo, so dTable_Sanko points at the
                        ' name stored in dTable_Photo. Drawing file names themselves are not
                        ' renamed.
                        dRowDestSanko("ParentFileName") = dRowDest("FileNameE")
                        dRowDestSanko("SankouFNameE") = dRowSrcSanko("SankouFNameE")
                        dRowDestSanko("SankouFNameJ") = dRowSrcSanko("SankouFNameJ")
                        dRowDestSanko("SankouTitle") = dRowSrcSanko("SankouTitle")

                        SRCPATH_DRA = SRC_FOLDER_DRA & dRowSrcSanko("SankouFNameE")
                        ' Drawings are copied under their own names into PHOTO_DRA, with the same
                        ' guards and overwrite behaviour as the photo copy.
                        DESTPATH_DRA = GetFolderPath(SubFolder.PHOTO_DRA) + "\" & dRowDestSanko("SankouFNameE")
                        '上書き
                        If SRCPATH_DRA <> DESTPATH_DRA Then
                            If IO.File.Exists(SRCPATH_DRA) = True _
                                AndAlso IsInFolder(SRC_FOLDER_DRA, SRCPATH_DRA) _
                                AndAlso IsInFolder(GetFolderPath(SubFolder.PHOTO_DRA), DESTPATH_DRA) Then
                                IO.File.Copy(SRCPATH_DRA, DESTPATH_DRA, True)
                                '書き込み許可をセット
                                ChangeAttribute_ReadOnly_To_Normal(DESTPATH_DRA)
                            End If
                        End If
                    End If
                Next

                ' An abort stops after the current photo. The loop then falls through to the
                ' normal ending, so the rows and files done so far stay in place and the function
                ' returns True.
                If dialogProg.IsAborting = True Then
                    Exit For
                End If

                If maxCount <> 0 Then
                    dialogProg.ProgressMsg = (CInt(i * 100 / maxCount)).ToString + "%　（" + i.ToString + " / " & maxCount & " 件）"
                End If
                Application.DoEvents()
                dialogProg.PerformStep()

            Next

            If dialogProg.DialogResult = DialogResult.Abort Then
                dialogProg.SubMsg = "処理を中断しました。"
            Else
                dialogProg.SubMsg = "処理を完了しました。"
                dialogProg.ProgressMsg = "100%" + "　（" & maxCount & " / " & maxCount & " 件）"

            End If
            Application.DoEvents()
            Me.Activate()
            dialogProg.Close()
            Me.Enabled = True

            ' Clears the grid's columns after a completed run; the staging tables themselves keep
            ' their rows.
            DataGridView1.Columns.Clear()

            MessageBox.Show("写真を取り込みました。", "写真取込", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch Ex As Exception
            'エラーが発生したときの処理
            ErrorLog.WriteErrorLog(Ex.ToString, Nothing)
            MessageBox.Show(Ex.Message + "エラーの詳細はLogフォルダに保存されました。", "エラー")
            dialogProg.Close()
            Me.Enabled = True
            ImportData = False
        End Try

    End Function

    Private Function IsInFolder(ByVal folder As String, ByVal path As String) As Boolean
        ' An empty folder is treated as the current directory, so the test still runs against a
        ' real full path.
        If String.IsNullOrEmpty(folder) Then folder = "."
        ' The trailing separators are trimmed and exactly one is added back, so "C:\a\PIC\" and
        ' "C:\a\PIC" give the same base. This also stops "C:\a\PIC2\x.jpg" from passing as inside
        ' "C:\a\PIC".
        Dim baseFull As String = IO.Path.GetFullPath(folder).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar) + IO.Path.DirectorySeparatorChar
        Dim full As String = IO.Path.GetFullPath(path)
        ' GetFullPath resolves "..", so "C:\a\PIC\..\x.jpg" becomes "C:\a\x.jpg" and fails the
        ' test. The comparison ignores case.
        Return full.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Returns the largest numeric Serial in dTable_Photo, or 0 when that table is empty or holds
    ''' no numeric serial. Non-numeric values such as DBNull are skipped.
    ''' </summary>
    Private Function GetMaxSerial() As Integer
        Dim i As Integer
        Dim maxSerial As Integer
        Dim dRow As DataRow

        maxSerial = 0
        For i = 0 To dTable_Photo.Rows.Count - 1
            dRow = dTable_Photo.Rows(i)
            If IsNumeric(dRow("Serial")) = True Then
                If dRow("Serial") > maxSerial Then
                    maxSerial = dRow("Serial")
                End If
            End If
        Next

        Return maxSerial
    End Function

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Function CheckFiles() As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim fName As String = ""
        Dim fNamePic As String = ""
        Dim flg_Mach As Boolean = False
        Dim files() As String

        ' Stops at the first clash. fName is left holding the clashing name for the message below.
        For i = 0 To dTable_Photo_Imp.Rows.Count - 1  'ファイル数繰り返す
            fName = dTable_Photo_Imp.Rows(i)("FileNameE").ToString
            ' In Solnera mode the staging name's three-character serial is removed before
            ' comparing. In CALS mode the whole name is compared, because ImportData adds the
            ' prefix in front of it.
            If MODE_CALS = False Then
                If MODE_Solnera = True Then
                    fName = Mid(fName, 4) '先頭に3桁のシリアル番号が存在するので取り除く
                End If
            End If
            If IO.Directory.Exists(GetFolderPath(SubFolder.PHOTO_PIC)) = True Then
                'フォルダ内すべてのファイルを対象とする
                files = IO.Directory.GetFiles(GetFolderPath(SubFolder.PHOTO_PIC))
                For j = 0 To files.Length - 1
                    fNamePic = IO.Path.GetFileName(files(j))
                    fNamePic = Mid(fNamePic, 4) '先頭に3桁のシリアル番号が存在するので取り除く
                    If fNamePic = fName Then
                        flg_Mach = True
                        Exit For
                    End If
                Next
                ' The flag is never reset inside the loop, so once a match is found, each
                ' following check leaves the outer loop at once.
                If flg_Mach = True Then
                    Exit For
                End If
            End If
            'コピーモードになっている場合、実写真フォルダも調べる
            If IS_MODE_COPY = True Then
                If IO.Directory.Exists(GetRealFolderPath(SubFolder.PHOTO_PIC)) = True Then
                    files = IO.Directory.GetFiles(GetRealFolderPath(SubFolder.PHOTO_PIC))
                    For j = 0 To files.Length - 1
                        fNamePic = IO.Path.GetFileName(files(j))
                        fNamePic = Mid(fNamePic, 4) '先頭に3桁のシリアル番号が存在するので取り除く
                        If fNamePic = fName Then
                            flg_Mach = True
                            Exit For
                        End If
                    Next
                End If
            End If

            If flg_Mach = True Then
                Exit For
            End If
        Next

        If flg_Mach = True Then
            Dim msg As String = "ファイル名に重複があるため、処理を中止します(" + IO.Path.GetFileName(fName) + "）。"
            MessageBox.Show(msg, "写真取込チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        Else
            Return True
        End If
    End Function


    ''' <summary>
    ''' Fails when a file in the import's reference folder has the same name as a reference drawing
    ''' already registered in dTable_Sanko. The comparison is an exact string match of the names.
    ''' </summary>
    Private Function CheckSanko() As Boolean
        ' The folder is chosen the same way as SRC_FOLDER_DRA in ImportData. When it does not
        ' exist, or no mode is set, the check passes. Every file in that folder is checked,
        ' including files that no 付加情報 entry names.
        Dim i As Integer
        Dim fname As String
        Dim fname2 As String = ""
        Dim FOLDER_SANKO As String = ""
        fname = txtFileName.Text
        If MODE_Solnera = True Then
            FOLDER_SANKO = IO.Path.GetDirectoryName(fname) + "\参考図ファイル\"
        ElseIf MODE_CALS = True Then
            FOLDER_SANKO = IO.Path.GetDirectoryName(fname) + "\DRA\"
        End If

        If IO.Directory.Exists(FOLDER_SANKO) = True Then
            Dim files() As String = IO.Directory.GetFiles(FOLDER_SANKO)
            For Each file As String In files
                Dim overlap As Boolean = False
                For i = 0 To dTable_Sanko.Rows.Count - 1  'ファイル数繰り返す
                    fname2 = FOLDER_SANKO & dTable_Sanko.Rows(i)("SankouFNameE")
                    ' Names are compared, as Mono's GetFiles puts a "/" after the folder's "\".
                    If IO.Path.GetFileName(file) = IO.Path.GetFileName(fname2) Then
                        overlap = True
                        Exit For
                    End If
                Next
                If overlap = True Then
                    Dim msg As String = "参考図ファイル名に重複があるため、処理を中止します(" + IO.Path.GetFileName(file) + "）。"
                    MessageBox.Show(msg, "写真取込チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            Next
        End If

        Return True
    End Function
    Private Sub CellValidating()
        Dim i As Integer
        Dim j As Integer
        Dim checkValue As String
        Dim isValid As Boolean

        ' Skips the scan when SetData has already rejected a value, so only one error message is
        ' shown.
        If FLG_Kinsoku = True Then Exit Sub

        With DataGridView1
            ' Only the eleven bound columns are scanned. AllowUserToAddRows is off, so every row
            ' here is a data row. The first failing cell disables import and ends the scan, and
            ' CheckKinsoku decides what counts as forbidden.
            For i = 0 To .RowCount - 1
                For j = 0 To .ColumnCount - 1
                    checkValue = .Rows(i).Cells(j).Value.ToString
                    isValid = CheckKinsoku(checkValue)
                    If isValid = False Then
                        'エラー本処理
                        cmdImport.Enabled = False
                        FLG_Kinsoku = True
                        MessageBox.Show("禁止文字が入力されています。取込ボタンを無効にします。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                Next
            Next

        End With
    End Sub

End Class
