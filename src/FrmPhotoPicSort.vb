' Lets the user reorder photo records by dragging rows in a grid, then commits the new order. On
' load the columns are built by hand and bound to a copy of Module1.dTable_Photo sorted by Num, so
' drags change only that copy until the fix button passes it to RenameFileName_Photo and stores it
' in Module1.dTable_Photo. A drag starts in MouseDown and MouseMove, which record the source row
' in fromIndex. DragOver and DecideDropDestinationRowIndex track the target row and whether the
' marker goes above or below it, RowPostPaint draws that marker, and DragDrop moves the selected
' rows in the bound DataTable. The button column opens a row's photo file with its associated
' program.
Imports System.ComponentModel
Imports System.IO



Public Class FrmPhotoPicSort

    ''' <summary>
    ''' Grid row under the mouse at MouseDown; DragDrop then reuses it as the row being moved in
    ''' each pass, so after a drop it holds the last moved index.
    ''' </summary>
    Private fromIndex As Integer
    ''' <summary>
    ''' Insertion index in the bound table for the current drop, lowered by one for each extra row
    ''' when moving down.
    ''' </summary>
    Private dragIndex As Integer
    ''' <summary>
    ''' Square of the system drag size centred on the press point; a drag starts only once the mouse
    ''' leaves it, and Rectangle.Empty means the press was not on a row.
    ''' </summary>
    Private dragRect As Rectangle


    Private Sub FrmPhotoPicSort_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The columns are designed, with AutoGenerateColumns off, before the table is bound;
        ' bound first, Mono generates its own columns over the designed ones.
        'データグリッドの初期設定
        DesignDataGridView()

        'データ設定
        SetDataTable()

        '列幅の自動調整
        DataGridView1.AutoResizeColumns(System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells)

    End Sub

    ''' <summary>
    ''' Returns Cancel; the reordered copy bound to the grid is dropped and Module1.dTable_Photo is
    ''' not assigned here.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

        '保存せず元へもどす
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    '確定処理
    Private Sub cmdFix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFix.Click

        ' On OK the files are renamed from the grid's table first, then that same table replaces
        ' Module1.dTable_Photo and the dialog returns OK.
        If MessageBox.Show("並べ替え処理を実行します。", "並べ替え処理", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then

            '写真TBLのレコードを削除して書き込み
            RenameFileName_Photo(Me, DataGridView1.DataSource)

            '選択したTBLを更新
            Module1.dTable_Photo = DataGridView1.DataSource

            DialogResult = Windows.Forms.DialogResult.OK

            Me.Close()

        End If

    End Sub

    '再編集
    Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        ' Rebinds a fresh sorted copy, discarding every drag made since the last binding.
        SetDataTable()
    End Sub

    Private Sub cmdSortOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSortOrder.Click

        '項目毎の並べ替え
        Dim frm As New FrmPhotoPicSortOrder

        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Binds the shared table itself rather than a copy, so later drags in this form change
            ' Module1.dTable_Photo directly.
            DataGridView1.DataSource = Module1.dTable_Photo
        End If

    End Sub

    ''' <summary>
    ''' Select with a null filter returns every row ordered by Num, Clone on the table copies only
    ''' its schema, and ImportRow copies each row's values into that empty table, so reordering the
    ''' grid never moves rows of Module1.dTable_Photo.
    ''' </summary>
    Private Sub SetDataTable()

        Dim rc As Integer = 0
        Dim drArr() As DataRow

        '検索しフィルター掛けたデータをTBL化
        drArr = Module1.dTable_Photo.Select(Nothing, "Num ASC").Clone


        Dim dTable_Temp As DataTable = Module1.dTable_Photo.Clone

        For Each dr As DataRow In drArr

            '一時TBLへインポート
            dTable_Temp.ImportRow(dr)
            rc += 1

        Next

        'データソース
        DataGridView1.DataSource = dTable_Temp

    End Sub

    ''' <summary>
    ''' Column order matters: CellContentClick reads the file name from column index 2 and finds the
    ''' button column by its name "表示".
    ''' </summary>
    Private Sub DesignDataGridView()

        Dim i As Integer
        Dim col As DataGridViewColumn
        With DataGridView1
            ' データグリッドの初期設定
            .Visible = False
            'ボタンをドラッグ&ドロップへ変更
            .Columns.Clear()

            .RowHeadersVisible = False
            ' セル選択をしたときに清報がクリップボードへコピーされるときのモード
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText

            ' 列を追加（名称[0]）
            .Columns.Add("順番", "順番")
            .Columns(0).DataPropertyName = "Num"

            ' 列を追加（「表示」ボタン列[1]）
            Dim btn1 As New DataGridViewButtonColumn()
            btn1.Name = "表示"
            ' The button shows its Text on every row instead of a bound cell value.
            btn1.UseColumnTextForButtonValue = True
            btn1.Text = "表示"
            .Columns.Add(btn1)


            ' 列を追加（ファイル名[2]）
            .Columns.Add("写真ファイル名", "写真ファイル名")
            .Columns(2).DataPropertyName = "FileNameE"

            ' 列を追加（写真ファイル日本語名[3]）
            .Columns.Add("写真ファイル日本語名", "写真ファイル日本語名")
            .Columns(3).DataPropertyName = "FileNameJ"

            ' 列を追加（写真大分類[4]）
            .Columns.Add("写真大分類", "写真大分類")
            .Columns(4).DataPropertyName = "Daibunrui"

            ' 列を追加（写真区分[5]）
            .Columns.Add("写真区分", "写真区分")
            .Columns(5).DataPropertyName = "ShaKubun"

            ' 列を追加（工種[6]）
            .Columns.Add("工種", "工種")
            .Columns(6).DataPropertyName = "KoShu"

            ' 列を追加（種別[7]）
            .Columns.Add("種別", "種別")
            .Columns(7).DataPropertyName = "Shubetu"

            ' 列を追加（細別[8]）
            .Columns.Add("細別", "細別")
            .Columns(8).DataPropertyName = "Saibetu"

            '選択行の高さ変更不可
            .AllowUserToResizeRows = False

            ' 行の追加を禁止
            .AllowUserToAddRows = False

            '列の自動生成なし
            .AutoGenerateColumns = False

            ' ヘッダーセンタリング
            For i = 0 To .Columns.Count - 1
                .Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                ' Every column is read-only, so row moves are the only edits.
                .Columns(i).ReadOnly = True
            Next

            ' 行選択
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' 複数選択
            .MultiSelect = True

            ' 表示
            .Visible = True

            '行を移動できるようにする
            .AllowDrop = True

            ' ソート機能オフ
            For Each col In DataGridView1.Columns
                ' Sorting is off because DragDrop uses grid row indexes directly as indexes into
                ' the DataTable's Rows; a sorted view would make them differ.
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With

    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown


        'Ctrl + A 処理を抑止
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
            e.Handled = True
            DataGridView1.MultiSelect = False
        End If

    End Sub

    Private Sub DataGridView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyUp
        DataGridView1.MultiSelect = True
    End Sub

    ''' <summary>
    ''' Drop target last painted: whether a marker shows, its row, and whether it sits at the row's
    ''' bottom edge. DragOver compares new results with these to repaint only on change.
    ''' </summary>
    Private _DropDestinationIsValid As Boolean
    Private _DropDestinationRowIndex As Integer
    Private _DropDestinationIsNextRow As Boolean

    ''' <summary>
    ''' Scratch outputs filled ByRef by DecideDropDestinationRowIndex on each DragOver.
    ''' </summary>
    Private [from] As Integer
    Private [to] As Integer
    Private [next] As Boolean
    Private valid As Boolean

    Private Sub DataGridView1_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView1.DragDrop

        Dim i As Integer

        Dim point As Point
        '無効データはして
        _DropDestinationIsValid = False

        ' Event coordinates are screen-based, so they are converted to grid coordinates before the
        ' hit test.
        point = DataGridView1.PointToClient(New Point(e.X, e.Y))
        dragIndex = DataGridView1.HitTest(point.X, point.Y).RowIndex
        ' 最終行より下へのドロップは最終行へ
        If dragIndex < 0 Then
            dragIndex = DataGridView1.Rows.Count - 1
        End If

        'Ctrl + A の処理
        Dim selectedRowCountList(DataGridView1.SelectedRows.Count - 1) As Integer
        Dim j As Integer = 0
        For Each selectedRow As DataGridViewRow In DataGridView1.SelectedRows
            selectedRowCountList(j) = selectedRow.Index
            j += 1
        Next
        ' Sorted largest first; with no selection the array is empty and nothing moves.
        Array.Sort(selectedRowCountList)
        Array.Reverse(selectedRowCountList)

        For i = 0 To selectedRowCountList.Length - 1

            'ドラッグ元と先が異なる場合
            If dragIndex > fromIndex Then
                fromIndex = selectedRowCountList(i)
            ElseIf dragIndex < fromIndex Then
                fromIndex = selectedRowCountList(0)
            End If

            'ドラッグする行のデータ作成
            Dim dataSource() As Object = DataGridView1.DataSource.Rows(fromIndex).ItemArray
            Dim row As DataRow = DataGridView1.DataSource.NewRow()
            row.ItemArray = dataSource

            ' Moving down, each row after the first goes one place higher, as removing it from
            ' above the target shifts the target up. Example, rows 1 and 2 selected, drop on 4:
            ' row 2 goes to 4 giving 0,1,3,4,2,5, then row 1 is removed and inserted at 3, giving
            ' 0,3,4,1,2,5.
            If dragIndex > fromIndex And i > 0 Then
                dragIndex -= 1
            ElseIf dragIndex < fromIndex Then

            End If

            'ドラッグ元の空データ列を削除
            DataGridView1.DataSource.Rows.RemoveAt(fromIndex)

            'ドラッグ先にドラッグ作成した行を挿入
            DataGridView1.DataSource.Rows.InsertAt(row, dragIndex)

        Next

    End Sub

    Private Sub dataGridView1_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles DataGridView1.DragOver

        e.Effect = DragDropEffects.Move

        valid = Me.DecideDropDestinationRowIndex(DataGridView1, e, [from], [to], [next])

        ' Only a change of validity, row or edge invalidates rows, so RowPostPaint erases the old
        ' red line and draws the new one.
        Dim changed As Boolean = valid <> _DropDestinationIsValid
        If valid Then
            changed = changed Or [to] <> _DropDestinationRowIndex Or [next] <> _DropDestinationIsNextRow
        End If

        If changed Then

            If _DropDestinationIsValid Then

                DataGridView1.InvalidateRow(_DropDestinationRowIndex)

            End If

            If valid Then

                DataGridView1.InvalidateRow([to])

            End If

        End If

        _DropDestinationIsValid = valid
        _DropDestinationRowIndex = [to]
        _DropDestinationIsNextRow = [next]

    End Sub

    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown

        fromIndex = DataGridView1.HitTest(e.X, e.Y).RowIndex
        If fromIndex > -1 Then
            ' Example: with a 4 by 4 drag size, a press at (100, 50) gives a 4 by 4 rectangle
            ' starting at (98, 48).
            Dim dragSize As Size = SystemInformation.DragSize
            dragRect = New Rectangle(New Point(CInt(e.X - (dragSize.Width / 2)), CInt(e.Y - (dragSize.Height / 2))), _
                dragSize)
        Else
            dragRect = Rectangle.Empty
        End If
    End Sub

    Private Sub DataGridView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseMove
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            If dragRect <> Rectangle.Empty AndAlso Not dragRect.Contains(e.X, e.Y) Then

                ' Starts the modal drag with the pressed row as data; DragOver and DragDrop run
                ' until the button is released.
                DataGridView1.DoDragDrop(DataGridView1.Rows(fromIndex), DragDropEffects.Move)

            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws a 4-pixel red line across the visible columns, 2 pixels inside the target row's top
    ''' edge or, for the next-row case, its bottom edge; the right end moves left by the horizontal
    ''' scroll offset.
    ''' </summary>
    Private Sub DataGridView1_RowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint
        Dim grid As DataGridView = CType(sender, DataGridView)
        If _DropDestinationIsValid And e.RowIndex = _DropDestinationRowIndex Then

            Using pen As New Pen(Color.Red, 4.0!)
                Dim rowBoundsY As Integer = CInt(IIf(Not _DropDestinationIsNextRow, e.RowBounds.Y + 2, _
                e.RowBounds.Bottom - 2))
                Dim leftBoundsX As Integer = CInt(IIf(grid.RowHeadersVisible, grid.RowHeadersWidth, 0))
                Dim columnsWidth As Integer = leftBoundsX + grid.Columns.GetColumnsWidth(DataGridViewElementStates.Visible) - _
                grid.HorizontalScrollingOffset
                e.Graphics.DrawLine(pen, e.RowBounds.X, rowBoundsY, columnsWidth, rowBoundsY)

            End Using

        End If

    End Sub

    ''' <summary>
    ''' Returns whether a marker should show. It sits at the bottom of the target when the target
    ''' lies below the source and at the top otherwise, matching where DragDrop inserts: from 4 to 1
    ''' draws above row 1, from 1 to 4 below row 4.
    ''' </summary>
    Private Function DecideDropDestinationRowIndex(ByVal grid As DataGridView, ByVal e As DragEventArgs, ByRef [from] As Integer, ByRef _
    [to] As Integer, ByRef next_row As Boolean) As Boolean

        [from] = fromIndex

        ' Applies only while the grid shows a new-row placeholder; with adding rows off,
        ' NewRowIndex is -1.
        If grid.NewRowIndex <> -1 AndAlso grid.NewRowIndex = [from] Then

            [to] = 0
            next_row = False

            Return False

        Else

            Dim point As Point = grid.PointToClient(New Point(e.X, e.Y))
            ' Only Y of this point is used below, in the header test.
            point.X = 1

            Dim dropPoint As Point = DataGridView1.PointToClient(New Point(e.X, e.Y))
            Dim hitRowIndex As Object = DataGridView1.HitTest(dropPoint.X, dropPoint.Y).RowIndex
            [to] = CInt(hitRowIndex)

            ' -1 means the pointer is over the header or below the last row. Over the header, the
            ' grid scrolls up one row. Below the last row, it scrolls down and targets the
            ' last row.
            If [to] = -1 Then

                ' Within the header height plus one pixel counts as over the header.
                If CInt(IIf(grid.ColumnHeadersVisible, grid.ColumnHeadersHeight, 0)) + 1 > point.Y Then

                    'もし最初に表示している先頭行なら１つ上へスクロール
                    If DataGridView1.FirstDisplayedScrollingRowIndex > 0 Then
                        DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.FirstDisplayedScrollingRowIndex - 1
                    End If

                Else

                    ' Example: six rows, source 2, pointer below the last row: the view scrolls
                    ' down one row if it can, the target becomes 5, the line goes under row 5, and
                    ' the result is true.
                    If DataGridView1.FirstDisplayedScrollingRowIndex < grid.Rows.Count - 1 Then
                        DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.FirstDisplayedScrollingRowIndex + 1
                    End If
                    ' The last row, with the line at its bottom edge.
                    [to] = grid.Rows.Count - 1
                    next_row = [to] > [from]

                    Return [from] <> [to]

                End If

            End If

            next_row = [to] > [from]

            ' Hovering over the source row itself shows no marker.
            Return [from] <> [to]

        End If

    End Function

    Private Sub DataGridView1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DragLeave


    End Sub

    ''' <summary>
    ''' Opens the row's photo file: the path is the photo folder from M_Path plus the file name in
    ''' column 2, and nothing happens if that file does not exist.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, _
           ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
           Handles DataGridView1.CellContentClick

        With CType(sender, DataGridView)

            '押されたボタンにおける処理
            If e.RowIndex >= 0 AndAlso .Columns(e.ColumnIndex).Name = "表示" Then

                Dim myProcess As New Process()
                Dim MyPath As String = ""

                Try

                    'セルの値(パス)
                    MyPath = M_Path.GetDelPhotoFolderPath(M_Path.SubFolder.PHOTO_PIC) & "\" & DataGridView1.Item(2, e.RowIndex).Value

                    'パスがあるならファイルを開く
                    If File.Exists(MyPath) Then

                        ' myProcess のプロパティを設定
                        SetOpenFile(myProcess.StartInfo, MyPath)

                        ' myProcess の処理開始
                        myProcess.Start()
                        myProcess.Dispose()

                    End If

                Catch ex As System.ComponentModel.Win32Exception

                    'アプリケーションに関連付けられていない場合
                    '例外をキャッチしてエラーメッセージを表示する
                    MessageBox.Show("アプリケーションに関連付けられていませんので表示できません。", _
                        "ファイルの表示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End Try

            End If
        End With
    End Sub

End Class
