''' <summary>
''' Keeps a folder of drawing files and its XML index in step with two grids. Numbered drawings live
''' in dTable_Drawing, which is bound to DataGridView1; raster files in the same folder are listed
''' in the unbound DataGridView2. Load builds the tables and columns, binds DataGridView1, then
''' fills both grids from the XML and the folder. Each activation cross-checks folder and grid and
''' opens FrmPhotoPicErr on any mismatch. Adding, deleting and moving rows copy, delete or rename
''' the files so each name keeps its three-character position prefix, and the update button writes
''' the grid back to the XML.
''' </summary>
Public Class FrmDrawing

    ''' <summary>
    ''' Replaced in SetDataTable by the t_Drawing table inside dSet_Drawing, and then used as
    ''' DataGridView1's DataSource. Its column order (0 DrawingName, 1 DrawingFileName, 2
    ''' DrawingNumber, 3 Yobi) matters, because the one-step move handlers write Item(1) and Item(2)
    ''' by index.
    ''' </summary>
    Private dTable_Drawing As New DataTable
    ''' <summary>
    ''' One row per mismatch found by CheckData. dsRow is -1 for a folder file with no grid row, or
    ''' else the index of the grid row whose file is missing. The table goes to FrmPhotoPicErr
    ''' together with dTable_Drawing.
    ''' </summary>
    Private dTable_Drawing_Err As New DataTable

    ''' <summary>
    ''' Undoes the SaveForm2 assignment made in Load, so the shared reference does not outlive this
    ''' form.
    ''' </summary>
    Private Sub FrmDrawing_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        '画面解放中
        SaveForm2 = Nothing
    End Sub

    ''' <summary>
    ''' The order is fixed: the tables must exist before binding, and the grid columns are laid out
    ''' before DataSource is set. That keeps the button columns at indexes 0 and 1 and the data
    ''' columns at 2 to 5, which every index-based cell access in this form assumes. Only after
    ''' binding are rows loaded.
    ''' </summary>
    Private Sub FrmDrawing_Load(sender As Object, e As EventArgs) Handles Me.Load
        '画面ロード
        SaveForm2 = Me
        Me.MdiParent = Me.MdiParent
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.AllowDrop = True

        SetDataTable()
        DesignDataGrid()
        DataGridView1.DataSource = dTable_Drawing

        ' SetData adds rows to the bound table, so they appear in DataGridView1 through the
        ' binding. SetData_Raster instead adds rows straight to DataGridView2.
        SetData()
        SetData_Raster()
    End Sub

    ''' <summary>
    ''' Runs on every activation, not only the first one, so the folder is re-checked each time the
    ''' user comes back to this form.
    ''' </summary>
    Private Sub FrmDrawing_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        CheckData()
    End Sub

    Private Sub FrmDrawing_Resize(sender As Object, e As EventArgs) Handles Me.Resize
    End Sub

    Private Sub FrmDrawing_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
    End Sub

    ''' <summary>
    ''' Creates a new dSet_Drawing on each call. MakeXML_D_Drawing uses dSet_Drawing being Nothing
    ''' as its signal that there is nothing to save.
    ''' </summary>
    Private Sub SetDataTable()

        dSet_Drawing = Nothing
        dSet_Drawing = New DataSet("dSet_Drawing")
        dTable_Drawing = New DataTable
        dTable_Drawing = dSet_Drawing.Tables.Add("t_Drawing")

        ' SetFile fills these through grid columns 2 to 5, in the same order.
        dTable_Drawing.Columns.Add("DrawingName", Type.GetType("System.String")) '図面名
        dTable_Drawing.Columns.Add("DrawingFileName", Type.GetType("System.String")) '図面ファイル名
        dTable_Drawing.Columns.Add("DrawingNumber", Type.GetType("System.String")) '図面番号
        dTable_Drawing.Columns.Add("Yobi", Type.GetType("System.String")) '予備

        dTable_Drawing_Err = New DataTable
        dTable_Drawing_Err = dSet_Drawing.Tables.Add("t_Drawing_Err")

        ' Sel starts False on every error row. Serial holds a drawing's three-character prefix,
        ' and FileNameJ holds the name of a folder file that has no row.
        dTable_Drawing_Err.Columns.Add("Sel", GetType(System.Boolean))
        dTable_Drawing_Err.Columns.Add("Serial", GetType(System.String)) '連番号（アルファベット）
        dTable_Drawing_Err.Columns.Add("FileNameJ", GetType(System.String)) 'ファイル名
        dTable_Drawing_Err.Columns.Add("dsRow", GetType(System.Int32))
        dTable_Drawing_Err.Columns.Add("ErrRow", GetType(System.Int32)) '表示用行番号

    End Sub

    ''' <summary>
    ''' Loads the index only if the XML file exists; otherwise the table stays empty. Record i is
    ''' built from the i-th 図面名, 図面ファイル名, 図面番号 and 予備 elements anywhere under the root. This pairs
    ''' values by position, so every 図面情報 must hold all four tags. MakeXML_D_Drawing keeps that rule
    ''' by writing all four, even when a value is empty.
    ''' </summary>
    Private Sub SetData()

        If IO.File.Exists(GetDrawingXMLPath) Then

            'XMLファイルから読み込んでデータセット
            Dim xdoc_Drawing As Object = New System.Xml.XmlDocument
            xdoc_Drawing.Load(GetDrawingXMLPath)

            Dim xroot As System.Xml.XmlElement
            Dim xnlist_Drawing As System.Xml.XmlNodeList

            xroot = xdoc_Drawing.DocumentElement
            xnlist_Drawing = xroot.GetElementsByTagName("図面情報")

            If xnlist_Drawing.Count > 0 Then

                Dim MaxRows As Integer
                ' Progress runs from 0 to Count-1. With three records, MaxRows is 2 and the second
                ' pass reports 50% (1 / 2).
                MaxRows = xnlist_Drawing.Count - 1

                '進捗ダイアログ
                Dim MyDialog As New WaitDialog

                '表示位置をフォーム中央にする
                MyDialog.Owner = Me

                '進捗状況の設定
                MyDialog.MainMsg = "処理中"
                MyDialog.SubMsg = "写真データセット中……"
                MyDialog.ProgressMax = MaxRows
                MyDialog.ProgressMin = 0
                MyDialog.ProgressStep = 1
                MyDialog.ProgressValue = 0

                ' Input is blocked while Application.DoEvents pumps messages in the loop, so the
                ' user cannot edit the grid mid-load. The form is enabled again after the dialog
                ' closes.
                Me.Enabled = False

                '進捗ダイアログを表示
                MyDialog.Show()

                Dim intI As Integer


                For intI = 0 To xnlist_Drawing.Count - 1

                    ' The row joins the table before its fields are set; the assignments below
                    ' still land in the table through the DataRow.
                    Dim dr_Drawing As DataRow = dTable_Drawing.NewRow()
                    dTable_Drawing.Rows.Add(dr_Drawing) '行追加

                    ' VB evaluates the For bound once, from the 図面情報 list, so reusing this
                    ' variable for each tag list does not change how many records are read.
                    xnlist_Drawing = xroot.GetElementsByTagName("図面名")
                    dr_Drawing("DrawingName") = xnlist_Drawing.Item(intI).InnerText '図面名

                    xnlist_Drawing = xroot.GetElementsByTagName("図面ファイル名")
                    dr_Drawing("DrawingFileName") = xnlist_Drawing.Item(intI).InnerText '図面ファイル名

                    xnlist_Drawing = xroot.GetElementsByTagName("図面番号")
                    dr_Drawing("DrawingNumber") = xnlist_Drawing.Item(intI).InnerText '図面番号

                    xnlist_Drawing = xroot.GetElementsByTagName("予備")
                    dr_Drawing("Yobi") = xnlist_Drawing.Item(intI).InnerText '予備

                    '強制終了の場合は終了
                    If MyDialog.IsAborting Then
                        Exit For
                    End If

                    ' With a single record MaxRows is 0. The guard keeps 0 * 100 / 0 (NaN) from
                    ' reaching CType, which would throw when converting to Integer.
                    If MaxRows <> 0 Then
                        ' CType rounds the Double half to even. For example, intI = 1 with MaxRows
                        ' = 8 gives 12.5, which becomes 12.
                        MyDialog.ProgressMsg = CType(intI * 100 / MaxRows, Integer).ToString _
                                                      & "%　（" & intI.ToString & " / " & MaxRows & " 件）"
                    End If

                    'フォームの表示を更新する
                    Application.DoEvents()

                    'プログレスバーを増加させる
                    MyDialog.PerformStep()
                Next

                '進捗状況の更新
                If MyDialog.DialogResult = DialogResult.Abort Then
                    MyDialog.SubMsg = "処理を中断しました。"
                Else
                    MyDialog.SubMsg = "処理を完了しました。"
                    MyDialog.ProgressMsg = "100%　（" & MaxRows & " / " & MaxRows & " 件）"
                End If

                'フォームの表示を更新する
                Application.DoEvents()

                'フォームのオキュペーション対策
                Me.Activate()

                MyDialog.Close()
                Me.Enabled = True

            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists each file in the drawing folder that IsRasterFile accepts, in the order GetFiles
    ''' returns them. Non-raster drawings come from the XML, not from this scan.
    ''' </summary>
    Private Sub SetData_Raster()

        If IO.Directory.Exists(GetFolderPath(SubFolder.DRAWING)) Then

            Dim FullName As String
            For Each FullName In IO.Directory.GetFiles(GetFolderPath(SubFolder.DRAWING))
                If IsRasterFile(FullName) Then
                    SetFile_Raster(FullName)
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Builds both grids by hand. DataGridView1 gets 表示 and 削除 buttons at 0 and 1, then
    ''' DrawingName, DrawingFileName, DrawingNumber and Yobi at 2 to 5. DataGridView2 gets the same
    ''' two buttons and one file-name column at 2, and is filled row by row without a DataSource.
    ''' </summary>
    Private Sub DesignDataGrid()
        'DataGridView1

        Dim dgvButtonColumn1 As New DataGridViewButtonColumn
        Dim dgvButtonColumn2 As New DataGridViewButtonColumn

        With DataGridView1
            .Visible = False
            .RowHeadersVisible = False

            ' 【重要】ボタンタイプ列を差し込む処理を行う前に
            ' データバインドに先立ってカラム情報（ヘッダ情報）を設定する
            ' ボタン列の編集
            dgvButtonColumn1.Name = "表示"
            dgvButtonColumn1.UseColumnTextForButtonValue = True  '「表示」ボタン列表示
            dgvButtonColumn1.Text = "表示"
            .Columns.Add(dgvButtonColumn1)

            ' ボタン列の編集
            dgvButtonColumn2.Name = "削除"
            dgvButtonColumn2.UseColumnTextForButtonValue = True  '「削除」ボタン列表示
            dgvButtonColumn2.Text = "削除"
            .Columns.Add(dgvButtonColumn2)

            .Columns.Add("図面名", "図面名")
            ' The name column stays editable. The file name and number columns are read-only
            ' because they carry the prefix that matches the file on disk, and only the add, move
            ' and delete code may change them.
            .Columns(2).DataPropertyName = "DrawingName"

            .Columns.Add("図面ファイル名", "図面ファイル名")
            .Columns(3).DataPropertyName = "DrawingFileName"
            .Columns(3).ReadOnly = True

            .Columns.Add("図面番号", "図面番号")
            .Columns(4).DataPropertyName = "DrawingNumber"
            .Columns(4).ReadOnly = True

            .Columns.Add("予備", "予備")
            .Columns(5).DataPropertyName = "Yobi"

            .Columns(0).Width = 40
            .Columns(1).Width = 40
            .Columns(2).Width = 290
            .Columns(3).Width = 290
            .Columns(4).Width = 80
            .Columns(5).Width = 60

            ' ユーザーによる行のサイズ変更を禁止する
            .AllowUserToResizeRows = False

            ' ユーザーによる行の追加を禁止する
            .AllowUserToAddRows = False

            Dim i As Integer
            ' Starts at index 1, so column 0 keeps its default header alignment and sort mode.
            For i = 1 To .Columns.Count - 1
                ' Columns(0)からColumns(i)の作場所
                ' ヘッダーのテキストを中央まで伸ばす
                .Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' ヘッダークリックでの並び替えを無効にする
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            .Visible = True
            ' Turning drop on here is what lets the DragEnter and DragDrop handlers below receive
            ' files.
            .AllowDrop = True
        End With

        'DataGridView2
        Dim dgvButtonColumn3 As New DataGridViewButtonColumn
        Dim dgvButtonColumn4 As New DataGridViewButtonColumn

        With DataGridView2
            .Visible = False
            .RowHeadersVisible = False

            ' 【重要】ボタンタイプ列を差し込む処理を行う前に
            ' データバインドに先立ってカラム情報（ヘッダ情報）を設定する
            ' ボタン列の編集
            dgvButtonColumn3.Name = "表示"
            dgvButtonColumn3.UseColumnTextForButtonValue = True  '「表示」ボタン列表示
            dgvButtonColumn3.Text = "表示"
            .Columns.Add(dgvButtonColumn3)

            ' ボタン列の編集
            dgvButtonColumn4.Name = "削除"
            dgvButtonColumn4.UseColumnTextForButtonValue = True  '「削除」ボタン列表示
            dgvButtonColumn4.Text = "削除"
            .Columns.Add(dgvButtonColumn4)

            .Columns.Add("ラスタファイル名", "ラスタファイル名")
            .Columns(2).DataPropertyName = "RasterFileName"
            .Columns(2).ReadOnly = True

            .Columns(0).Width = 40
            .Columns(1).Width = 40
            .Columns(2).Width = 290

            ' ユーザーによる行のサイズ変更を禁止する
            .AllowUserToResizeRows = False

            ' ユーザーによる行の追加を禁止する
            .AllowUserToAddRows = False

            Dim i As Integer
            ' Count - 2 is 1 for this three-column grid, so this loop only touches column 1.
            For i = 1 To .Columns.Count - 2
                ' Columns(0)からColumns(i)の作場所
                ' ヘッダーのテキストを中央まで伸ばす
                .Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' ヘッダークリックでの並び替えを無効にする
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            .Visible = True
            ' Raster files dropped on DataGridView1 are sent to this grid by the drop handler, so
            ' this grid needs no drop target of its own.
            .AllowDrop = False 'ドロップしない
        End With

    End Sub

    ''' <summary>
    ''' Appends a row to the bound table and fills it through the grid's last row, which the binding
    ''' has just created. The prefix is the table's new row count, which is the row's one-based
    ''' position. For example, "plan.pdf" added as the fifth row gets file name "005plan.pdf",
    ''' number "005" and name "plan.pdf". CopyFile must run next, because it reads this row's file
    ''' name.
    ''' </summary>
    Private Sub SetFile(ByVal MyFullPath As String)

        Dim NewRowIndex As Integer

        With DataGridView1

            ' 行追加
            Dim dr As DataRow = dTable_Drawing.NewRow()   '新しい行(レコード)を作成
            dTable_Drawing.Rows.Add(dr)                   '行追加


            NewRowIndex = .RowCount - 1

            .Item(2, NewRowIndex).Value = IO.Path.GetFileName(MyFullPath)

            ' Counts up to 999 use three digits. At 1000 the letter branch starts: Fix(10) + 55 =
            ' 65 gives "A", and "1000".Substring(2, 2) gives "00", so the prefix is A00.
            If dTable_Drawing.Rows.Count < 1000 Then
                .Item(3, NewRowIndex).Value = Format(dTable_Drawing.Rows.Count, "000") &
                                              IO.Path.GetFileName(MyFullPath)
                .Item(4, NewRowIndex).Value = Format(dTable_Drawing.Rows.Count, "000")
            Else
                Dim Str1 As String
                ' From 1000 on, a letter replaces the first two digits and the prefix stays three
                ' characters long, as for photos. Example: count 1234 gives Fix(12.34)+55 = 67 =
                ' "C", and "1234".Substring(2, 2) = "34", so the prefix is C34.
                Str1 = Chr(Fix(dTable_Drawing.Rows.Count / 100) + 55) 'A to Z
                .Item(3, NewRowIndex).Value = Str1 &
                                              Format(dTable_Drawing.Rows.Count, "0000").Substring(2, 2) &
                                              IO.Path.GetFileName(MyFullPath)

                .Item(4, NewRowIndex).Value = Str1 &
                                              Format(dTable_Drawing.Rows.Count, "0000").Substring(2, 2)
            End If


        End With

    End Sub

    ''' <summary>
    ''' Raster files get no prefix. Only the bare file name goes into column 2, and CopyFile_Raster
    ''' copies the file under that same name.
    ''' </summary>
    Private Sub SetFile_Raster(ByVal MyFullPath As String)

        With DataGridView2

            ' 行追加
            .Rows.Add(1)

            Dim NewRowIndex As Integer
            NewRowIndex = .RowCount - 1

            .Item(2, NewRowIndex).Value = IO.Path.GetFileName(MyFullPath)

        End With

    End Sub

    ''' <summary>
    ''' Copies the file into the drawing folder under its own name, overwriting any file there and
    ''' creating the folder first if it is missing. The copy then goes through
    ''' ChangeAttribute_ReadOnly_To_Normal.
    ''' </summary>
    Private Sub CopyFile_Raster(ByVal srcFilePath As String)

        Dim destFilePath As String
        destFilePath = GetFolderPath(SubFolder.DRAWING) & "\" & IO.Path.GetFileName(srcFilePath)

        Dim DirectoryInfo As IO.DirectoryInfo
        DirectoryInfo = IO.Directory.GetParent(destFilePath)

        '2014.7.10修正
        If srcFilePath <> destFilePath Then
            If Not DirectoryInfo.Exists Then
                IO.Directory.CreateDirectory(DirectoryInfo.FullName)
            End If
            IO.File.Copy(srcFilePath, destFilePath, True)
            ChangeAttribute_ReadOnly_To_Normal(destFilePath)
        End If

    End Sub

    ''' <summary>
    ''' Runs in two passes and collects mismatches in dTable_Drawing_Err. The first pass finds
    ''' folder files that no grid row names. The second finds grid rows whose file is not in the
    ''' folder. ErrRow numbers run from 1 across both passes. When the folder does not exist, both
    ''' passes are skipped and the cleared table stays empty, so no dialog appears.
    ''' </summary>
    Private Sub CheckData()

        'ファイ
        Dim FullName As String
        Dim intI As Integer
        Dim Str1 As String = ""
        Dim Str2 As String = ""
        Dim ErrRows As Integer = 0

        Str1 = GetFolderPath(SubFolder.DRAWING)

        Dim dr_Drawing_Err As DataRow 'エラーテーブルの行

        '進捗ダイアログ
        Dim MyDialog As New WaitDialog

        '表示位置をフォーム中央にする
        MyDialog.Owner = Me

        '進捗状況の設定
        MyDialog.MainMsg = "処理中"
        MyDialog.SubMsg = "データチェック中……"
        MyDialog.ProgressMin = 0
        MyDialog.ProgressStep = 1

        Me.Enabled = False

        '進捗ダイアログを表示
        MyDialog.Show()

        '前回のチェック結果を消す
        dTable_Drawing_Err.Clear()

        If IO.Directory.Exists(Str1) Then

            MyDialog.SubMsg = "データチェック中(1/2)"

            Dim MaxRows As Integer
            ' Counts every file, including raster files and the XML, because each loop pass steps
            ' the progress bar whatever the file is.
            MaxRows = IO.Directory.GetFiles(Str1).Length
            MyDialog.ProgressMax = MaxRows
            MyDialog.ProgressValue = 0

            Dim i As Integer = 0

            For Each FullName In IO.Directory.GetFiles(Str1)

                If IsRasterFile(FullName) Then
                Else
                    ' Raster files and the file named 図面管理.xml are excluded here, since neither
                    ' has a row in DataGridView1.
                    If IO.Path.GetFileName(FullName) <> "図面管理.xml" Then

                        Dim Match As Boolean = False

                        ' This is a linear scan, so the check costs files × rows comparisons.
                        For intI = 0 To DataGridView1.RowCount - 1
                            ' Joined as GetFiles joins its results, so that they match under Mono too.
                            Str2 = IO.Path.Combine(Str1, DataGridView1.Item(3, intI).Value)
                            If FullName = Str2 Then
                                Match = True
                                Exit For
                            End If
                        Next

                        If Match = False Then

                            dr_Drawing_Err = dTable_Drawing_Err.NewRow()   '新しい行(レコード)を作成
                            dTable_Drawing_Err.Rows.Add(dr_Drawing_Err)    '行追加

                            dr_Drawing_Err.Item("Sel") = False
                            dr_Drawing_Err.Item("Serial") = ""
                            dr_Drawing_Err.Item("FileNameJ") = IO.Path.GetFileName(FullName)
                            dr_Drawing_Err.Item("dsRow") = -1
                            ErrRows = ErrRows + 1
                            dr_Drawing_Err.Item("ErrRow") = ErrRows
                        End If
                    End If
                End If

                '強制終了の場合は終了
                If MyDialog.IsAborting Then
                    Exit For
                End If

                If MaxRows <> 0 Then
                    MyDialog.ProgressMsg = CType(i * 100 / MaxRows, Integer).ToString _
                                                  & "%　（" & i.ToString & " / " & MaxRows & " 件）"
                End If

                'フォームの表示を更新する
                Application.DoEvents()
                i = i + 1

                'プログレスバーを増加させる
                MyDialog.PerformStep()
            Next

            '進捗状況の更新
            MyDialog.SubMsg = "データチェック中(2/2)"

            ' Progress again runs from 0 to rows-1. For example, with 4 rows the last pass (i = 3)
            ' shows 100% (3 / 3).
            MaxRows = IIf(DataGridView1.RowCount > 0, DataGridView1.RowCount - 1, 0)
            MyDialog.ProgressMax = MaxRows
            MyDialog.ProgressValue = 0

            i = 0

            ' Walks from the last row to the first, so missing-file errors are listed bottom-up.
            ' Each one records its grid index in dsRow.
            For intI = DataGridView1.RowCount - 1 To 0 Step -1

                Dim Match As Boolean = False
                Str2 = IO.Path.Combine(Str1, DataGridView1.Item(3, intI).Value)

                ' The folder is listed again for every row, which keeps the comparison in the same
                ' path form as in the first pass.
                For Each FullName In IO.Directory.GetFiles(Str1)
                    If FullName = Str2 Then
                        Match = True
                        Exit For
                    End If
                Next

                If Match = False Then
                    dr_Drawing_Err = dTable_Drawing_Err.NewRow()   '新しい行(レコード)を作成
                    dTable_Drawing_Err.Rows.Add(dr_Drawing_Err)    '行追加

                    dr_Drawing_Err.Item("Sel") = False
                    ' Takes the first three characters of the file name, which is the prefix
                    ' SetFile assigned. Any name shorter than three characters would throw here.
                    dr_Drawing_Err.Item("Serial") = DataGridView1.Item(3, intI).Value.ToString.Substring(0, 3)
                    dr_Drawing_Err.Item("FileNameJ") = ""
                    dr_Drawing_Err.Item("dsRow") = intI
                    ErrRows = ErrRows + 1
                    dr_Drawing_Err.Item("ErrRow") = ErrRows
                End If


                '強制終了の場合は終了
                If MyDialog.IsAborting Then
                    Exit For
                End If

                If MaxRows <> 0 Then
                    MyDialog.ProgressMsg = CType(i * 100 / MaxRows, Integer).ToString _
                                                  & "%　（" & i.ToString & " / " & MaxRows & " 件）"
                End If

                'フォームの表示を更新する
                Application.DoEvents()
                i = i + 1

                'プログレスバーを増加させる
                MyDialog.PerformStep()
            Next

        End If

        '進捗状況の更新
        If MyDialog.DialogResult = DialogResult.Abort Then
            MyDialog.SubMsg = "処理を中断しました。"
        Else
            MyDialog.SubMsg = "処理を完了しました。"
            ' "2 / 2" refers to the two check passes, not to files.
            MyDialog.ProgressMsg = "100%　（2 / 2）"
        End If

        'フォームの表示を更新する
        Application.DoEvents()
        ' After DoEvents paints the final message, the short pause keeps it on screen briefly
        ' before the dialog closes.
        System.Threading.Thread.Sleep(100)

        'フォームのオキュペーション対策
        Me.Activate()
        MyDialog.Close()
        Me.Enabled = True

        ' FrmPhotoPicErr opens modally only when something was found. Its fields are set first, so
        ' it can act on both the error table and the drawing table.
        If dTable_Drawing_Err.Rows.Count > 0 Then
            FrmPhotoPicErr.DelFlag_Str = "Drawing"
            FrmPhotoPicErr.MyTableErr = dTable_Drawing_Err
            FrmPhotoPicErr.MyTable_Ori = dTable_Drawing
            FrmPhotoPicErr.ShowDialog() '写真データエラー発見時
        End If

    End Sub

    ''' <summary>
    ''' Checks an edited cell only if IsCellChanged reports a change. Forbidden characters and the
    ''' length limit are checked separately, so one entry can show both messages. Limits are 128 for
    ''' the name, 3 for the number, 254 for column 5 and 999 elsewhere. For example, a 130-character
    ''' name is cancelled with the 128-character message.
    ''' </summary>
    Private Sub DataGridView1_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) _
                                                 Handles DataGridView1.CellValidating

        '入力チェック
        Dim dgv As System.Windows.Forms.DataGridView = DirectCast(sender, System.Windows.Forms.DataGridView)

        ' AllowUserToAddRows is off, so NewRowIndex is -1 and the first test holds for every row.
        ' The check therefore depends on IsCellChanged alone.
        If e.RowIndex <> dgv.NewRowIndex AndAlso IsCellChanged(dgv, e) Then

            If CheckKinsoku(e.FormattedValue.ToString) = False Then
                '禁止文字を入力した時の処理
                e.Cancel = True '入力をキャンセル
                MessageBox.Show("禁止文字が入力されています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            Dim MaxLen As Integer = 999
            Select Case e.ColumnIndex
                Case 2
                    MaxLen = 128
                Case 4
                    MaxLen = 3
                Case 5
                    MaxLen = 254
                Case Else
                    MaxLen = 999
            End Select

            If e.FormattedValue.ToString.Length > MaxLen Then
                '文字数が最大を超えた時の処理
                e.Cancel = True '入力をキャンセル
                MessageBox.Show("文字数が制限を超えています(" & MaxLen & "文字以内)。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Registers each dropped path in turn. Folders and files that IsExistFile_Common finds already
    ''' in the drawing folder are skipped. Raster files go to DataGridView2 and are copied under
    ''' their own names. All other files get a prefixed row through SetFile, then CopyFile copies
    ''' them using that row's name, so the two calls must stay in this order.
    ''' </summary>
    Private Sub DataGridView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragDrop
        'ドロップされたときの処理

        'ドロップされたものがファイルか調べる
        Dim files As String() = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
        ' DirectCast gives Nothing when the dragged data holds no file list.
        If files Is Nothing Then
            Exit Sub
        End If
        Dim i As Integer

        '(MdiChildrenでもOK)
        Cursor.Current = Cursors.WaitCursor

        '進捗ダイアログ
        Dim MyDialog As New WaitDialog
        Dim MaxRows As Integer
        MaxRows = files.Length

        '表示位置をフォーム中央にする
        MyDialog.Owner = Me

        '進捗状況の設定
        MyDialog.MainMsg = "処理中"
        MyDialog.SubMsg = "図面ファイル追加中……"
        MyDialog.ProgressMax = MaxRows
        MyDialog.ProgressMin = 0
        MyDialog.ProgressStep = 1
        MyDialog.ProgressValue = 0

        Me.Enabled = False

        '進捗ダイアログを表示
        MyDialog.Show()

        '書類選択と写真の登録
        For i = 0 To files.Length - 1

            If IsFolder_DragDrop(files(i)) = False Then
                If IsExistFile_Common(files(i), SubFolder.DRAWING) = False Then
                    If IsRasterFile(files(i)) Then
                        Dim ProcFlag As Boolean = True

                        ' Upper-casing the extension makes the check match ".saf" in any case.
                        ' Answering Yes skips only this file, and No registers it anyway.
                        If IO.Path.GetExtension(files(i)).ToUpper = ".SAF" Then
                            If MessageBox.Show("本ツールは、safファイルに対応していません。登録を中止しますか?", "Safファイルの登録",
                                               MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                                ProcFlag = False
                            End If
                        End If

                        If ProcFlag Then
                            SetFile_Raster(files(i))
                            CopyFile_Raster(files(i))
                        End If
                    Else
                        SetFile(files(i))
                        CopyFile(files(i))
                    End If
                End If
            End If

            '強制終了の場合は終了
            If MyDialog.IsAborting Then
                Exit For
            End If

            If MaxRows <> 0 Then
                ' i is the zero-based index, so the first file shows 0% and the last file one step
                ' short of 100%. The completion message below shows the full count.
                MyDialog.ProgressMsg = CType(i * 100 / MaxRows, Integer).ToString _
                                              & "%　（" & i.ToString & " / " & MaxRows & " 件）"
            End If

            'フォームの表示を更新する
            Application.DoEvents()
            'プログレスバーを増加させる
            MyDialog.PerformStep()

        Next

        '進捗状況の更新
        If MyDialog.DialogResult = DialogResult.Abort Then
            MyDialog.SubMsg = "処理を中断しました。"
        Else
            MyDialog.SubMsg = "処理を完了しました。"
            MyDialog.ProgressMsg = "100%　（" & MaxRows & " / " & MaxRows & " 件）"
        End If

        'フォームの表示を更新する
        Application.DoEvents()
        System.Threading.Thread.Sleep(100)

        'フォームのオキュペーション対策
        Me.Activate()

        MyDialog.Close()
        Me.Enabled = True

        ' Switching the scroll bars off and back on makes the grid lay them out again for the rows
        ' added while the form was disabled.
        DataGridView1.ScrollBars = ScrollBars.None
        DataGridView1.ScrollBars = ScrollBars.Both

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Offers Copy only when every dragged path is an existing file. A folder or missing path ends
    ''' the handler with the effect left unset, which refuses the whole drop.
    ''' </summary>
    Private Sub DataGridView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragEnter
        Dim i As Integer
        'ドラッグされているデータがファイルか調べ、
        'ファイルのときはコピーのカーソルにする
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then

            'ドラッグされたファイル
            Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())

            For i = 0 To files.Length - 1
                'ファイルかどうか調べる
                If System.IO.File.Exists(files(i)) = False Then
                    'フォルダならイベント抜ける
                    Exit Sub
                End If
            Next

            'ファイルならマウスカーソルに"コピー"マークを設定
            e.Effect = DragDropEffects.Copy

        End If
    End Sub

    ''' <summary>
    ''' The drop copies the files, so a drop accepted in DragEnter stays a Copy and a refused one
    ''' stays refused.
    ''' </summary>
    Private Sub DataGridView1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragOver
        'Copyを許可している時の処理
        If e.Effect <> DragDropEffects.None AndAlso (e.AllowedEffect And DragDropEffects.Copy) = DragDropEffects.Copy Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Writes the current grid contents to the XML index.
    ''' </summary>
    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click
        MakeXML_D_Drawing()
    End Sub

    ''' <summary>
    ''' Public so other code can save the index. Nothing happens when dSet_Drawing is Nothing or the
    ''' drawing folder is missing. Each grid row in display order becomes one 図面情報 with all four
    ''' child elements; an empty or DBNull value gives an element without text. The tool tag is
    ''' appended after the records, and the document is saved in Shift_JIS with four-space
    ''' indentation.
    ''' </summary>
    Public Sub MakeXML_D_Drawing()

        If dSet_Drawing Is Nothing Then
            Exit Sub
        End If

        If IO.Directory.Exists(GetFolderPath(SubFolder.DRAWING)) Then

            Dim xdoc_Drawing As Object = New System.Xml.XmlDocument
            ' The writer creates or overwrites the file as soon as it is constructed, and the
            ' document is saved into it after the loop. If the loop is aborted, the saved file
            ' holds only the rows written so far.
            Dim writer As New System.Xml.XmlTextWriter(GetDrawingXMLPath, System.Text.Encoding.GetEncoding("Shift_Jis"))

            writer.Formatting = System.Xml.Formatting.Indented
            writer.Indentation = 4

            Dim xroot As System.Xml.XmlElement
            xroot = xdoc_Drawing.CreateElement("drawingdata")

            xdoc_Drawing.AppendChild(xroot)

            '保存
            Dim xnode As System.Xml.XmlElement
            Dim xnode1 As System.Xml.XmlElement
            Dim xnode2 As System.Xml.XmlElement
            Dim xtext As System.Xml.XmlText
            Dim ValStr As String

            'ソフトメーカ用TAG
            xnode = xdoc_Drawing.CreateElement("ソフトメーカ用TAG")
            ValStr = ""

            Dim i As Integer

            With DataGridView1

                'データセットから読み込んでXML出力
                '(データグリッドビューからの出力もOK)

                '進捗ダイアログ
                Dim MyDialog As New WaitDialog
                Dim MaxRows As Integer
                MaxRows = .Rows.Count

                '表示位置をフォーム中央にする
                MyDialog.Owner = Me

                '進捗状況の設定
                MyDialog.MainMsg = "処理中"
                MyDialog.SubMsg = "保存中……"
                MyDialog.ProgressMax = MaxRows
                MyDialog.ProgressMin = 0
                MyDialog.ProgressStep = 1
                MyDialog.ProgressValue = 0

                Me.Enabled = False

                '進捗ダイアログを表示
                MyDialog.Show()

                For i = 0 To .Rows.Count - 1

                    '図面情報
                    xnode1 = xdoc_Drawing.CreateElement("図面情報")
                    xroot.AppendChild(xnode1)

                    '図面名
                    xnode2 = xdoc_Drawing.CreateElement("図面名")
                    xnode1.AppendChild(xnode2)
                    ValStr = ""
                    ' Bound cells of rows added by SetFile hold DBNull until set, so each value is
                    ' checked before it is read as a string.
                    If IsDBNull(.Item(2, i).Value) = False Then
                        ValStr = .Item(2, i).Value
                    End If
                    If ValStr <> "" Then
                        xtext = xdoc_Drawing.CreateTextNode(ValStr)
                        xnode2.AppendChild(xtext)
                    End If

                    '図面ファイル名
                    xnode2 = xdoc_Drawing.CreateElement("図面ファイル名")
                    xnode1.AppendChild(xnode2)
                    ValStr = ""
                    If IsDBNull(.Item(3, i).Value) = False Then
                        ValStr = .Item(3, i).Value
                    End If
                    If ValStr <> "" Then
                        xtext = xdoc_Drawing.CreateTextNode(ValStr)
                        xnode2.AppendChild(xtext)
                    End If

                    '図面番号
                    xnode2 = xdoc_Drawing.CreateElement("図面番号")
                    xnode1.AppendChild(xnode2)
                    ValStr = ""
                    If IsDBNull(.Item(4, i).Value) = False Then
                        ValStr = .Item(4, i).Value
                    End If
                    If ValStr <> "" Then
                        xtext = xdoc_Drawing.CreateTextNode(ValStr)
                        xnode2.AppendChild(xtext)
                    End If

                    '予備
                    xnode2 = xdoc_Drawing.CreateElement("予備")
                    xnode1.AppendChild(xnode2)
                    ValStr = ""
                    If IsDBNull(.Item(5, i).Value) = False Then
                        ValStr = .Item(5, i).Value
                    End If
                    If ValStr <> "" Then
                        xtext = xdoc_Drawing.CreateTextNode(ValStr)
                        xnode2.AppendChild(xtext)
                    End If

                    '強制終了の場合は終了
                    If MyDialog.IsAborting Then
                        Exit For
                    End If

                    If MaxRows <> 0 Then
                        MyDialog.ProgressMsg = CType(i * 100 / MaxRows, Integer).ToString _
                                                      & "%　（" & i.ToString & " / " & MaxRows & " 件）"
                    End If

                    'フォームの表示を更新する
                    Application.DoEvents()

                    'プログレスバーを増加させる
                    MyDialog.PerformStep()
                Next

                'ソフトメーカ用TAG
                xroot.AppendChild(xnode)
                ' The text is fixed, followed by the running assembly's major.minor version. For
                ' version 2.5 it ends in "Ver2.5".
                ValStr = "サンプル自治体版受注者向け納品データ作成ツールVer" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
                xtext = xdoc_Drawing.CreateTextNode(ValStr)
                xnode.AppendChild(xtext)

                '進捗状況の更新
                If MyDialog.DialogResult = DialogResult.Abort Then
                    MyDialog.SubMsg = "処理を中断しました。"
                Else
                    MyDialog.SubMsg = "処理を完了しました。"
                    MyDialog.ProgressMsg = "100%　（" & MaxRows & " / " & MaxRows & " 件）"
                End If

                'フォームの表示を更新する
                Application.DoEvents()

                'フォームのオキュペーション対策
                Me.Activate()

                MyDialog.Close()
                Me.Enabled = True
            End With

            ' Saving through the writer and then closing it flushes the Shift_JIS output to disk.
            xdoc_Drawing.Save(writer)
            writer.Close()
        End If

    End Sub

    ''' <summary>
    ''' Takes the destination name from column 3 of the grid's last row, which is the prefixed name
    ''' SetFile just wrote, so it is only correct right after SetFile for the same file. An existing
    ''' file of that name is overwritten.
    ''' </summary>
    Private Sub CopyFile(ByVal FileNameOriginal As String)

        Dim destFilePath As String
        Dim DirectoryInfo As IO.DirectoryInfo
        Dim NewRowIndex As Integer

        With DataGridView1
            NewRowIndex = .RowCount - 1
            destFilePath = GetFolderPath(SubFolder.DRAWING) & "\" & .Item(3, NewRowIndex).Value
            DirectoryInfo = IO.Directory.GetParent(destFilePath)

            '2014.7.10修正
            If FileNameOriginal <> destFilePath Then
                If Not DirectoryInfo.Exists Then
                    IO.Directory.CreateDirectory(DirectoryInfo.FullName)
                End If
                IO.File.Copy(FileNameOriginal, destFilePath, True)
                ChangeAttribute_ReadOnly_To_Normal(destFilePath)
            End If

        End With

    End Sub

    ''' <summary>
    ''' Handles both button columns. 削除 asks for confirmation, then calls RemoveFile. 表示 opens
    ''' folder\file name through SetOpenFile and Process.Start. Clicks on the header row (RowIndex
    ''' -1) are ignored, and a Win32Exception from Start, raised when no program is associated,
    ''' becomes a message.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

        Try

            Dim dgv As System.Windows.Forms.DataGridView
            dgv = DirectCast(sender, System.Windows.Forms.DataGridView)

            If dgv.Columns(e.ColumnIndex).Name = "削除" Then
                '削除ボタンクリック時
                If e.RowIndex = -1 Then Exit Sub
                If MessageBox.Show(DataGridView1.Item(3, e.RowIndex).Value & "を削除しますか？", "ファイルの削除", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                    RemoveFile(e.RowIndex)
                End If
            ElseIf dgv.Columns(e.ColumnIndex).Name = "表示" Then
                '表示ボタンクリック時
                If e.RowIndex = -1 Then Exit Sub

                Dim myProcess As New Process()
                Dim FileName As String = ""

                If IO.Directory.Exists(GetFolderPath(SubFolder.DRAWING)) Then
                    FileName = GetFolderPath(SubFolder.DRAWING) & "\" & DataGridView1.Item(3, e.RowIndex).Value
                Else
                    Exit Sub
                End If

                SetOpenFile(myProcess.StartInfo, FileName)
                myProcess.Start()

            End If

        Catch ex As System.ComponentModel.Win32Exception
            MessageBox.Show("アプリケーションに関連付けられていませんので表示できません。", "ファイルの表示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try


    End Sub

    ''' <summary>
    ''' Deletes the row's file, then renumbers the rows below it. For example, with 001a, 002b and
    ''' 003c, deleting 002b leaves 003c at index 1. "003" is not "002", so the file is renamed to
    ''' 002c and its number set to "002". If a rename fails, that row's cells are put back to the
    ''' old name and prefix.
    ''' </summary>
    Private Sub RemoveFile(ByVal NowRow As Integer)

        Dim intI As Integer
        Dim FullPath As String 'ファイル名称（フルパス）
        Dim FileNameOld As String 'ファイル名称（旧）
        Dim FileNameNew As String 'ファイル名称（新）

        With DataGridView1

            If IO.Directory.Exists(GetFolderPath(SubFolder.DRAWING)) Then

                'ファイルを削除する
                FullPath = GetFolderPath(SubFolder.DRAWING) & "\" & .Item(3, NowRow).Value
                ' The row is removed only when the file was deleted or was already gone. If the
                ' folder is missing, nothing changes. It is deleted from the bound table, which
                ' Mono does not do for RemoveAt.
                If IO.File.Exists(FullPath) Then
                    If DeleteFile(FullPath) Then
                        '型図ビューから削除
                        CType(.Rows(NowRow).DataBoundItem, DataRowView).Delete()
                    End If
                Else
                    '型図ビューから削除
                    CType(.Rows(NowRow).DataBoundItem, DataRowView).Delete()
                End If
            End If

            'ファイル名称の再整理
            FileNameOld = ""
            FileNameNew = ""

            ' After a deletion the count has dropped by one. When the last row was deleted, NowRow
            ' equals RowCount and nothing below it needs renumbering.
            If NowRow <= .RowCount - 1 Then
                For intI = 0 To dTable_Drawing.Rows.Count - 1
                    ' Compares the three-character prefix with the one-based position. Rows
                    ' already in place are left alone, so each call only renames the files that
                    ' moved.
                    If .Item(3, intI).Value.ToString.Substring(0, 3) <> Format(intI + 1, "000") Then
                        FileNameOld = .Item(3, intI).Value
                        FileNameNew = Format(intI + 1, "000") & .Item(3, intI).Value.ToString.Substring(3)
                        .Item(3, intI).Value = FileNameNew
                        .Item(4, intI).Value = Format(intI + 1, "000")
                        If RenameDrawingFile(FileNameOld, FileNameNew) = False Then
                            .Item(3, intI).Value = FileNameOld
                            .Item(4, intI).Value = FileNameOld.Substring(0, 3)
                        End If
                    End If
                Next
            End If

        End With

    End Sub

    ''' <summary>
    ''' Works like the drop handler but takes files from a multi-select open dialog. Folders cannot
    ''' be chosen there, so no folder check is made. Raster and .saf handling, SetFile before
    ''' CopyFile, and progress reporting are the same.
    ''' </summary>
    Private Sub cmdFileAdd_Click(sender As Object, e As EventArgs) Handles cmdFileAdd.Click

        With OpenFileDialog1
            .Title = "追加ファイルの選択"
            .CheckFileExists = True  'ファイル名の存在チェック
            .RestoreDirectory = False '前回値を復元する
            .FileName = "" 'ファイル名をクリア
            .Multiselect = True
        End With

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Dim i As Integer = 0
            Dim Str As String

            Dim files As String() = OpenFileDialog1.FileNames

            '進捗ダイアログ
            Dim MyDialog As New WaitDialog
            Dim MaxRows As Integer
            MaxRows = files.Length

            '表示位置をフォーム中央にする
            MyDialog.Owner = Me

            '進捗状況の設定
            MyDialog.MainMsg = "処理中"
            MyDialog.SubMsg = "図面ファイル追加中……"
            MyDialog.ProgressMax = MaxRows
            MyDialog.ProgressMin = 0
            MyDialog.ProgressStep = 1
            MyDialog.ProgressValue = 0

            Me.Enabled = False

            '進捗ダイアログを表示
            MyDialog.Show()

            '書類選択と写真の登録
            For Each Str In files
                If IsExistFile_Common(Str, SubFolder.DRAWING) = False Then
                    If IsRasterFile(Str) Then

                        Dim ProcFlag As Boolean = True

                        If IO.Path.GetExtension(Str).ToUpper = ".SAF" Then
                            If MessageBox.Show("本ツールは、safファイルに対応していません。登録を中止しますか?", "Safファイルの登録",
                                               MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                                ProcFlag = False
                            End If
                        End If

                        If ProcFlag Then
                            SetFile_Raster(Str)
                            CopyFile_Raster(Str)
                        End If
                    Else
                        SetFile(Str)
                        CopyFile(Str)
                    End If
                End If

                '強制終了の場合は終了
                If MyDialog.IsAborting Then
                    Exit For
                End If

                If MaxRows <> 0 Then
                    MyDialog.ProgressMsg = CType(i * 100 / MaxRows, Integer).ToString _
                                                  & "%　（" & i.ToString & " / " & MaxRows & " 件）"
                End If

                'フォームの表示を更新する
                Application.DoEvents()
                i = i + 1

                'プログレスバーを増加させる
                MyDialog.PerformStep()

            Next

            '進捗状況の更新
            If MyDialog.DialogResult = DialogResult.Abort Then
                MyDialog.SubMsg = "処理を中断しました。"
            Else
                MyDialog.SubMsg = "処理を完了しました。"
                MyDialog.ProgressMsg = "100%　（" & MaxRows & " / " & MaxRows & " 件）"
            End If

            'フォームの表示を更新する
            Application.DoEvents()

            'フォームのオキュペーション対策
            Me.Activate()

            MyDialog.Close()
            Me.Enabled = True

            DataGridView1.ScrollBars = ScrollBars.None
            DataGridView1.ScrollBars = ScrollBars.Both
        End If

    End Sub

    ''' <summary>
    ''' Swaps the current row with the one above. All field values trade places, then each row gets
    ''' back the prefix of its position, and its file is renamed to match. For example, 001a.pdf and
    ''' 002b.pdf with row 2 selected become 001b.pdf and 002a.pdf. Nothing changes if either file is
    ''' reported in use by CheckFileUsing.
    ''' </summary>
    Private Sub cmdUp1_Click(sender As Object, e As EventArgs) Handles cmdUp1.Click
        '一つ上へ

        Dim FileNameOld As String = ""
        Dim FileNameNew As String = ""

        With DataGridView1

            If .Rows.Count = 0 Then
                Exit Sub
            End If

            ' The top row has nothing above it to swap with.
            If .CurrentRow.Index = 0 Then
                Exit Sub
            End If

            Dim dtable As DataTable = dTable_Drawing
            Dim Data As Object() = dtable.Rows(.CurrentRow.Index).ItemArray
            Dim Data_Up As Object() = dtable.Rows(.CurrentRow.Index - 1).ItemArray

            'ファイル名称の変更
            Dim CodeStr As String = dtable.Rows(.CurrentRow.Index).Item("DrawingFileName").ToString.Substring(0, 3)
            Dim CodeStr_Up As String = dtable.Rows(.CurrentRow.Index - 1).Item("DrawingFileName").ToString.Substring(0, 3)

            ' These full paths are used only for the in-use check. RenameDrawingFile below takes
            ' bare names and adds the folder itself.
            FileNameOld = GetFolderPath(SubFolder.DRAWING) & "\" & dtable.Rows(.CurrentRow.Index).Item("DrawingFileName").ToString
            FileNameNew = GetFolderPath(SubFolder.DRAWING) & "\" & dtable.Rows(.CurrentRow.Index - 1).Item("DrawingFileName").ToString

            If CheckFileUsing(FileNameOld) = False AndAlso CheckFileUsing(FileNameNew) = False Then 'ファイル参照中は処理しない

                dtable.Rows(.CurrentRow.Index).ItemArray = Data_Up
                dtable.Rows(.CurrentRow.Index - 1).ItemArray = Data

                FileNameOld = dtable.Rows(.CurrentRow.Index).Item("DrawingFileName").ToString
                FileNameNew = CodeStr & dtable.Rows(.CurrentRow.Index).Item("DrawingFileName").ToString.Substring(3)
                ' Item(1) is DrawingFileName and Item(2) is DrawingNumber, by the column order set
                ' in SetDataTable.
                dtable.Rows(.CurrentRow.Index).Item(1) = FileNameNew

                dtable.Rows(.CurrentRow.Index).Item(2) = CodeStr
                If RenameDrawingFile(FileNameOld, FileNameNew) = False Then
                    dtable.Rows(.CurrentRow.Index).Item(1) = FileNameOld
                    dtable.Rows(.CurrentRow.Index).Item(2) = FileNameOld.Substring(0, 3)
                End If

                FileNameOld = dtable.Rows(.CurrentRow.Index - 1).Item("DrawingFileName").ToString
                FileNameNew = CodeStr_Up & dtable.Rows(.CurrentRow.Index - 1).Item("DrawingFileName").ToString.Substring(3)
                dtable.Rows(.CurrentRow.Index - 1).Item(1) = FileNameNew
                dtable.Rows(.CurrentRow.Index - 1).Item(2) = CodeStr_Up
                If RenameDrawingFile(FileNameOld, FileNameNew) = False Then
                    dtable.Rows(.CurrentRow.Index - 1).Item(1) = FileNameOld
                    dtable.Rows(.CurrentRow.Index - 1).Item(2) = FileNameOld.Substring(0, 3)
                End If

                ' The current cell moves with the row, so repeated clicks keep moving the same
                ' drawing.
                .CurrentCell = .Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex - 1)
            Else
                MessageBox.Show("ファイルの並べ替えが出来ません。ファイルを表示中の場合は閉じてから並べ替えを実行してください。", "ファイルの並べ替え", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End With

    End Sub

    ''' <summary>
    ''' The mirror of cmdUp1_Click, using the row below. The last row cannot move down, and the same
    ''' in-use check and prefix-preserving renames apply.
    ''' </summary>
    Private Sub cmdDown1_Click(sender As Object, e As EventArgs) Handles cmdDown1.Click
        '一つ下へ

        Dim FileNameOld As String = ""
        Dim FileNameNew As String = ""

        With DataGridView1

            If .Rows.Count = 0 Then
                Exit Sub
            End If

            ' The bottom row has nothing below it to swap with.
            If .CurrentRow.Index = .Rows.Count - 1 Then
                Exit Sub
            End If

            Dim dtable As DataTable = dTable_Drawing
            Dim Data As Object() = dtable.Rows(.CurrentRow.Index).ItemArray
            Dim Data_Down As Object() = dtable.Rows(.CurrentRow.Index + 1).ItemArray

            'ファイル名称の変更
            Dim CodeStr As String = dtable.Rows(.CurrentRow.Index).Item("DrawingFileName").ToString.Substring(0, 3)
            Dim CodeStr_Down As String = dtable.Rows(.CurrentRow.Index + 1).Item("DrawingFileName").ToString.Substring(0, 3)

            FileNameOld = GetFolderPath(SubFolder.DRAWING) & "\" & dtable.Rows(.CurrentRow.Index).Item("DrawingFileName").ToString
            FileNameNew = GetFolderPath(SubFolder.DRAWING) & "\" & dtable.Rows(.CurrentRow.Index + 1).Item("DrawingFileName").ToString

            If CheckFileUsing(FileNameOld) = False AndAlso CheckFileUsing(FileNameNew) = False Then 'ファイル参照中は処理しない

                dtable.Rows(.CurrentRow.Index).ItemArray = Data_Down
                dtable.Rows(.CurrentRow.Index + 1).ItemArray = Data

                FileNameOld = dtable.Rows(.CurrentRow.Index).Item("DrawingFileName").ToString
                FileNameNew = CodeStr & dtable.Rows(.CurrentRow.Index).Item("DrawingFileName").ToString.Substring(3)
                dtable.Rows(.CurrentRow.Index).Item(1) = FileNameNew
                dtable.Rows(.CurrentRow.Index).Item(2) = CodeStr
                If RenameDrawingFile(FileNameOld, FileNameNew) = False Then
                    dtable.Rows(.CurrentRow.Index).Item(1) = FileNameOld
                    dtable.Rows(.CurrentRow.Index).Item(2) = FileNameOld.Substring(0, 3)
                End If

                FileNameOld = dtable.Rows(.CurrentRow.Index + 1).Item("DrawingFileName").ToString
                FileNameNew = CodeStr_Down & dtable.Rows(.CurrentRow.Index + 1).Item("DrawingFileName").ToString.Substring(3)
                dtable.Rows(.CurrentRow.Index + 1).Item(1) = FileNameNew
                dtable.Rows(.CurrentRow.Index + 1).Item(2) = CodeStr_Down
                If RenameDrawingFile(FileNameOld, FileNameNew) = False Then
                    dtable.Rows(.CurrentRow.Index + 1).Item(1) = FileNameOld
                    dtable.Rows(.CurrentRow.Index + 1).Item(2) = FileNameOld.Substring(0, 3)
                End If

                ' The current cell follows the row down, so the same drawing stays selected.
                .CurrentCell = .Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex + 1)
            Else
                MessageBox.Show("ファイルの並べ替えが出来ません。ファイルを表示中の場合は閉じてから並べ替えを実行してください。", "ファイルの並べ替え", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End With

    End Sub

    ''' <summary>
    ''' Takes bare file names and resolves them in the drawing folder. A missing source is skipped,
    ''' and any error is shown instead of raised; False then tells the caller that the file kept
    ''' its old name.
    ''' </summary>
    Private Function RenameDrawingFile(ByVal Str1 As String, ByVal Str2 As String) As Boolean
        ' Starts as True, so a missing source file counts as success and the new name stays in the
        ' grid.
        RenameDrawingFile = True
        Try
            Str1 = GetFolderPath(SubFolder.DRAWING) & "\" & Str1
            Str2 = GetFolderPath(SubFolder.DRAWING) & "\" & Str2
            If IO.File.Exists(Str1) Then
                IO.File.Move(Str1, Str2)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            RenameDrawingFile = False
        End Try
    End Function

    ''' <summary>
    ''' Moves the current row to the top by copying its values into a fresh row inserted at index 0.
    ''' Unlike the one-step move, no file is renamed and no prefix changes, so each row keeps the
    ''' prefix it had.
    ''' </summary>
    Private Sub cmdUpTop_Click(sender As Object, e As EventArgs) Handles cmdUpTop.Click
        '一番上へ

        With DataGridView1

            If .Rows.Count = 0 Then
                Exit Sub
            End If

            If .CurrentRow.Index = 0 Then
                Exit Sub
            End If

            Dim dtable As DataTable
            dtable = DirectCast(.DataSource, DataTable)

            ' The values are copied before RemoveAt, because the fresh row inserted afterwards
            ' receives them instead of the removed row.
            Dim Data As Object() = dtable.Rows(.CurrentRow.Index).ItemArray
            Dim dRow As DataRow = dTable_Drawing.NewRow()

            dtable.Rows.RemoveAt(.CurrentRow.Index)
            dtable.Rows.InsertAt(dRow, 0)
            dtable.Rows(0).ItemArray = Data

            ' The selection follows the moved row to the top.
            .CurrentCell = .Item(.CurrentCell.ColumnIndex, 0)

        End With

    End Sub

    ''' <summary>
    ''' Moves the current row to the bottom in the same way as cmdUpTop_Click, again without
    ''' renaming files or changing prefixes.
    ''' </summary>
    Private Sub cmdDownBottom_Click(sender As Object, e As EventArgs) Handles cmdDownBottom.Click

        With DataGridView1

            If .Rows.Count = 0 Then
                Exit Sub
            End If

            If .CurrentRow.Index = .Rows.Count - 1 Then
                Exit Sub
            End If

            Dim dtable As DataTable
            dtable = DirectCast(.DataSource, DataTable)

            Dim Data As Object() = dtable.Rows(.CurrentRow.Index).ItemArray
            Dim dRow As DataRow = dTable_Drawing.NewRow()

            dtable.Rows.RemoveAt(.CurrentRow.Index)
            ' After RemoveAt the bound grid has one row fewer, so .Rows.Count is the end index.
            ' After the insert it counts that row again, so Count - 1 is the new last row. For
            ' example, with 5 rows the row is inserted at 4 and filled at 4.
            dtable.Rows.InsertAt(dRow, .Rows.Count)
            dtable.Rows(.Rows.Count - 1).ItemArray = Data

            .CurrentCell = .Item(.CurrentCell.ColumnIndex, .Rows.Count - 1)

        End With

    End Sub

    ''' <summary>
    ''' The same as the DataGridView1 click handler, but for raster files. The path uses column 2,
    ''' which holds the bare file name, and deletion goes through RemoveFile_Raster.
    ''' </summary>
    Private Sub DataGridView2_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

        Try
            Dim dgv As System.Windows.Forms.DataGridView
            dgv = DirectCast(sender, System.Windows.Forms.DataGridView)

            If dgv.Columns(e.ColumnIndex).Name = "削除" Then
                '削除ボタンクリック時
                If e.RowIndex = -1 Then Exit Sub
                If MessageBox.Show(DataGridView2.Item(2, e.RowIndex).Value & "を削除しますか？", "ファイルの削除", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                    RemoveFile_Raster(e.RowIndex)
                End If
            ElseIf dgv.Columns(e.ColumnIndex).Name = "表示" Then
                '表示ボタンクリック時
                If e.RowIndex = -1 Then Exit Sub

                Dim myProcess As New Process()
                Dim FileName As String = ""

                If IO.Directory.Exists(GetFolderPath(SubFolder.DRAWING)) Then
                    FileName = GetFolderPath(SubFolder.DRAWING) & "\" & DataGridView2.Item(2, e.RowIndex).Value
                Else
                    Exit Sub
                End If

                SetOpenFile(myProcess.StartInfo, FileName)
                myProcess.Start()


            End If

        Catch ex As System.ComponentModel.Win32Exception
            MessageBox.Show("アプリケーションに関連付けられていませんので表示できません。", "ファイルの表示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try


    End Sub

    ''' <summary>
    ''' Deletes the raster file and removes its grid row, keeping the row if DeleteFile reports
    ''' failure. The grid is unbound, so Rows.RemoveAt works here, and raster names have no prefix,
    ''' so nothing is renumbered. When the folder is missing, nothing changes.
    ''' </summary>
    Private Sub RemoveFile_Raster(ByVal NowRow As Integer)

        Dim FullPath As String 'ファイル名称（フルパス）

        With DataGridView2

            If IO.Directory.Exists(GetFolderPath(SubFolder.DRAWING)) Then
                'ファイルを削除する
                FullPath = GetFolderPath(SubFolder.DRAWING) & "\" & .Item(2, NowRow).Value
                If IO.File.Exists(FullPath) Then
                    If DeleteFile(FullPath) Then
                        '型図ビューから削除
                        .Rows.RemoveAt(NowRow)
                    End If
                Else
                    '型図ビューから削除
                    .Rows.RemoveAt(NowRow)
                End If
            End If

        End With

    End Sub


End Class
