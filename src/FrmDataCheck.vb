''' <summary>
''' Checks the index XML tags, two table XML files and several folders when the form opens, and
''' lists each problem as a code and message pair in a two-column grid. Load resets the shared
''' ErrCnt counter and the grid, then calls DataCheck, DataCheck_Drawing and DataCheck_Photo in that
''' order. DataCheck tests folder contents and reads tags from the shared xmlDoc, using the rules
''' chosen by the M_IndexXML mode flags. The other two checks load their XML files into a DataSet
''' and address tables and columns by position. Every report goes through DrawDataGridView, which
''' appends one row and advances ErrCnt, so the counter and the row count stay equal. The Excel
''' button passes the filled grid to OutputExcel_DataCheck.
''' </summary>
Public Class FrmDataCheck

    ''' <summary>
    ''' Load sets this counter to zero and later shows it in Label1. DrawDataGridView is the only
    ''' place that increments it. Nothing in the form subtracts from it, so its value only grows
    ''' during one run of the checks.
    ''' </summary>
    Private ErrCnt As Integer

    '初期処理
    Private Sub FrmDataCheck_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The checks run synchronously inside Load. The wait cursor covers the whole run, and the
        ' label is updated only after all three checks finish.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' ErrCnt is both the error total and the row index DrawDataGridView writes to, so it must
        ' be zero before the first check adds a row. SetDataGridView clears the rows to match.
        ErrCnt = 0
        'グリッドセット
        SetDataGridView()

        'データチェック実行
        DataCheck()

        'データチェック実行(図面管理)
        DataCheck_Drawing()

        'データチェック実行(写真管理)
        DataCheck_Photo()

        ' DataCheck has no Try block of its own. An exception raised inside it would leave Load
        ' before this line, so the cursor would not be reset and the label would not be set. The
        ' drawing and photo checks catch their own exceptions and return here.
        System.Windows.Forms.Cursor.Current = Cursors.Default
        ' The count covers every row added: missing files and folder problems as well as field
        ' errors.
        Label1.Text = "チェックを終了しました。エラーの数は" & ErrCnt & "個でした。"
    End Sub

    '初期セット
    Private Sub SetDataGridView()
        With DataGridView1
            ' With the new-row placeholder switched off, RowCount counts only the rows that
            ' DrawDataGridView adds. The writes indexed by ErrCnt rely on that.
            .AllowUserToAddRows = False                             ' 行追加を許可しない
            ' Without row headers the code column starts at the grid's left edge. Nothing in this
            ' form writes into a row header.
            .RowHeadersVisible = False                              ' 行のヘッダを非表示
            ' This overrides the designer setting, which hides the column headers, so the two
            ' titles below are shown.
            .ColumnHeadersVisible = True                            ' ヘッダを表示

            ' The grid needs exactly two columns, code and message, for DrawDataGridView to write
            ' into.
            .ColumnCount = 2
            ' Clearing the rows keeps the row count equal to ErrCnt, which Load has just set to
            ' zero.
            .RowCount = 0  ' 行数
            ' The column widths total 100 + 500 = 600, the grid's designed width, so only vertical
            ' scrolling is offered.
            .ScrollBars = System.Windows.Forms.ScrollBars.Vertical                    ' スクロールバー表示(垂直のみ)

            ' DrawDataGridView writes the code into column 0 and the message into column 1, so
            ' these titles must stay in this order.
            .Columns(0).HeaderText = "コード"                      ' 列１タイトル
            .Columns(1).HeaderText = "内容"                       ' 列２タイトル

            ' The codes written here are at most five characters long, such as RX002, DCP11 or
            ' *****, so a narrow first column is enough. The long messages go to column 1.
            .Columns(0).Width = 100                      ' 列１幅指定
            .Columns(1).Width = 500                      ' 列２幅指定

            ' Long messages wrap instead of being cut off. The next line then lets each row grow
            ' to fit its wrapped text.
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True ' セル内改行に対応
            ' Each row's height follows its content. A message that wraps over three lines gets a
            ' row three lines tall, while a short message stays on a single line.
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells  'データに合わせて行の高さ自動調整

        End With
    End Sub

    '図面管理
    Private Sub DataCheck_Drawing()

        ' A fresh DataSet on each call means tables from an earlier read never mix with this
        ' file's tables.
        Dim objDs As New DataSet

        ' ErrCode and ErrMsg are reassigned before every DrawDataGridView call in this method, so
        ' a code from an earlier row is never shown with a later message.
        Dim ErrCode As String = ""
        Dim ErrMsg As String = ""
        ' Because this variable is declared as Object, File.Exists and ReadXml below receive the
        ' path through Visual Basic's implicit conversion from Object. That conversion needs
        ' Option Strict to be off.
        Dim strXMLPath As Object = "" 'XMLファイルの存在場所
        ' Row index into table 1, starting at 0. The messages add one to it, so the first data row
        ' is reported as row 1.
        Dim i As Integer

        ' These four strings receive one row's cells on each pass and are overwritten at the top
        ' of the next pass. No value from one row can leak into the checks for another row.
        Dim DrawName As String = ""             '図面名
        Dim FileName As String = ""             '図面ファイル名
        Dim DrawNo As String = ""               '図面番号
        Dim Yobi As String = ""               '予備

        ' A single Try covers locating the file, loading it and checking every row. A failure at
        ' row 5 leaves rows 1 to 4 reported and rows 6 onward unchecked.
        Try
            '図面管理XMLがあるか
            strXMLPath = GetDrawingXMLPath()
            ' The file's absence is already reported by DataCheck, so here it only decides whether
            ' to read.
            If System.IO.File.Exists(strXMLPath) Then
                ' No schema is loaded first, so ReadXml infers tables and columns from the nesting
                ' and order of the elements in the file. The table and column positions used below
                ' therefore depend on how the file is written.
                objDs.ReadXml(strXMLPath)

                ' Only table 1 is examined. A file that yields a single table adds no rows. A
                ' missing file is also silent here, because DataCheck has already reported it with
                ' code xD01.
                If objDs.Tables.Count > 1 Then
                    '図面名に禁止文字が含まれていないか
                    For i = 0 To objDs.Tables(1).Rows.Count - 1
                        ' Columns are read by position: 0 name, 1 file name, 2 number, 3 spare. A
                        ' missing element reads as DBNull, whose ToString is empty, so it falls
                        ' into the empty-value branches below.
                        DrawName = objDs.Tables(1).Rows(i).Item(0).ToString
                        FileName = objDs.Tables(1).Rows(i).Item(1).ToString
                        DrawNo = objDs.Tables(1).Rows(i).Item(2).ToString
                        ' If the inferred table has fewer than four columns, Item(3) throws on the
                        ' first row. The Catch below then ends the drawing check before any field
                        ' of that row is tested.
                        Yobi = objDs.Tables(1).Rows(i).Item(3).ToString

                        '図面名チェック
                        If CheckKinsoku(DrawName) = False Then
                            ' RX002 is shared with the spare field below. Only the message text
                            ' tells the two apart.
                            ErrCode = "RX002"
                            ' ErrChar is read right after the CheckKinsoku call, so no other
                            ' CheckKinsoku call may come between them. The row number in the
                            ' message is 1-based: table row 0 is shown as 1.
                            ErrMsg = "図面名に禁止文字 " & ErrChar & " が含まれています。(" & (i + 1) & "行目、図面名 " & DrawName & " )"
                            DrawDataGridView(ErrCode, ErrMsg)
                        ElseIf DrawName.Length >= 128 + 1 Then
                            ' This branch is reached only when the name passes CheckKinsoku.
                            ' String.Length counts UTF-16 code units, so a 128-character name
                            ' passes and a 129-character name lands here. The drawing name has no
                            ' empty test, so an empty name can be reported only through
                            ' CheckKinsoku.
                            ErrCode = "RX001"
                            ErrMsg = "図面名は128文字以内です。(" & (i + 1) & "行目)"
                            DrawDataGridView(ErrCode, ErrMsg)
                        End If

                        '図面ファイル名チェック
                        If FileName.Length = 0 Then
                            ' An empty file name stops the chain here and is never tested for
                            ' characters or length. Otherwise the first failing test wins: a
                            ' 30-character name with a forbidden character is reported as RX012,
                            ' not RX011.
                            ErrCode = "RX010"
                            ErrMsg = "図面ファイル名が入力されていません。(" & (i + 1) & "行目)"
                            DrawDataGridView(ErrCode, ErrMsg)
                        ElseIf CheckKinsoku(FileName) = False Then
                            ErrCode = "RX012"
                            ErrMsg = "図面ファイル名に禁止文字 " & ErrChar & " が含まれています。(" & (i + 1) & "行目、図面ファイル名 " & FileName & " )"
                            DrawDataGridView(ErrCode, ErrMsg)
                        ElseIf FileName.Length >= 27 + 1 Then
                            ' The limit is 27: a 27-character file name passes and a 28-character
                            ' name reaches this branch.
                            ErrCode = "RX011"
                            ErrMsg = "図面ファイル名は27文字以内です。(" & (i + 1) & "行目)"
                            DrawDataGridView(ErrCode, ErrMsg)
                        End If

                        '図面番号チェック
                        If DrawNo.Length = 0 Then
                            ' The drawing number is required. After that, format is tested before
                            ' length, so 1a gives RX022, while 12 and 1234 give RX021.
                            ErrCode = "RX020"
                            ErrMsg = "図面番号が入力されていません。(" & (i + 1) & "行目)"
                            DrawDataGridView(ErrCode, ErrMsg)
                        ElseIf System.Text.RegularExpressions.Regex.IsMatch(DrawNo, "^[0-9]+$") = False Then
                            ' The [0-9] in the pattern matches only ASCII digits. A number typed
                            ' with full-width digits therefore reaches this branch rather than the
                            ' length test.
                            ErrCode = "RX022"
                            ErrMsg = "図面番号は半角数字で入力してください。(" & (i + 1) & "行目)"
                            DrawDataGridView(ErrCode, ErrMsg)
                        ElseIf DrawNo.Length <> 3 Then
                            ' Only exactly three digits pass. 012 passes and keeps its leading
                            ' zero, because the value is compared as text and never converted to a
                            ' number.
                            ErrCode = "RX021"
                            ErrMsg = "図面番号は3文字固定です。(" & (i + 1) & "行目)"
                            DrawDataGridView(ErrCode, ErrMsg)
                        End If

                        '予備(図面情報)
                        If CheckKinsoku(Yobi) = False Then
                            ' This branch is reached when CheckKinsoku rejects the spare field.
                            ' The message repeats the rejected value so that it can be found in
                            ' the file.
                            ErrCode = "RX002"
                            ErrMsg = "予備(図面情報)に禁止文字 " & ErrChar & " が含まれています。(" & (i + 1) & "行目、予備(図面情報)名 " & Yobi & " )"
                            DrawDataGridView(ErrCode, ErrMsg)

                        ElseIf Yobi.Length >= 254 + 1 Then
                            ' A spare field of 254 characters passes and one of 255 reaches this
                            ' branch. RX001 is also the code for an over-long drawing name.
                            ErrCode = "RX001"
                            ErrMsg = "予備(図面情報)は254文字以内です。(" & (i + 1) & "行目)"
                            DrawDataGridView(ErrCode, ErrMsg)
                        End If
                    Next
                End If

            End If

        Catch ex As Exception
            ' Any exception, including malformed XML from ReadXml or a row with too few columns,
            ' ends the drawing check at that point. Rows already added stay in the grid. The photo
            ' check still runs, because the exception does not leave this method.
            MessageBox.Show(ex.Message, "図面管理ファイル読込エラー")
        End Try

    End Sub

    '写真管理
    Private Sub DataCheck_Photo()

        Dim objDs As New DataSet

        ' As in the drawing check, ErrCode and ErrMsg are set again before every report, so they
        ' carry nothing from one field to the next.
        Dim ErrCode As String = ""
        Dim ErrMsg As String = ""
        ' This is Object-typed for the same reason as in DataCheck_Drawing: the value from
        ' GetPhotoXMLPath reaches File.Exists and ReadXml through implicit conversion.
        Dim strXMLPath As Object = "" 'XMLファイルの存在場所
        ' Reused as the row index for each of the four tables in turn. Every For loop starts it
        ' again at 0.
        Dim i As Integer

        ' The field variables are grouped by table. The first two come from table 2, L1Cd to
        ' PhotoTitle from table 3, the three reference drawing fields from the supplementary
        ' table, PhotoDate from the shooting table, and Selected from table 1.
        Dim FileName As String = ""             '写真ファイル名
        Dim Title As String = ""                '写真ファイル日本語名
        Dim L1Cd As String = ""                 '大分類
        Dim L2Cd As String = ""                 '写真区分
        Dim L3Cd As String = ""                 '工種
        Dim L4Cd As String = ""                 '種別
        Dim L5Cd As String = ""                 '細別
        Dim PhotoTitle As String = ""           '写真タイトル
        Dim DrawName As String = ""             '参考図ファイル名
        Dim DrawTitle As String = ""            '参考図日本語名
        Dim DrawNote As String = ""             '参考図タイトル
        Dim PhotoDate As String = ""            '撮影年月日
        Dim Selected As String = ""             '代表写真

        ' TIndex1 and TIndex2 give the positions of 付加情報 and 撮影情報. They are set below only for
        ' table counts of five and six. With seven or more tables both keep their initial 0, so
        ' the name tests further down look at table 0.
        Dim TIndex1, TIndex2 As Integer

        ' One Try covers every section. An exception in the table 2 loop, for example, skips the
        ' classification, supplementary, shooting and table 1 checks.
        Try
            '写真管理XMLがあるか
            strXMLPath = GetPhotoXMLPath()
            ' A missing photo file is already reported by DataCheck, so nothing is added here.
            If System.IO.File.Exists(strXMLPath) Then
                ' The table positions used below come from the schema that ReadXml infers from
                ' this file. A file whose elements nest differently can shift every index.
                objDs.ReadXml(strXMLPath)

                ' Tables are addressed by position. The photo checks run only when there are at
                ' least five tables and table 2 carries this name. Otherwise the file is passed
                ' over without any row being added.
                If (objDs.Tables.Count >= 5) AndAlso (objDs.Tables(2).TableName = "写真ファイル情報") Then

                    '写真ファイル情報
                    For i = 0 To objDs.Tables(2).Rows.Count - 1
                        ' Table 2 holds the file name in column 0 and its Japanese name in column
                        ' 1.
                        FileName = objDs.Tables(2).Rows(i).Item(0).ToString
                        ' The Japanese name has no empty test. A photo without one is accepted as
                        ' long as CheckKinsoku passes the empty value.
                        Title = objDs.Tables(2).Rows(i).Item(1).ToString

                        '写真ファイル名
                        If FileName.Length = 0 Then
                            ' PX000 carries no row number, unlike PX002. Two rows with empty file
                            ' names therefore add two identical grid rows.
                            ErrCode = "PX000"
                            ErrMsg = "写真ファイル名が入力されていません。"
                            DrawDataGridView(ErrCode, ErrMsg)
                        ElseIf CheckKinsoku(FileName) = False Then
                            ErrCode = "PX002"
                            ErrMsg = "写真ファイル名に禁止文字 " & ErrChar & " が含まれています。(" & (i + 1) & "行目、ファイル名 " & FileName & " )"
                            DrawDataGridView(ErrCode, ErrMsg)
                        ElseIf FileName.Length >= 31 + 1 Then
                            ' 31 characters pass and 32 reach this branch. Like PX000, the message
                            ' does not name the row.
                            ErrCode = "PX001"
                            ErrMsg = "写真ファイル名は31文字以内です。"
                            DrawDataGridView(ErrCode, ErrMsg)
                        End If

                        '写真ファイル日本語名
                        If CheckKinsoku(Title) = False Then
                            ' The Japanese name allows 254 characters. 254 pass, and 255 give
                            ' PX011 on the branch below.
                            ErrCode = "PX012"
                            ErrMsg = "写真ファイル日本語名に禁止文字 " & ErrChar & " が含まれています。(" & (i + 1) & "行目、ファイル名 " & Title & " )"
                            DrawDataGridView(ErrCode, ErrMsg)
                        ElseIf Title.Length >= 254 + 1 Then
                            ErrCode = "PX011"
                            ErrMsg = "写真ファイル日本語名は254文字以内です。"
                            DrawDataGridView(ErrCode, ErrMsg)
                        End If

                    Next

                    ' The classification table must sit at index 3 under this name. If it does
                    ' not, its rows are skipped without a report.
                    If objDs.Tables(3).TableName = "撮影工種区分" Then

                        '撮影工種区分
                        For i = 0 To objDs.Tables(3).Rows.Count - 1
                            ' Table 3 is read by position from column 0 to column 5. If the
                            ' inferred table has fewer than six columns, one of these reads throws
                            ' and the remaining photo checks end in the Catch.
                            L1Cd = objDs.Tables(3).Rows(i).Item(0).ToString
                            L2Cd = objDs.Tables(3).Rows(i).Item(1).ToString
                            L3Cd = objDs.Tables(3).Rows(i).Item(2).ToString
                            L4Cd = objDs.Tables(3).Rows(i).Item(3).ToString
                            L5Cd = objDs.Tables(3).Rows(i).Item(4).ToString
                            PhotoTitle = objDs.Tables(3).Rows(i).Item(5).ToString

                            '大分類
                            If L1Cd.Length = 0 Then
                                ' 大分類 is the one required classification level. The four levels
                                ' after it have no empty test, so an empty value there passes
                                ' unless CheckKinsoku rejects it.
                                ErrCode = "PX100"
                                ErrMsg = "写真-大分類が入力されていません。"
                                DrawDataGridView(ErrCode, ErrMsg)
                            ElseIf CheckKinsoku(L1Cd) = False Then
                                ErrCode = "PX102"
                                ErrMsg = "写真-大分類に禁止文字 " & ErrChar & " が含まれています。(" & (i + 1) & "行目、大分類名 " & L1Cd & " )"
                                DrawDataGridView(ErrCode, ErrMsg)
                            ElseIf L1Cd.Length >= 6 + 1 Then
                                ' The limit here is 6: a six-character value passes and a
                                ' seven-character value gives PX101.
                                ErrCode = "PX101"
                                ErrMsg = "写真-大分類は6文字以内です。"
                                DrawDataGridView(ErrCode, ErrMsg)
                            End If

                            '写真区分
                            If CheckKinsoku(L2Cd) = False Then
                                ' 写真区分, 工種, 種別 and 細別 share one two-step rule. A forbidden
                                ' character gives the x2 code, and more than 254 characters gives
                                ' the x1 code. Their codes are PX11x, PX12x, PX13x and PX14x, in
                                ' that order.
                                ErrCode = "PX112"
                                ErrMsg = "写真区分に禁止文字 " & ErrChar & " が含まれています。(" & (i + 1) & "行目、写真区分名 " & L2Cd & " )"
                                DrawDataGridView(ErrCode, ErrMsg)
                            ElseIf L2Cd.Length >= 254 + 1 Then
                                ErrCode = "PX111"
                                ErrMsg = "写真区分は254文字以内です。"
                                DrawDataGridView(ErrCode, ErrMsg)
                            End If

                            '工種
                            If CheckKinsoku(L3Cd) = False Then
                                ' 工種 uses the same two tests as 写真区分, reported under PX122 and
                                ' PX121.
                                ErrCode = "PX122"
                                ErrMsg = "工種に禁止文字 " & ErrChar & " が含まれています。(" & (i + 1) & "行目、工種名 " & L3Cd & " )"
                                DrawDataGridView(ErrCode, ErrMsg)
                            ElseIf L3Cd.Length >= 254 + 1 Then
                                ErrCode = "PX121"
                                ErrMsg = "工種は254文字以内です。"
                                DrawDataGridView(ErrCode, ErrMsg)
                            End If

                            '種別
                            If CheckKinsoku(L4Cd) = False Then
                                ' 種別 is reported under PX132 and PX131. An empty 種別 adds nothing
                                ' unless CheckKinsoku rejects it.
                                ErrCode = "PX132"
                                ErrMsg = "種別に禁止文字 " & ErrChar & " が含まれています。(" & (i + 1) & "行目、種別名 " & L4Cd & " )"
                                DrawDataGridView(ErrCode, ErrMsg)
                            ElseIf L4Cd.Length >= 254 + 1 Then
                                ErrCode = "PX131"
                                ErrMsg = "種別は254文字以内です。"
                                DrawDataGridView(ErrCode, ErrMsg)
                            End If

                            '細別
                            If CheckKinsoku(L5Cd) = False Then
                                ' 細別 is the last classification level, reported under PX142 and
                                ' PX141.
                                ErrCode = "PX142"
                                ErrMsg = "細別に禁止文字 " & ErrChar & " が含まれています。(" & (i + 1) & "行目、細別名 " & L5Cd & " )"
                                DrawDataGridView(ErrCode, ErrMsg)
                            ElseIf L5Cd.Length >= 254 + 1 Then
                                ErrCode = "PX141"
                                ErrMsg = "細別は254文字以内です。"
                                DrawDataGridView(ErrCode, ErrMsg)
                            End If

                            '写真タイトル
                            If PhotoTitle.Length = 0 Then
                                ' The photo title is required, unlike the four levels above it. An
                                ' empty title stops here without the other two tests.
                                ErrCode = "PX150"
                                ErrMsg = "写真タイトルが入力されていません。"
                                DrawDataGridView(ErrCode, ErrMsg)
                            ElseIf CheckKinsoku(PhotoTitle) = False Then
                                ErrCode = "PX152"
                                ErrMsg = "写真タイトルに禁止文字 " & ErrChar & " が含まれています。(" & (i + 1) & "行目、写真タイトル名 " & PhotoTitle & " )"
                                DrawDataGridView(ErrCode, ErrMsg)
                            ElseIf PhotoTitle.Length >= 254 + 1 Then
                                ErrCode = "PX151"
                                ErrMsg = "写真タイトルは254文字以内です。"
                                DrawDataGridView(ErrCode, ErrMsg)
                            End If
                        Next
                    End If

                    ' The table count decides where the last two sections are looked for. A file
                    ' that yields tables 0 to 5 sets TIndex1 = 4 and TIndex2 = 5, so 付加情報 is
                    ' expected at 4 and 撮影情報 at 5. A file with tables 0 to 4 points both at table
                    ' 4.
                    If objDs.Tables.Count = 5 Then
                        TIndex1 = 4
                        TIndex2 = 4
                    ElseIf objDs.Tables.Count = 6 Then
                        TIndex1 = 4
                        TIndex2 = 5
                    End If

                    ' The supplementary table is accepted only under this name at TIndex1. With
                    ' five tables it competes with 撮影情報 for index 4.
                    If objDs.Tables(TIndex1).TableName = "付加情報" Then

                        '付加情報
                        For i = 0 To objDs.Tables(TIndex1).Rows.Count - 1
                            ' The supplementary table is read by position. Column 0 is the
                            ' reference drawing file name, column 1 its Japanese name and column 2
                            ' its title.
                            DrawName = objDs.Tables(TIndex1).Rows(i).Item(0).ToString
                            DrawTitle = objDs.Tables(TIndex1).Rows(i).Item(1).ToString
                            DrawNote = objDs.Tables(TIndex1).Rows(i).Item(2).ToString

                            ' The reference drawing file name has the same rules as the photo file
                            ' name: required, no forbidden characters, at most 31 characters.
                            If DrawName.Length = 0 Then
                                ErrCode = "PX200"
                                ErrMsg = "参考図ファイル名が入力されていません。"
                                DrawDataGridView(ErrCode, ErrMsg)
                            ElseIf CheckKinsoku(DrawName) = False Then
                                ErrCode = "PX202"
                                ErrMsg = "参考図ファイル名に禁止文字 " & ErrChar & " が含まれています。(" & (i + 1) & "行目、参考図ファイル名 " & DrawName & " )"
                                DrawDataGridView(ErrCode, ErrMsg)
                            ElseIf DrawName.Length >= 31 + 1 Then
                                ErrCode = "PX201"
                                ErrMsg = "参考図ファイル名は31文字以内です。"
                                DrawDataGridView(ErrCode, ErrMsg)
                            End If

                            ' The reference drawing's Japanese name has no empty test. An empty
                            ' value passes unless CheckKinsoku rejects it, and the limit is 254
                            ' characters.
                            If CheckKinsoku(DrawTitle) = False Then
                                ErrCode = "PX212"
                                ErrMsg = "参考図ファイル日本語名に禁止文字 " & ErrChar & " が含まれています。(" & (i + 1) & "行目、参考図ファイル日本語名 " & DrawTitle & " )"
                                DrawDataGridView(ErrCode, ErrMsg)
                            ElseIf DrawTitle.Length >= 254 + 1 Then
                                ErrCode = "PX211"
                                ErrMsg = "参考図ファイル日本語名は254文字以内です。"
                                DrawDataGridView(ErrCode, ErrMsg)
                            End If

                            ' The reference drawing title is required. Its Japanese name above is
                            ' not.
                            If DrawNote.Length = 0 Then
                                ErrCode = "PX220"
                                ErrMsg = "参考図タイトルが入力されていません。"
                                DrawDataGridView(ErrCode, ErrMsg)
                            ElseIf CheckKinsoku(DrawNote) = False Then
                                ErrCode = "PX222"
                                ErrMsg = "参考図タイトルに禁止文字 " & ErrChar & " が含まれています。(" & (i + 1) & "行目、参考図タイトル名 " & DrawNote & " )"
                                DrawDataGridView(ErrCode, ErrMsg)
                            ElseIf DrawNote.Length >= 254 + 1 Then
                                ErrCode = "PX221"
                                ErrMsg = "参考図タイトルは254文字以内です。"
                                DrawDataGridView(ErrCode, ErrMsg)
                            End If
                        Next
                    End If

                    ' With five tables this tests the same table 4 as 付加情報, so only one of the two
                    ' blocks can run.
                    If objDs.Tables(TIndex2).TableName = "撮影情報" Then

                        '撮影情報
                        For i = 0 To objDs.Tables(TIndex2).Rows.Count - 1
                            ' The shooting date is read from column 1 when VersionStr is K2016-02
                            ' or K2020-04, and from column 0 for any other value.
                            If (VersionStr = "K2016-02") Or (VersionStr = "K2020-04") Then
                                PhotoDate = objDs.Tables(TIndex2).Rows(i).Item(1).ToString
                            Else
                                PhotoDate = objDs.Tables(TIndex2).Rows(i).Item(0).ToString
                            End If

                            ' The date is checked as text only. 2020-04-01 passes, 20200401 gives
                            ' PX301, and 2020/04/01 gives PX302 because / is outside [0-9-]. The
                            ' value is never parsed, so the order of digits and hyphens is not
                            ' examined.
                            If PhotoDate.Length = 0 Then
                                ErrCode = "PX300"
                                ErrMsg = "撮影年月日が入力されていません。"
                                DrawDataGridView(ErrCode, ErrMsg)
                            ElseIf System.Text.RegularExpressions.Regex.IsMatch(PhotoDate, "^[0-9-]+$") = False Then
                                ErrCode = "PX302"
                                ErrMsg = "撮影年月日は半角数字、「-」で入力してください。"
                                DrawDataGridView(ErrCode, ErrMsg)
                            ElseIf PhotoDate.Length <> 10 Then
                                ErrCode = "PX301"
                                ErrMsg = "撮影年月日は10文字固定です。"
                                DrawDataGridView(ErrCode, ErrMsg)
                            End If
                        Next
                    End If

                    ' Table 1 is read only when it carries this name, and only column 1 is used.
                    If objDs.Tables(1).TableName = "写真情報" Then

                        '写真情報
                        For i = 0 To objDs.Tables(1).Rows.Count - 1
                            ' Only column 1 is read, so table 1 needs at least two columns. With
                            ' fewer, the read throws and the Catch ends the method.
                            Selected = objDs.Tables(1).Rows(i).Item(1).ToString

                            ' The representative-photo flag must be exactly one ASCII digit. 1
                            ' passes, 10 gives PX401, a gives PX402, and an empty value gives
                            ' PX400.
                            If Selected.Length = 0 Then
                                ErrCode = "PX400"
                                ErrMsg = "代表写真が入力されていません。"
                                DrawDataGridView(ErrCode, ErrMsg)
                            ElseIf System.Text.RegularExpressions.Regex.IsMatch(Selected, "^[0-9]+$") = False Then
                                ErrCode = "PX402"
                                ErrMsg = "代表写真は半角数字で入力してください。"
                                DrawDataGridView(ErrCode, ErrMsg)
                            ElseIf Selected.Length <> 1 Then
                                ErrCode = "PX401"
                                ErrMsg = "代表写真は1文字固定です。"
                                DrawDataGridView(ErrCode, ErrMsg)
                            End If
                        Next
                    End If

                End If

            End If

        Catch ex As Exception
            ' As with the drawing check, an exception stops the remaining photo checks only. Rows
            ' added before it stay counted in ErrCnt.
            MessageBox.Show(ex.Message, "写真管理ファイル読込エラー")
        End Try

    End Sub

    'データチェック実行
    Private Sub DataCheck()
        ' MyCode and MyMsg are set before each DrawDataGridView call. In the shared part MyCode is
        ' built from MyData, and in the two mode blocks it is fixed for each field.
        Dim MyCode As String = ""               'コード
        Dim MyMsg As String = ""                '文章
        Dim MyData As String = ""               '項目データ
        ' This is the loop variable of the For Each loops over GetFiles. It holds a full path, so
        ' Path.GetFileName and Path.GetExtension are used to take its parts.
        Dim MyFile As String = ""               'ファイル名
        ' Counts the files with the wanted extension in one folder. It is compared with i, which
        ' holds that folder's total file count.
        Dim myLength As Long = 0                '文字数
        Dim i As Long = 0                       'カウンタ
        Dim MyExt As String = ""                '拡張子

        Dim DtdFileName As String = GetDtdFileName()

        ' Root is taken from xmlDoc once, before either mode block. With no document loaded every
        ' tag below reads as empty.
        Dim Root As Xml.XmlElement = xmlDoc.DocumentElement
        ' These strings are assigned only inside the mode blocks. Several are used by both blocks,
        ' and each block assigns them afresh before its tests.
        Dim Keiyaku_No As String                '契約番号
        Dim Gyomu_Name As String                '業務名称
        Dim Jusho As String                     '住所
        Dim Start_Date As String                '履行期間始期
        Dim End_Date As String                  '履行期間終期
        Dim Startpos_Longitude As String        '西側境界座標経度
        Dim Endpos_Longitude As String          '東側境界座標経度
        Dim Startpos_Latitude As String         '北側境界座標緯度
        Dim Endpos_Latitude As String           '南側境界座標緯度
        Dim Kouji_Name As String                '工事名称
        Dim Kouji_Field As String               '工事分野
        Dim Kouji_Kind As String                '工事業種
        Dim Kouji_Start_Date As String          '工期開始日
        Dim Kouji_End_Date As String            '工期終了日
        Dim First_Date As String                '契約年度
        Dim Gyomu_Class As String               '業務分野コード
        Dim Gyomu_Detail As String              '業務概要
        Dim Buka_Name As String                 '部課名
        Dim Contractor As String                '受注者名
        Dim Jigyo_Shubetsu As String            '事業種別
        Dim Kouji_Kasetsu As String             '工事施設名称
        Dim Gyomu_Kasetsu As String             '施設名称

        '条件つきのデータ
        Dim Gyomu_Item(10) As String            '数値1～10
        Dim Gyomu_Strings(10) As String         '文字列1～10
        Dim Gyomu_Yobi As String                '予備

        ' MyData supplies the prefix shared by the folder checks below. For example, the DTD check
        ' reports DA03 when MODE_Index_D is set and CA03 otherwise.
        If M_IndexXML.MODE_Index_D = True Then
            MyData = "D"
        Else
            MyData = "C"
        End If

        '索引の前半(C or D + COMMONまでを記載)
        MyCode = MyData & "A03"
        ' The DTD file is expected in the root folder under the name GetDtdFileName returns. Only
        ' its presence is tested.
        If System.IO.File.Exists(GetFolderPath(SubFolder.ROOT) & "\" & DtdFileName) = False Then
            ' The message includes the DTD file name returned by GetDtdFileName, so the row says
            ' which file was looked for.
            DrawDataGridView(MyCode, DtdFileName & "ファイルが存在しません。")
        End If

        '図面管理
        MyCode = MyData & "D01"
        ' The drawing and photo XML files are checked for presence in both modes, under the prefix
        ' from MyData: CD01 and CP01 in C mode, DD01 and DP01 in D mode. DataCheck_Drawing and
        ' DataCheck_Photo stay silent when these files are absent, so these rows are the only
        ' report of a missing file.
        MyMsg = "図面管理.XMLファイルが存在しません。"
        If System.IO.File.Exists(GetDrawingXMLPath()) = False Then
            DrawDataGridView(MyCode, MyMsg)
        End If

        '写真管理
        MyCode = MyData & "P01"
        MyMsg = "写真管理.XMLファイルが存在しません。"
        If System.IO.File.Exists(GetPhotoXMLPath()) = False Then
            DrawDataGridView(MyCode, MyMsg)
        End If

        '写真(画像ファイル)
        ' In copy mode with 並べ替え有効化 off the photos stay in the delivery folder, which
        ' GetDelPhotoFolderPath gives.
        If System.IO.Directory.Exists(GetDelPhotoFolderPath(SubFolder.PHOTO_PIC)) Then
            '写真
            MyCode = MyData & "CP11"
            ' Only files directly in the folder are examined. The two tests below run
            ' independently, so one file can add two rows with the same message.
            For Each MyFile In System.IO.Directory.GetFiles(GetDelPhotoFolderPath(SubFolder.PHOTO_PIC))
                ' The characters at positions 2 and 3 of the file name must pass IsNumeric. Mid
                ' gives a shorter name fewer characters, or none, which fail too.
                If IsNumeric(Mid(System.IO.Path.GetFileName(MyFile), 2, 2)) = False Then
                    ' Mid takes two characters starting at the second. P0000001.JPG gives 00,
                    ' which is numeric and passes. photo.jpg gives ho, which is not numeric and
                    ' adds a row.
                    MyMsg = "ファイル名称が正しくありません：" & System.IO.Path.GetFileName(MyFile) & "。写真ファイルフォルダにJPG形式以外のファイルが格納されていないか、ファイル名称の先頭部分が数値になっているか確認してください。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
                '拡張子チェック
                MyExt = System.IO.Path.GetExtension(MyFile)
                ' The extension is upper-cased before comparison, so .jpg, .Jpeg and .JPG all
                ' pass.
                If MyExt.ToUpper <> ".JPG" And MyExt.ToUpper <> ".JPEG" Then
                    ' The two tests are separate Ifs. readme.txt fails both and adds two rows with
                    ' the same code and message. A file with no extension has an empty
                    ' GetExtension result, so it also fails this test.
                    MyMsg = "ファイル名称が正しくありません：" & System.IO.Path.GetFileName(MyFile) & "。写真ファイルフォルダにJPG形式以外のファイルが格納されていないか、ファイル名称の先頭部分が数値になっているか確認してください。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            Next
        End If

        '参考図(画像ファイル)
        If System.IO.Directory.Exists(GetDelPhotoFolderPath(SubFolder.PHOTO_DRA)) Then
            '参考図
            MyCode = MyData & "CP11"
            ' Directory.GetFiles is called without a search option, so it lists only the files
            ' directly in the folder. Images in subfolders are not examined.
            For Each MyFile In System.IO.Directory.GetFiles(GetDelPhotoFolderPath(SubFolder.PHOTO_DRA))
                '拡張子チェック
                MyExt = System.IO.Path.GetExtension(MyFile)
                If MyExt.ToUpper <> ".JPG" And MyExt.ToUpper <> ".JPEG" Then
                    ' Only the extension is tested for reference drawings. There is no numeric
                    ' test on the name.
                    MyMsg = "ファイル名称が正しくありません：" & System.IO.Path.GetFileName(MyFile) & "。参考図ファイルフォルダにはJPG形式以外は登録できません。"
                    ' Reported under the same CP11 code as the photo folder. Only the message text
                    ' says it concerns the reference drawing folder.
                    DrawDataGridView(MyCode, MyMsg)
                End If
            Next
        End If

        'ボーリング交換
        If System.IO.Directory.Exists(GetFolderPath(SubFolder.BORING_BED)) Then
            ' CB11 takes the D or C prefix from MyData, giving DCB11 or CCB11.
            MyCode = MyData & "CB11"
            MyMsg = "ボーリング交換用データフォルダにはXML形式以外は登録できません。"

            ' Only .XML files are counted here, the extension compared upper-cased as Windows
            ' matches "*.XML", so .xml files count too (Mono's pattern match is case-sensitive).
            ' The comparison below adds one row however many other files the folder holds.
            For Each MyFile In System.IO.Directory.GetFiles(GetFolderPath(SubFolder.BORING_BED))
                ' Path.GetExtension takes the text after the last dot. data.xml.bak counts as .BAK
                ' and is not counted here.
                If System.IO.Path.GetExtension(MyFile).ToUpper = ".XML" Then myLength += 1
            Next
            ' GetFiles without a pattern counts every file directly in the folder. Subfolders are
            ' not included.
            i = System.IO.Directory.GetFiles(GetFolderPath(SubFolder.BORING_BED)).Length
            '登録ファイル数が異なる場合（拡張子正しくない）
            If myLength <> i Then
                ' For example, three .XML files and one .TXT file give myLength 3 and i 4, so one
                ' CB11 row is added. Adding a second .TXT file still adds only that one row.
                DrawDataGridView(MyCode, MyMsg)
            End If
        End If

        ' Both counters must be zeroed before the report folder count. Otherwise the boring folder
        ' totals would carry into the DR01 comparison.
        myLength = 0
        i = 0
        ' Both the business index and the report folder are checked only in D mode. The codes in
        ' this block are fixed to D, not built from MyData.
        If M_IndexXML.MODE_Index_D Then
            '業務管理データ
            MyCode = "DA02"
            MyMsg = "業務管理.XMLファイルが存在しません。"
            ' In D mode a missing index file is reported, but the tags below are still read from
            ' Root.
            If System.IO.File.Exists(GetIndexXMLPath()) = False Then
                DrawDataGridView(MyCode, MyMsg)
            End If

            '報告書
            If System.IO.Directory.Exists(GetFolderPath(SubFolder.REPORT)) Then
                '報告書
                MyCode = "DR01"
                MyMsg = "報告書フォルダにPDF形式以外のファイルは格納できません。PDF形式以外のファイルは元データフォルダに格納してください。"
                ' PDF files are counted against all files in the folder. Any other file raises one
                ' DR01 row, however many such files there are.
                For Each MyFile In System.IO.Directory.GetFiles(GetFolderPath(SubFolder.REPORT))
                    ' report.PDF and report.pdf both count. A folder with two PDFs and two other
                    ' files gives 2 against 4 and adds one DR01 row.
                    If System.IO.Path.GetExtension(MyFile).ToUpper = ".PDF" Then myLength += 1
                Next
                i = System.IO.Directory.GetFiles(GetFolderPath(SubFolder.REPORT)).Length
                If myLength <> i Then
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If
            ' Reset again because myLength and i are shared counters. They stay at zero for the
            ' rest of the method.
            myLength = 0
            i = 0
            ' Item(0) gives Nothing for a tag that is absent from the index document, which is then
            ' read as empty and reported as not entered where the tag is required.
            Keiyaku_No = Root?.GetElementsByTagName("契約番号").Item(0)?.InnerText & ""
            ' 契約番号 is required, then all ASCII digits, then a LenB length of 10. A value with a
            ' letter in it, such as 01234A6789, gives DX102 before the length test is reached.
            If Keiyaku_No.Length = 0 Then
                MyCode = "DX100"
                MyMsg = "契約番号が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(Keiyaku_No, "^[0-9]+$") = False Then
                MyCode = "DX102"
                MyMsg = "契約番号は半角数字で入力してください。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Keiyaku_No) <> 10 Then
                ' LenB supplies the length for every limit in both mode blocks. The presence tests
                ' use String.Length instead.
                MyCode = "DX101"
                MyMsg = "契約番号は10文字固定です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '業務名称
            '20201111追加：半角スペース禁止処理追加
            Gyomu_Name = Root?.GetElementsByTagName("業務名称").Item(0)?.InnerText & ""
            ' 業務名称 is required, must pass CheckKinsoku and is limited to 254 by LenB. Unlike the
            ' drawing and photo messages, the DX112 message does not say which character failed.
            If Gyomu_Name.Length = 0 Then
                MyCode = "DX110"
                MyMsg = "業務名称が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf CheckKinsoku(Gyomu_Name) = False Then
                MyCode = "DX112"
                MyMsg = "業務名称に禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Name) >= 254 + 1 Then
                MyCode = "DX111"
                MyMsg = "業務名称は254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '住所
            'v2020-04追加：全角スペース禁止処理追加
            Jusho = Root?.GetElementsByTagName("住所").Item(0)?.InnerText & ""
            ' 住所 is read from the same tag in both mode blocks. Here it reports DX12x codes.
            If Jusho.Length = 0 Then
                MyCode = "DX120"
                MyMsg = "住所が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf CheckKinsoku(Jusho) = False Then
                MyCode = "DX122"
                MyMsg = "住所に禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Jusho) >= 254 + 1 Then
                MyCode = "DX121"
                MyMsg = "住所は254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '履行期間-着手
            Start_Date = Root?.GetElementsByTagName("履行期間-着手").Item(0)?.InnerText & ""
            If Start_Date.Length = 0 Then
                MyCode = "DX130"
                MyMsg = "履行期間-着手が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(Start_Date, "^[0-9-]+$") = False Then
                ' 2020/04/01 reaches this branch because / is outside the pattern. The value is
                ' never parsed as a date.
                MyCode = "DX132"
                MyMsg = "履行期間-着手は半角数字、「-」で入力してください。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Start_Date) <> 10 Then
                MyCode = "DX131"
                MyMsg = "履行期間-着手は10文字固定です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '履行期間-完了
            End_Date = Root?.GetElementsByTagName("履行期間-完了").Item(0)?.InnerText & ""
            ' The start and end dates are tested separately. No check compares one with the other.
            If End_Date.Length = 0 Then
                MyCode = "DX140"
                MyMsg = "履行期間-完了が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(End_Date, "^[0-9-]+$") = False Then
                MyCode = "DX142"
                MyMsg = "履行期間-完了は半角数字、「-」で入力してください。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(End_Date) <> 10 Then
                MyCode = "DX141"
                MyMsg = "履行期間-完了は10文字固定です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '西側境界座標経度
            Startpos_Longitude = Root?.GetElementsByTagName("西側境界座標経度").Item(0)?.InnerText & ""
            ' Coordinates must be 1 to 8 ASCII digits. There is no lower bound beyond being
            ' non-empty.
            If Startpos_Longitude.Length = 0 Then
                MyCode = "DX300"
                MyMsg = "西側境界座標経度が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(Startpos_Longitude, "^[0-9]+$") = False Then
                MyCode = "DX302"
                MyMsg = "西側境界座標経度は半角数字で入力してください。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Startpos_Longitude) >= 8 + 1 Then
                MyCode = "DX301"
                MyMsg = "西側境界座標経度は8文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '東側境界座標経度
            Endpos_Longitude = Root?.GetElementsByTagName("東側境界座標経度").Item(0)?.InnerText & ""
            ' The east longitude follows the same rule as the west longitude, with DX31x codes.
            If Endpos_Longitude.Length = 0 Then
                MyCode = "DX310"
                MyMsg = "東側境界座標経度が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(Endpos_Longitude, "^[0-9]+$") = False Then
                MyCode = "DX312"
                MyMsg = "東側境界座標経度は半角数字で入力してください。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Endpos_Longitude) >= 8 + 1 Then
                MyCode = "DX311"
                MyMsg = "東側境界座標経度は8文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '北側境界座標緯度
            Startpos_Latitude = Root?.GetElementsByTagName("北側境界座標緯度").Item(0)?.InnerText & ""
            ' The north latitude follows the same digit-and-length rule as the longitudes,
            ' reported under DX32x.
            If Startpos_Latitude.Length = 0 Then
                MyCode = "DX320"
                MyMsg = "北側境界座標経度が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(Startpos_Latitude, "^[0-9]+$") = False Then
                MyCode = "DX322"
                MyMsg = "北側境界座標経度は半角数字で入力してください。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Startpos_Latitude) >= 8 + 1 Then
                MyCode = "DX321"
                MyMsg = "北側境界座標経度は8文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '南側境界座標緯度
            Endpos_Latitude = Root?.GetElementsByTagName("南側境界座標緯度").Item(0)?.InnerText & ""
            ' The south latitude follows the same rule again, under DX33x.
            If Endpos_Latitude.Length = 0 Then
                MyCode = "DX330"
                MyMsg = "南側境界座標経度が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(Endpos_Latitude, "^[0-9]+$") = False Then
                MyCode = "DX332"
                MyMsg = "南側境界座標経度は半角数字で入力してください。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Endpos_Latitude) >= 8 + 1 Then
                MyCode = "DX331"
                MyMsg = "南側境界座標経度は8文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '施設名称（ｃｖ名称）：禁則文字が入っていたらエラー
            Gyomu_Kasetsu = Root?.GetElementsByTagName("施設名称").Item(0)?.InnerText & ""
            ' 施設名称 has no empty test, so it is optional. It is checked only for forbidden
            ' characters and length.
            If CheckKinsoku(Gyomu_Kasetsu) = False Then
                MyCode = "DX402"
                MyMsg = "施設名称に禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Kasetsu) >= 254 + 1 Then
                MyCode = "DX401"
                MyMsg = "施設名称は254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '発注部課
            '20201111追加：半角スペース禁止処理追加
            Buka_Name = Root?.GetElementsByTagName("発注部署名").Item(0)?.InnerText & ""
            ' The >= 255 bound used here is the same as the >= 254 + 1 used for 業務名称. Both allow
            ' up to 254 as measured by LenB.
            If Buka_Name.Length = 0 Then
                MyCode = "DX500"
                MyMsg = "発注部署名が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf CheckKinsoku(Buka_Name) = False Then
                MyCode = "DX502"
                MyMsg = "発注部署名に禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Buka_Name) >= 255 Then
                MyCode = "DX501"
                MyMsg = "発注部署名は254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '受注者名
            '20201111追加：半角スペース禁止処理追加
            Contractor = Root?.GetElementsByTagName("受注者名").Item(0)?.InnerText & ""
            ' D mode reads the contractor from 受注者名. The C block reads 請負者名 into the same
            ' variable.
            If Contractor.Length = 0 Then
                MyCode = "DX600"
                MyMsg = "受注者名が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf CheckKinsoku(Contractor) = False Then
                MyCode = "DX602"
                MyMsg = "受注者名に禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Contractor) >= 255 Then
                MyCode = "DX601"
                MyMsg = "受注者名は254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '主な業務の内容
            First_Date = Root?.GetElementsByTagName("主な業務の内容").Item(0)?.InnerText & ""
            ' First_Date holds 主な業務の内容 in this block, which must be a single ASCII digit. The C
            ' block reuses the same variable for 発注年度.
            If First_Date.Length = 0 Then
                ' A full-width １ gives DX702, because [0-9] matches ASCII digits only. The length
                ' test is reached only for all-ASCII digits.
                MyCode = "DX700"
                MyMsg = "主な業務の内容が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(First_Date, "^[0-9]+$") = False Then
                MyCode = "DX702"
                MyMsg = "主な業務の内容は半角数字で入力してください。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(First_Date) <> 1 Then
                MyCode = "DX701"
                MyMsg = "主な業務の内容は1文字固定です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            'v2020-04追加：業務分野コード
            Gyomu_Class = Root?.GetElementsByTagName("業務分野コード").Item(0)?.InnerText & ""
            ' The business field code must be exactly seven ASCII digits: six or eight give DX711.
            If Gyomu_Class.Length = 0 Then
                MyCode = "DX710"
                MyMsg = "業務分野コードが入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Class, "^[0-9]+$") = False Then
                MyCode = "DX712"
                MyMsg = "業務分野コードは半角数字で入力してください。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Class) <> 7 Then
                MyCode = "DX711"
                MyMsg = "業務分野コードは7文字固定です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '20201111追加:業務概要追加
            Gyomu_Detail = Root?.GetElementsByTagName("業務概要").Item(0)?.InnerText & ""
            ' 600 is the largest limit in this method. The C block reuses Gyomu_Detail for 工事内容
            ' with the same limit and matching CX23x codes.
            If Gyomu_Detail.Length = 0 Then
                MyCode = "DX720"
                MyMsg = "業務概要が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf CheckKinsoku(Gyomu_Detail) = False Then
                MyCode = "DX722"
                MyMsg = "業務概要に禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Detail) >= 600 + 1 Then
                MyCode = "DX721"
                MyMsg = "業務概要は600文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '事業種別
            Jigyo_Shubetsu = Root?.GetElementsByTagName("事業種別").Item(0)?.InnerText & ""
            ' 事業種別 is required and must be one ASCII digit. A letter gives DX802 before the length
            ' is looked at.
            If Jigyo_Shubetsu.Length = 0 Then
                MyCode = "DX800"
                MyMsg = "事業種別が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(Jigyo_Shubetsu, "^[0-9]+$") = False Then
                MyCode = "DX802"
                MyMsg = "事業種別は半角数字で入力してください。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Jigyo_Shubetsu) <> 1 Then
                MyCode = "DX801"
                MyMsg = "事業種別は1文字固定です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '-----------------------------------------------------------------------------
            'ここから任意項目
            '-----------------------------------------------------------------------------
            'v2020-04追加：数値1～10は半角数字と制限を掛けるが任意項目
            Gyomu_Item(1) = Root?.GetElementsByTagName("数値1").Item(0)?.InnerText & ""
            ' The numeric items are optional. An empty value skips both tests. Otherwise 1 to 16
            ' ASCII digits pass and 17 give the 1-suffixed code.
            If Gyomu_Item(1).Length > 0 Then
                ' The codes follow the item number. 数値n gives DX9(n-1)2 for a non-digit and
                ' DX9(n-1)1 for length, so 数値3, for example, gives DX922 and DX921.
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(1), "^[0-9]+$") = False Then
                    MyCode = "DX902"
                    MyMsg = "数値１は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(1)) >= 16 + 1 Then
                    MyCode = "DX901"
                    MyMsg = "業務管理XMLの任意項目―数値1は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If

            ' 数値2 follows the same optional rule, under DX912 and DX911.
            Gyomu_Item(2) = Root?.GetElementsByTagName("数値2").Item(0)?.InnerText & ""
            If Gyomu_Item(2).Length > 0 Then
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(2), "^[0-9]+$") = False Then
                    MyCode = "DX912"
                    MyMsg = "数値２は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(2)) >= 16 + 1 Then
                    MyCode = "DX911"
                    MyMsg = "業務管理XMLの任意項目―数値2は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If

            Gyomu_Item(3) = Root?.GetElementsByTagName("数値3").Item(0)?.InnerText & ""
            If Gyomu_Item(3).Length > 0 Then
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(3), "^[0-9]+$") = False Then
                    MyCode = "DX922"
                    MyMsg = "数値３は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(3)) >= 16 + 1 Then
                    MyCode = "DX921"
                    MyMsg = "業務管理XMLの任意項目―数値3は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If

            Gyomu_Item(4) = Root?.GetElementsByTagName("数値4").Item(0)?.InnerText & ""
            If Gyomu_Item(4).Length > 0 Then
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(4), "^[0-9]+$") = False Then
                    MyCode = "DX932"
                    MyMsg = "数値４は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(4)) >= 16 + 1 Then
                    MyCode = "DX931"
                    MyMsg = "業務管理XMLの任意項目―数値4は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If

            Gyomu_Item(5) = Root?.GetElementsByTagName("数値5").Item(0)?.InnerText & ""
            If Gyomu_Item(5).Length > 0 Then
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(5), "^[0-9]+$") = False Then
                    MyCode = "DX942"
                    MyMsg = "数値５は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(5)) >= 16 + 1 Then
                    MyCode = "DX941"
                    MyMsg = "業務管理XMLの任意項目―数値5は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If

            Gyomu_Item(6) = Root?.GetElementsByTagName("数値6").Item(0)?.InnerText & ""
            If Gyomu_Item(6).Length > 0 Then
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(6), "^[0-9]+$") = False Then
                    MyCode = "DX952"
                    MyMsg = "数値６は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(6)) >= 16 + 1 Then
                    MyCode = "DX951"
                    MyMsg = "業務管理XMLの任意項目―数値6は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If

            Gyomu_Item(7) = Root?.GetElementsByTagName("数値7").Item(0)?.InnerText & ""
            If Gyomu_Item(7).Length > 0 Then
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(7), "^[0-9]+$") = False Then
                    MyCode = "DX962"
                    MyMsg = "数値７は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(7)) >= 16 + 1 Then
                    MyCode = "DX961"
                    MyMsg = "業務管理XMLの任意項目―数値7は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If

            Gyomu_Item(8) = Root?.GetElementsByTagName("数値8").Item(0)?.InnerText & ""
            If Gyomu_Item(8).Length > 0 Then
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(8), "^[0-9]+$") = False Then
                    MyCode = "DX972"
                    MyMsg = "数値８は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(8)) >= 16 + 1 Then
                    MyCode = "DX971"
                    MyMsg = "業務管理XMLの任意項目―数値8は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If

            Gyomu_Item(9) = Root?.GetElementsByTagName("数値9").Item(0)?.InnerText & ""
            If Gyomu_Item(9).Length > 0 Then
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(9), "^[0-9]+$") = False Then
                    MyCode = "DX982"
                    MyMsg = "数値９は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(9)) >= 16 + 1 Then
                    MyCode = "DX981"
                    MyMsg = "業務管理XMLの任意項目―数値9は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If

            ' 数値10 is the last numeric item and takes the DX99x codes. Its message writes the
            ' number in half-width digits, while 数値1 to 数値9 use full-width digits.
            Gyomu_Item(10) = Root?.GetElementsByTagName("数値10").Item(0)?.InnerText & ""
            If Gyomu_Item(10).Length > 0 Then
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(10), "^[0-9]+$") = False Then
                    MyCode = "DX992"
                    MyMsg = "数値10は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(10)) >= 16 + 1 Then
                    MyCode = "DX991"
                    MyMsg = "業務管理XMLの任意項目―数値10は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If


            'v2020-04追加：文字列1～10は半角と全角制限を掛けるが任意項目△
            '20201111追加:全半角制限外し
            'v2020-04追加：文字列1～10
            Gyomu_Strings(1) = Root?.GetElementsByTagName("文字列A").Item(0)?.InnerText & ""
            ' The string items have no empty test. An empty value passes unless CheckKinsoku
            ' rejects it.
            If CheckKinsoku(Gyomu_Strings(1)) = False Then
                ' 文字列A to 文字列J map in order to DXA0x through DXA9x. 文字列C, for example, gives DXA22
                ' and DXA21.
                MyCode = "DXA02"
                MyMsg = "文字列Ａに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(1)) >= 255 Then
                MyCode = "DXA01"
                MyMsg = "業務管理XMLの任意項目―文字列Aは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            ' 文字列B reports DXA12 for a forbidden character and DXA11 for more than 254.
            Gyomu_Strings(2) = Root?.GetElementsByTagName("文字列B").Item(0)?.InnerText & ""
            If CheckKinsoku(Gyomu_Strings(2)) = False Then
                MyCode = "DXA12"
                MyMsg = "文字列Ｂに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(2)) >= 255 Then
                MyCode = "DXA11"
                MyMsg = "業務管理XMLの任意項目―文字列Bは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            Gyomu_Strings(3) = Root?.GetElementsByTagName("文字列C").Item(0)?.InnerText & ""
            If CheckKinsoku(Gyomu_Strings(3)) = False Then
                MyCode = "DXA22"
                MyMsg = "文字列Ｃに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(3)) >= 255 Then
                MyCode = "DXA21"
                MyMsg = "業務管理XMLの任意項目―文字列Cは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            Gyomu_Strings(4) = Root?.GetElementsByTagName("文字列D").Item(0)?.InnerText & ""
            If CheckKinsoku(Gyomu_Strings(4)) = False Then
                MyCode = "DXA32"
                MyMsg = "文字列Ｄに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(4)) >= 255 Then
                MyCode = "DXA31"
                MyMsg = "業務管理XMLの任意項目―文字列Dは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            Gyomu_Strings(5) = Root?.GetElementsByTagName("文字列E").Item(0)?.InnerText & ""
            If CheckKinsoku(Gyomu_Strings(5)) = False Then
                MyCode = "DXA42"
                MyMsg = "文字列Ｅに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(5)) >= 255 Then
                MyCode = "DXA41"
                MyMsg = "業務管理XMLの任意項目―文字列Eは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            Gyomu_Strings(6) = Root?.GetElementsByTagName("文字列F").Item(0)?.InnerText & ""
            If CheckKinsoku(Gyomu_Strings(6)) = False Then
                MyCode = "DXA52"
                MyMsg = "文字列Ｆに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(6)) >= 255 Then
                MyCode = "DXA51"
                MyMsg = "業務管理XMLの任意項目―文字列Fは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            Gyomu_Strings(7) = Root?.GetElementsByTagName("文字列G").Item(0)?.InnerText & ""
            If CheckKinsoku(Gyomu_Strings(7)) = False Then
                MyCode = "DXA62"
                MyMsg = "文字列Ｇに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(7)) >= 255 Then
                MyCode = "DXA61"
                MyMsg = "業務管理XMLの任意項目―文字列Gは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            Gyomu_Strings(8) = Root?.GetElementsByTagName("文字列H").Item(0)?.InnerText & ""
            If CheckKinsoku(Gyomu_Strings(8)) = False Then
                MyCode = "DXA72"
                MyMsg = "文字列Ｈに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(8)) >= 255 Then
                MyCode = "DXA71"
                MyMsg = "業務管理XMLの任意項目―文字列Hは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            Gyomu_Strings(9) = Root?.GetElementsByTagName("文字列I").Item(0)?.InnerText & ""
            If CheckKinsoku(Gyomu_Strings(9)) = False Then
                MyCode = "DXA82"
                MyMsg = "文字列Ｉに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(9)) >= 255 Then
                MyCode = "DXA81"
                MyMsg = "業務管理XMLの任意項目―文字列Iは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            ' The tag names use half-width A to J, while the messages use full-width Ａ to Ｊ. A
            ' search for the element in the file must use the half-width letter.
            Gyomu_Strings(10) = Root?.GetElementsByTagName("文字列J").Item(0)?.InnerText & ""
            If CheckKinsoku(Gyomu_Strings(10)) = False Then
                MyCode = "DXA92"
                MyMsg = "文字列Ｊに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(10)) >= 255 Then
                MyCode = "DXA91"
                MyMsg = "業務管理XMLの任意項目―文字列Jは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '予備
            Gyomu_Yobi = Root?.GetElementsByTagName("予備").Item(0)?.InnerText & ""
            ' The spare field follows the same rules as the string items: no empty test, a
            ' forbidden-character test and a 254 limit.
            If CheckKinsoku(Gyomu_Yobi) = False Then
                ' The spare field is the last test in the D block. Its codes DXB02 and DXB01
                ' continue the lettered sequence after DXA9x.
                MyCode = "DXB02"
                MyMsg = "予備に禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Yobi) >= 255 Then
                MyCode = "DXB01"
                MyMsg = "業務管理XMLの任意項目―予備は254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If
        End If

        ' This block is independent of the MODE_Index_D block above. If both flags are set, both
        ' run, and the same tags are checked twice under D and C codes.
        If (M_IndexXML.MODE_Index_C = True) Then
            '工事管理データ
            MyCode = "CA02"
            ' CA02 is fixed to the C prefix and does not depend on MyData, unlike the shared
            ' checks before the mode blocks.
            MyMsg = "工事管理.XMLファイルが存在しません。"
            ' In C mode a missing index file is reported, but the tags below are still read from
            ' Root.
            If System.IO.File.Exists(GetIndexXMLPath()) = False Then
                DrawDataGridView(MyCode, MyMsg)
            End If

            '発注年度
            First_Date = Root?.GetElementsByTagName("発注年度").Item(0)?.InnerText & ""
            ' The order year must be present, all ASCII digits, exactly four long, and within the
            ' numeric bounds below. The tests stop at the first one that fails.
            If First_Date.Length = 0 Then
                MyCode = "CX100"
                MyMsg = "発注年度が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(First_Date, "^[0-9]+$") = False Then
                MyCode = "CX102"
                MyMsg = "発注年度は半角数字で入力してください。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(First_Date) <> 4 Then
                MyCode = "CX101"
                MyMsg = "発注年度は4文字固定です。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf CInt(First_Date) < 1753 Or CInt(First_Date) > 9998 Then
                ' This branch is reached only after the digit and length tests pass. CInt then
                ' gives the numeric year: a year such as 1700 falls below 1753 and is reported
                ' here, as is 9999, which is above 9998.
                MyCode = "*****"
                MyMsg = "無効な数値です(範囲外：発注年度)。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '契約番号
            Keiyaku_No = Root?.GetElementsByTagName("契約番号").Item(0)?.InnerText & ""
            ' 契約番号 is checked under the same rule as in the D block, with CX11x codes in place of
            ' DX10x.
            If Keiyaku_No.Length = 0 Then
                MyCode = "CX110"
                MyMsg = "契約番号が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(Keiyaku_No, "^[0-9]+$") = False Then
                MyCode = "CX112"
                MyMsg = "契約番号は半角数字で入力してください。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Keiyaku_No) <> 10 Then
                MyCode = "CX111"
                MyMsg = "契約番号は10文字固定です。"
                DrawDataGridView(MyCode, MyMsg)
            End If
            '工事名称
            '20201111追加：半角スペース禁止処理追加
            Kouji_Name = Root?.GetElementsByTagName("工事名称").Item(0)?.InnerText & ""
            ' 工事名称 is required, must pass CheckKinsoku and is limited to 254 by LenB, using >= 255
            ' like the other 254-limit fields in this block.
            If Kouji_Name.Length = 0 Then
                MyCode = "CX120"
                MyMsg = "工事名称が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf CheckKinsoku(Kouji_Name) = False Then
                MyCode = "CX122"
                MyMsg = "工事名称に禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Kouji_Name) >= 255 Then
                MyCode = "CX121"
                MyMsg = "工事名称は254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '工事分野
            Kouji_Field = Root?.GetElementsByTagName("工事分野").Item(0)?.InnerText & ""
            If Kouji_Field.Length = 0 Then
                MyCode = "CX130"
                MyMsg = "工事分野が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf CheckKinsoku(Kouji_Field) = False Then
                MyCode = "CX132"
                MyMsg = "工事分野に禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Kouji_Field) >= 20 + 1 Then
                ' 工事分野 has a tighter limit of 20, so any value that LenB measures at 21 or more
                ' reaches this branch.
                MyCode = "CX131"
                MyMsg = "工事分野は20文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '工事業種
            Kouji_Kind = Root?.GetElementsByTagName("工事業種").Item(0)?.InnerText & ""
            If Kouji_Kind.Length = 0 Then
                MyCode = "CX140"
                MyMsg = "工事業種が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf CheckKinsoku(Kouji_Kind) = False Then
                MyCode = "CX142"
                MyMsg = "工事業種に禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Kouji_Kind) >= 28 + 1 Then
                ' 工事業種 is limited to 28 by LenB, the only field in either block with that limit.
                MyCode = "CX141"
                MyMsg = "工事業種は28文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '工事場所
            '20201111追加：半角スペース禁止処理追加
            Jusho = Root?.GetElementsByTagName("住所").Item(0)?.InnerText & ""
            ' This reads the same 住所 tag as the D block but reports CX codes.
            If Jusho.Length = 0 Then
                MyCode = "CX200"
                MyMsg = "住所が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf CheckKinsoku(Jusho) = False Then
                MyCode = "CX202"
                MyMsg = "住所に禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Jusho) >= 254 + 1 Then
                MyCode = "CX201"
                MyMsg = "住所は254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '工期開始日
            Kouji_Start_Date = Root?.GetElementsByTagName("工期開始日").Item(0)?.InnerText & ""
            ' The construction period dates follow the same rule as the D-mode period dates: ten
            ' characters of digits and hyphens.
            If Kouji_Start_Date.Length = 0 Then
                MyCode = "CX210"
                MyMsg = "工期開始日が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(Kouji_Start_Date, "^[0-9-]+$") = False Then
                MyCode = "CX212"
                MyMsg = "工期開始日は半角数字、「-」で入力してください。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Kouji_Start_Date) <> 10 Then
                MyCode = "CX211"
                MyMsg = "工期開始日は10文字固定です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '工期終了日
            Kouji_End_Date = Root?.GetElementsByTagName("工期終了日").Item(0)?.InnerText & ""
            ' 工期終了日 is not compared with 工期開始日. Each date is checked alone.
            If Kouji_End_Date.Length = 0 Then
                MyCode = "CX220"
                MyMsg = "工期終了日が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(Kouji_End_Date, "^[0-9-]+$") = False Then
                MyCode = "CX222"
                MyMsg = "工期終了日は半角数字、「-」で入力してください。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Kouji_End_Date) <> 10 Then
                MyCode = "CX221"
                MyMsg = "工期終了日は10文字固定です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '工事内容
            'v2020-04追加：全角スペース禁止処理追加
            Gyomu_Detail = Root?.GetElementsByTagName("工事内容").Item(0)?.InnerText & ""
            ' 工事内容 goes into Gyomu_Detail, the variable the D block uses for 業務概要. It is required
            ' and has the same 600 limit.
            If Gyomu_Detail.Length = 0 Then
                MyCode = "CX230"
                MyMsg = "工事内容が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf CheckKinsoku(Gyomu_Detail) = False Then
                MyCode = "CX232"
                MyMsg = "工事内容に禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Detail) >= 600 + 1 Then
                MyCode = "CX231"
                MyMsg = "工事内容は600文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '西側境界座標
            Startpos_Longitude = Root?.GetElementsByTagName("西側境界座標経度").Item(0)?.InnerText & ""
            ' The four boundary coordinates use CX40x to CX43x, mirroring DX30x to DX33x in the D
            ' block.
            If Startpos_Longitude.Length = 0 Then
                MyCode = "CX400"
                MyMsg = "西側境界座標経度が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(Startpos_Longitude, "^[0-9]+$") = False Then
                MyCode = "CX402"
                MyMsg = "西側境界座標経度は半角数字で入力してください。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Startpos_Longitude) >= 8 + 1 Then
                MyCode = "CX401"
                MyMsg = "西側境界座標経度は8文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '東側境界座標
            Endpos_Longitude = Root?.GetElementsByTagName("東側境界座標経度").Item(0)?.InnerText & ""
            If Endpos_Longitude.Length = 0 Then
                MyCode = "CX410"
                MyMsg = "東側境界座標経度が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(Endpos_Longitude, "^[0-9]+$") = False Then
                MyCode = "CX412"
                MyMsg = "東側境界座標経度は半角数字で入力してください。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Endpos_Longitude) >= 8 + 1 Then
                MyCode = "CX411"
                MyMsg = "東側境界座標経度は8文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '北側境界座標緯度
            Startpos_Latitude = Root?.GetElementsByTagName("北側境界座標緯度").Item(0)?.InnerText & ""
            If Startpos_Latitude.Length = 0 Then
                MyCode = "CX420"
                MyMsg = "北側境界座標経度が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(Startpos_Latitude, "^[0-9]+$") = False Then
                MyCode = "CX422"
                MyMsg = "北側境界座標経度は半角数字で入力してください。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Startpos_Latitude) >= 8 + 1 Then
                MyCode = "CX421"
                MyMsg = "北側境界座標経度は8文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '南側境界座標緯度
            Endpos_Latitude = Root?.GetElementsByTagName("南側境界座標緯度").Item(0)?.InnerText & ""
            If Endpos_Latitude.Length = 0 Then
                MyCode = "CX430"
                MyMsg = "南側境界座標経度が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(Endpos_Latitude, "^[0-9]+$") = False Then
                MyCode = "CX432"
                MyMsg = "南側境界座標経度は半角数字で入力してください。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Endpos_Latitude) >= 8 + 1 Then
                MyCode = "CX431"
                MyMsg = "南側境界座標経度は8文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '施設名称
            Kouji_Kasetsu = Root?.GetElementsByTagName("施設名称").Item(0)?.InnerText & ""
            ' As in the D block, 施設名称 is optional and is checked only for forbidden characters and
            ' length.
            If CheckKinsoku(Kouji_Kasetsu) = False Then
                MyCode = "CX502"
                MyMsg = "施設名称に禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Kouji_Kasetsu) >= 254 + 1 Then
                MyCode = "CX501"
                MyMsg = "施設名称は254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '発注部課
            Buka_Name = Root?.GetElementsByTagName("発注部署名").Item(0)?.InnerText & ""
            ' 発注部署名 is read from the same tag as in the D block and reported with CX60x codes.
            If Buka_Name.Length = 0 Then
                MyCode = "CX600"
                MyMsg = "発注部署名が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf CheckKinsoku(Buka_Name) = False Then
                MyCode = "CX602"
                MyMsg = "発注部署名に禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Buka_Name) >= 255 Then
                MyCode = "CX601"
                MyMsg = "発注部署名は254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '請負者名
            '20201111追加：半角スペース禁止処理追加
            Contractor = Root?.GetElementsByTagName("請負者名").Item(0)?.InnerText & ""
            ' C mode reads 請負者名 where D mode reads 受注者名; both go into Contractor and are limited
            ' to 254.
            If Contractor.Length = 0 Then
                MyCode = "CX700"
                MyMsg = "請負者名が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf CheckKinsoku(Contractor) = False Then
                MyCode = "CX702"
                MyMsg = "請負者名に禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Contractor) >= 255 Then
                MyCode = "CX701"
                MyMsg = "請負者名は254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '事業種別
            Jigyo_Shubetsu = Root?.GetElementsByTagName("事業種別").Item(0)?.InnerText & ""
            ' 事業種別 must be a single ASCII digit in both modes.
            If Jigyo_Shubetsu.Length = 0 Then
                MyCode = "CX800"
                MyMsg = "事業種別が入力されていません。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(Jigyo_Shubetsu, "^[0-9]+$") = False Then
                MyCode = "CX802"
                MyMsg = "事業種別は半角数字で入力してください。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Jigyo_Shubetsu) <> 1 Then
                MyCode = "CX801"
                MyMsg = "事業種別は1文字固定です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            '-----------------------------------------------------------------------------
            'ここから任意項目
            '-----------------------------------------------------------------------------
            'v2020-04追加：数値1～10は半角数字と制限を掛けるが任意項目
            Gyomu_Item(1) = Root?.GetElementsByTagName("数値1").Item(0)?.InnerText & ""
            ' These optional numeric items follow the D-mode rules, with CX codes.
            If Gyomu_Item(1).Length > 0 Then
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(1), "^[0-9]+$") = False Then
                    MyCode = "CX902"
                    MyMsg = "数値１は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(1)) >= 16 + 1 Then
                    MyCode = "CX901"
                    MyMsg = "工事管理XMLの任意項目―数値1は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If

            Gyomu_Item(2) = Root?.GetElementsByTagName("数値2").Item(0)?.InnerText & ""
            If Gyomu_Item(2).Length > 0 Then
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(2), "^[0-9]+$") = False Then
                    MyCode = "CX912"
                    MyMsg = "数値２は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(2)) >= 16 + 1 Then
                    MyCode = "CX911"
                    MyMsg = "工事管理XMLの任意項目―数値2は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If

            Gyomu_Item(3) = Root?.GetElementsByTagName("数値3").Item(0)?.InnerText & ""
            If Gyomu_Item(3).Length > 0 Then
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(3), "^[0-9]+$") = False Then
                    MyCode = "CX922"
                    MyMsg = "数値３は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(3)) >= 16 + 1 Then
                    MyCode = "CX921"
                    MyMsg = "工事管理XMLの任意項目―数値3は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If

            Gyomu_Item(4) = Root?.GetElementsByTagName("数値4").Item(0)?.InnerText & ""
            If Gyomu_Item(4).Length > 0 Then
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(4), "^[0-9]+$") = False Then
                    MyCode = "CX932"
                    MyMsg = "数値４は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(4)) >= 16 + 1 Then
                    MyCode = "CX931"
                    MyMsg = "工事管理XMLの任意項目―数値4は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If

            Gyomu_Item(5) = Root?.GetElementsByTagName("数値5").Item(0)?.InnerText & ""
            If Gyomu_Item(5).Length > 0 Then
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(5), "^[0-9]+$") = False Then
                    MyCode = "CX942"
                    MyMsg = "数値５は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(5)) >= 16 + 1 Then
                    MyCode = "CX941"
                    MyMsg = "工事管理XMLの任意項目―数値5は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If

            Gyomu_Item(6) = Root?.GetElementsByTagName("数値6").Item(0)?.InnerText & ""
            If Gyomu_Item(6).Length > 0 Then
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(6), "^[0-9]+$") = False Then
                    MyCode = "CX952"
                    MyMsg = "数値６は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(6)) >= 16 + 1 Then
                    MyCode = "CX951"
                    MyMsg = "工事管理XMLの任意項目―数値6は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If

            Gyomu_Item(7) = Root?.GetElementsByTagName("数値7").Item(0)?.InnerText & ""
            If Gyomu_Item(7).Length > 0 Then
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(7), "^[0-9]+$") = False Then
                    MyCode = "CX962"
                    MyMsg = "数値７は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(7)) >= 16 + 1 Then
                    MyCode = "CX961"
                    MyMsg = "工事管理XMLの任意項目―数値7は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If

            Gyomu_Item(8) = Root?.GetElementsByTagName("数値8").Item(0)?.InnerText & ""
            If Gyomu_Item(8).Length > 0 Then
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(8), "^[0-9]+$") = False Then
                    MyCode = "CX972"
                    MyMsg = "数値８は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(8)) >= 16 + 1 Then
                    MyCode = "CX971"
                    MyMsg = "工事管理XMLの任意項目―数値8は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If

            Gyomu_Item(9) = Root?.GetElementsByTagName("数値9").Item(0)?.InnerText & ""
            If Gyomu_Item(9).Length > 0 Then
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(9), "^[0-9]+$") = False Then
                    MyCode = "CX982"
                    MyMsg = "数値９は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(9)) >= 16 + 1 Then
                    MyCode = "CX981"
                    MyMsg = "工事管理XMLの任意項目―数値9は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If

            ' 数値10 closes the numeric items with CX992 and CX991.
            Gyomu_Item(10) = Root?.GetElementsByTagName("数値10").Item(0)?.InnerText & ""
            If Gyomu_Item(10).Length > 0 Then
                If System.Text.RegularExpressions.Regex.IsMatch(Gyomu_Item(10), "^[0-9]+$") = False Then
                    MyCode = "CX992"
                    MyMsg = "数値10は半角数字で入力してください。"
                    DrawDataGridView(MyCode, MyMsg)
                ElseIf LenB(Gyomu_Item(10)) >= 16 + 1 Then
                    MyCode = "CX991"
                    MyMsg = "工事管理XMLの任意項目―数値10は16文字以内です。"
                    DrawDataGridView(MyCode, MyMsg)
                End If
            End If

            'v2020-04追加：文字列1～10は半角と全角制限を掛けるが任意項目
            '20201111追加:全半角制限外し
            Gyomu_Strings(1) = Root?.GetElementsByTagName("文字列A").Item(0)?.InnerText & ""
            ' These optional string items follow the D-mode rules, with CX codes.
            If CheckKinsoku(Gyomu_Strings(1)) = False Then
                MyCode = "CXA02"
                MyMsg = "文字列Ａに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(1)) >= 255 Then
                MyCode = "CXA01"
                MyMsg = "工事理XMLの任意項目―文字列Aは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            Gyomu_Strings(2) = Root?.GetElementsByTagName("文字列B").Item(0)?.InnerText & ""
            If CheckKinsoku(Gyomu_Strings(2)) = False Then
                MyCode = "CXA12"
                MyMsg = "文字列Ｂに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(2)) >= 255 Then
                MyCode = "CXA11"
                MyMsg = "工事理XMLの任意項目―文字列Bは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            Gyomu_Strings(3) = Root?.GetElementsByTagName("文字列C").Item(0)?.InnerText & ""
            If CheckKinsoku(Gyomu_Strings(3)) = False Then
                MyCode = "CXA22"
                MyMsg = "文字列Ｃに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(3)) >= 255 Then
                MyCode = "CXA21"
                MyMsg = "工事理XMLの任意項目―文字列Cは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            Gyomu_Strings(4) = Root?.GetElementsByTagName("文字列D").Item(0)?.InnerText & ""
            If CheckKinsoku(Gyomu_Strings(4)) = False Then
                MyCode = "CXA32"
                MyMsg = "文字列Ｄに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(4)) >= 255 Then
                MyCode = "CXA31"
                MyMsg = "工事理XMLの任意項目―文字列Dは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            Gyomu_Strings(5) = Root?.GetElementsByTagName("文字列E").Item(0)?.InnerText & ""
            If CheckKinsoku(Gyomu_Strings(5)) = False Then
                MyCode = "CXA42"
                MyMsg = "文字列Ｅに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(5)) >= 255 Then
                MyCode = "CXA41"
                MyMsg = "工事理XMLの任意項目―文字列Eは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            Gyomu_Strings(6) = Root?.GetElementsByTagName("文字列F").Item(0)?.InnerText & ""
            If CheckKinsoku(Gyomu_Strings(6)) = False Then
                MyCode = "CXA52"
                MyMsg = "文字列Ｆに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(6)) >= 255 Then
                MyCode = "CXA51"
                MyMsg = "工事理XMLの任意項目―文字列Fは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            Gyomu_Strings(7) = Root?.GetElementsByTagName("文字列G").Item(0)?.InnerText & ""
            If CheckKinsoku(Gyomu_Strings(7)) = False Then
                MyCode = "CXA62"
                MyMsg = "文字列Ｇに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(7)) >= 255 Then
                MyCode = "CXA61"
                MyMsg = "工事理XMLの任意項目―文字列Gは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            Gyomu_Strings(8) = Root?.GetElementsByTagName("文字列H").Item(0)?.InnerText & ""
            If CheckKinsoku(Gyomu_Strings(8)) = False Then
                MyCode = "CXA72"
                MyMsg = "文字列Ｈに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(8)) >= 255 Then
                MyCode = "CXA71"
                MyMsg = "工事理XMLの任意項目―文字列Hは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            Gyomu_Strings(9) = Root?.GetElementsByTagName("文字列I").Item(0)?.InnerText & ""
            If CheckKinsoku(Gyomu_Strings(9)) = False Then
                MyCode = "CXA82"
                MyMsg = "文字列Ｉに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(9)) >= 255 Then
                MyCode = "CXA81"
                MyMsg = "工事理XMLの任意項目―文字列Iは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

            ' 文字列J takes CXA92 and CXA91, the last of the lettered string codes.
            Gyomu_Strings(10) = Root?.GetElementsByTagName("文字列J").Item(0)?.InnerText & ""
            If CheckKinsoku(Gyomu_Strings(10)) = False Then
                MyCode = "CXA92"
                MyMsg = "文字列Ｊに禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
            ElseIf LenB(Gyomu_Strings(10)) >= 255 Then
                MyCode = "CXA91"
                MyMsg = "工事理XMLの任意項目―文字列Jは254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If


            '予備
            Gyomu_Yobi = Root?.GetElementsByTagName("予備").Item(0)?.InnerText & ""
            ' The C-mode spare field is the last test in the method. Like the D-mode spare field,
            ' it is optional.
            If CheckKinsoku(Gyomu_Yobi) = False Then
                MyCode = "CXB02"
                MyMsg = "予備に禁止文字が含まれています。"
                DrawDataGridView(MyCode, MyMsg)
                ' Exit Sub returns at once. Nothing follows the C block, so leaving here skips no
                ' further test.
                Exit Sub
            ElseIf LenB(Gyomu_Yobi) >= 255 Then
                MyCode = "CXB01"
                MyMsg = "工事理XMLの任意項目―予備は254文字以内です。"
                DrawDataGridView(MyCode, MyMsg)
            End If

        End If


    End Sub

    'データチェックの結果表示
    Private Sub DrawDataGridView(ByVal MyCode As String, ByVal MyMsg As String)
        ' The counter is incremented before the row is written, so the new row's index is ErrCnt -
        ' 1.
        ErrCnt += 1
        With DataGridView1
            ' ErrCnt drives RowCount, so ErrCnt must always equal the number of grid rows. Each
            ' call grows the grid by exactly one row and fills that last row, at index ErrCnt - 1.
            .RowCount = ErrCnt                        ' 行数
            ' Column indexes 0 and 1 match the ColumnCount of 2 set in SetDataGridView. A message
            ' longer than column 1 wraps through the default cell style set there.
            .Item(0, ErrCnt - 1).Value = MyCode
            .Item(1, ErrCnt - 1).Value = MyMsg
        End With
    End Sub

    ''' <summary>
    ''' The designer turns ControlBox off, so the title bar has no close box. This button is the
    ''' on-screen way out.
    ''' </summary>
    Private Sub cmdEnd_Click(sender As Object, e As EventArgs) Handles cmdEnd.Click
        '閉じる
        Me.Close()
    End Sub

    ''' <summary>
    ''' Export happens only after confirmation. OutputExcel_DataCheck receives a reference to the
    ''' grid control itself, not a copy of its rows.
    ''' </summary>
    Private Sub cmdExcel_Click(sender As Object, e As EventArgs) Handles cmdExcel.Click
        ' ret holds the button the user pressed. Any answer other than Yes leaves the method
        ' without output.
        Dim ret As DialogResult

        ' Nothing is exported unless the user answers Yes. The grid itself is passed on, so the
        ' export follows the row order shown on screen.
        ret = MessageBox.Show("データチェック結果を出力しますか？(Microsoft EXCELが必要です)", _
                                "結果の出力", _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Exclamation)
        If ret = DialogResult.Yes Then
            OutputExcel_DataCheck(DataGridView1)
        End If
    End Sub

End Class
