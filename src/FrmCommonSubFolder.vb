''' <summary>
''' Lists one subfolder in a grid and lets the user add, open and delete its entries; the derived
''' form picks the subfolder through GetSubFolder. On load the grid gets its five columns and is
''' then filled with the folder's files followed by its subfolders. Dropped files and folders, and
''' files picked through the add button, are first added as a grid row by SetFile and then copied
''' into the subfolder. A failed copy removes that last row again, so the two steps must stay in
''' this order. The button columns open an entry through the shell or delete it from disk and from
''' the grid.
''' </summary>
Public MustInherit Class FrmCommonSubFolder


#Region "各々の画面タイトル・ヘッダーテキストや表示フォルダ"

    Protected MustOverride Function GetWindowTitle() As String
    Protected MustOverride Function GetColHeaderText() As String
    ''' <summary>
    ''' The returned value goes to GetFolderPath wherever a path is built, so every listing, copy,
    ''' open and delete works inside this one folder.
    ''' </summary>
    Protected MustOverride Function GetSubFolder() As SubFolder

#End Region

#Region "起動・状態変化"
    ''' <summary>
    ''' Grid design must run before SetData, because SetFile writes to columns 2 to 4, and those
    ''' exist only after DesignDataGridView has set ColumnCount to 5.
    ''' </summary>
    Private Sub FrmCommonSubFolder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = GetWindowTitle()
        Me.FormBorderStyle = FormBorderStyle.Fixed3D
        Me.AllowDrop = True
        '初期設定
        '   ・グリッドデザイン
        DesignDataGridView()
        '   ・データセット
        SetData()

    End Sub

    Private Sub FrmCommonSubFolder_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize

    End Sub

    Private Sub FrmCommonSubFolder_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged


    End Sub
#End Region

#Region "初期処理"
    ''' <summary>
    ''' DataGridにフォルダからセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetData()

        With DataGridView1

            ' When the subfolder does not exist the grid simply stays empty; the folder is created
            ' later by CopyFile or CopyFolder on the first added entry.
            If System.IO.Directory.Exists(GetFolderPath(GetSubFolder())) Then
                Dim strFile As String

                'ファイルの部分
                For Each strFile In System.IO.Directory.GetFiles(GetFolderPath(GetSubFolder()))
                    ' Files are added before folders, so every folder row comes after all file
                    ' rows, each group in the order the directory call returns it.
                    SetFile(strFile)
                Next

                'フォルダの部分
                For Each strFile In System.IO.Directory.GetDirectories(GetFolderPath(GetSubFolder()))
                    SetFile(strFile, "Folder")
                Next

            End If

        End With

    End Sub

    ''' <summary>
    ''' グリッドのデザイン
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DesignDataGridView()

        Dim bcCol1 As New DataGridViewButtonColumn '表示ボタン
        Dim bcCol2 As New DataGridViewButtonColumn '削除ボタン
        Dim iCnt As Integer

        With DataGridView1

            .Visible = False
            .AutoSize = False

            '表示ボタン
            bcCol1.Name = "表示"                    '列の名前
            bcCol1.UseColumnTextForButtonValue = True '表示テキストを標準にする
            bcCol1.Text = "表示"
            .Columns.Add(bcCol1)

            '削除ボタン
            bcCol2.Name = "削除"                    '列の名前
            bcCol2.UseColumnTextForButtonValue = True '表示テキストを標準にする
            bcCol2.Text = "削除"
            .Columns.Add(bcCol2)

            ' The two button columns already hold indexes 0 and 1, so raising ColumnCount to 5
            ' appends three text columns: 2 for the name, 3 for the hidden source path and 4 for
            ' the size, which SetFile fills.
            .ColumnCount = 5
            .Height = Me.Height - 100
            .RowHeadersVisible = False                  'ヘッダーは表示しない
            .Columns(0).Width = 50                      '表示ボタン
            .Columns(1).Width = 50                      '削除ボタン

            '2008.3.10 マウスをドラッグすると行の幅が変わってしまう対策
            .AllowUserToResizeRows = False '行の高さはユーザーが変更できないようにする

            .RowHeadersVisible = False '行ヘッダーを表示しない
            ' Besides hiding the star row, this keeps RowCount - 1 pointing at the last real row,
            ' which SetFile and the copy error handlers rely on.
            .AllowUserToAddRows = False '追加可能な行(*印)を表示しない

            ' These widths replace the 50 set above for the two button columns.
            .Columns(0).Width = 40
            .Columns(1).Width = 40
            .Columns(2).Width = 300
            .Columns(3).Width = 400
            .Columns(4).Width = 80

            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns(0).HeaderCell.Style.Font = New Font("MS ゴシック", 8)

            .Columns(0).HeaderText = "表示"
            .Columns(1).HeaderText = "削除"
            .Columns(2).HeaderText = GetColHeaderText()
            .Columns(2).ReadOnly = True
            .Columns(3).HeaderText = "ファイル元パス"
            .Columns(3).Visible = False
            .Columns(4).HeaderText = "サイズ"
            .Columns(4).ReadOnly = True

            '中央寄せに
            For iCnt = 1 To .Columns.Count - 1
                'ヘッダーセンタリング
                .Columns(iCnt).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Next

            .Visible = True
            .AllowDrop = True

        End With

    End Sub

    ''' <summary>
    ''' Dataグリッド表示行追加
    ''' </summary>
    ''' <param name="MyFullPath"></param>
    ''' <remarks></remarks>
    Private Sub SetFile(ByVal MyFullPath As String, Optional ByVal FolderFlg As String = "")

        ' FolderFlg is only compared with the empty string, so any other value, such as "Folder",
        ' makes the row a folder row.
        Dim iRow As Integer

        With DataGridView1

            '行追加
            .Rows().Add(1)

            ' The row just added is the last one, because the placeholder row for new entries is
            ' switched off in DesignDataGridView.
            iRow = .RowCount - 1

            ' Column 3 gets the containing directory for a file but the full path for a folder;
            ' nothing in this class reads it back.
            If FolderFlg = "" Then
                'ファイルの場合

                'ファイル名
                .Item(2, iRow).Value = System.IO.Path.GetFileName(MyFullPath)

                'ファイルサイズ
                Dim fInfo As New System.IO.FileInfo(MyFullPath)
                ' Only file rows get a size, formatted by ChangeFileSize; folder rows leave column
                ' 4 empty.
                Dim strFileSize = ChangeFileSize(fInfo.Length)

                '元パス
                .Item(3, iRow).Value = System.IO.Path.GetDirectoryName(MyFullPath)

                'サイズ
                .Item(4, iRow).Value = strFileSize

            Else
                'フォルダの場合

                'フォルダ名
                .Item(2, iRow).Value = System.IO.Path.GetFileName(MyFullPath)

                '元パス　非表示
                .Item(3, iRow).Value = MyFullPath

            End If

        End With

    End Sub

#End Region


#Region "マウスドロップイベント"
    ''' <summary>
    ''' ドロップ処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DataGridView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragDrop

        Dim i As Integer

        ' DragEnter refuses any drop that holds a path which is neither a file nor a folder, so
        ' each entry here named an existing file or folder when the drag entered.
        Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

        'カーソルを待機状態にする
        Cursor.Current = Cursors.WaitCursor

        For i = 0 To files.Length - 1

            ' Entries for which IsExistFile_Common returns True are skipped entirely, adding
            ' neither a row nor a copy.
            If Not IsExistFile_Common(files(i), GetSubFolder()) Then

                'フォルダか判断
                If System.IO.Directory.Exists(files(i)) = False Then

                    'ファイル
                    'リストビューに追加
                    SetFile(files(i))
                    'Dataフォルダへコピーする
                    CopyFile(files(i))
                Else

                    'フォルダ
                    'リストビューに追加
                    SetFile(files(i), "Folder")
                    'Dataフォルダへコピーする
                    CopyFolder(files(i))

                End If
            End If
        Next

        'カーソルをもとに戻す
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' DragEnterイベントハンドラ
    ''' MyColumn1にドラッグされてきたとき、
    ''' ドラッグされてきたものがファイルかフォルダであればDropを許可する
    ''' </summary>
    ''' <param name="sender">イベントを発生させたコントロール</param>
    ''' <param name="e">イベントのデータ</param>
    Private Sub DataGridView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragEnter

        'ドラッグされているデータがFileDrop形式か調べる
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            'ドラッグされたすべてのファイル名を取得する
            Dim fileNames As String() = _
                CType(e.Data.GetData(DataFormats.FileDrop), String())
            'ファイル・フォルダ以外であればDropされないようにする
            Dim i As Integer
            For i = 0 To fileNames.Length - 1
                If System.IO.File.Exists(fileNames(i)) = False AndAlso System.IO.Directory.Exists(fileNames(i)) = False Then
                    ' Leaving e.Effect unset refuses the drop when any path is neither an existing
                    ' file nor an existing folder; DragOver keeps that refusal.
                    Exit Sub
                End If
            Next i
            'ファイル・フォルダのときはCopyとする
            e.Effect = DragDropEffects.Copy
        End If

    End Sub

    ''' <summary>
    ''' DragOverイベントハンドラ
    ''' MyColumn1にドラッグされている間
    ''' </summary>
    ''' <param name="sender">イベントを発生させたコントロール</param>
    ''' <param name="e">イベントのデータ</param>
    Private Sub DataGridView1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragOver
        '許可されている効果を調べる
        If e.Effect <> DragDropEffects.None AndAlso (e.AllowedEffect And DragDropEffects.Copy) = DragDropEffects.Copy Then
            'Copyが許可されていれば、Copyとする
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' ファイルコピー処理
    ''' </summary>
    ''' <param name="srcFilePath"></param>
    ''' <remarks></remarks>
    Private Sub CopyFile(ByVal srcFilePath As String)

        ' The destination is the subfolder plus the source's bare name, e.g. a dropped
        ' C:\tmp\a.txt becomes <subfolder>\a.txt.
        Dim strFullPath As String = GetFolderPath(GetSubFolder()) + "\" + (New System.IO.FileInfo(srcFilePath).Name)

        Dim destFolderInfo As System.IO.DirectoryInfo = System.IO.Directory.GetParent(strFullPath)

        ' When the source already is that destination, nothing is copied and the row added by
        ' SetFile stays.
        If srcFilePath <> strFullPath Then

            Try

                ' The parent of the destination is the subfolder itself, so the first added entry
                ' creates it.
                If destFolderInfo.Exists = False Then
                    System.IO.Directory.CreateDirectory(destFolderInfo.FullName)
                End If

                'ファイルのコピー
                System.IO.File.Copy(srcFilePath, strFullPath, False)

                'コピー先の属性を「読み取り専用」以外にする
                ChangeAttribute_ReadOnly_To_Normal(strFullPath)

            Catch ex As Exception
                'すでに同じ名前のファイルなどが存在する場合.
                MessageBox.Show("ファイルの登録に失敗しました。", "ファイルのコピー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                'SetFileで追加した行を取り消す
                DataGridView1.Rows.RemoveAt(DataGridView1.RowCount - 1)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' フォルダコピー処理
    ''' </summary>
    ''' <param name="srcFilePath"></param>
    ''' <remarks></remarks>
    Private Sub CopyFolder(ByVal srcFilePath As String)

        'コピー先フォルダのフルパスを取得
        Dim strFullPath As String = GetFolderPath(GetSubFolder()) + "\" + (New System.IO.DirectoryInfo(srcFilePath).Name)

        Dim destFolderInfo As System.IO.DirectoryInfo = System.IO.Directory.GetParent(strFullPath)

        If srcFilePath <> strFullPath Then

            ' Folders are copied through the COM Scripting runtime rather than System.IO, which
            ' has no single-call recursive directory copy.
            Dim fso As New Scripting.FileSystemObjectClass

            If destFolderInfo.Exists = False Then
                System.IO.Directory.CreateDirectory(destFolderInfo.FullName)
            End If

            'CopyFolder関数
            '第1引数 コピーするフォルダのパス
            '第2引数 コピー先のフォルダのパス
            '第3引数 コピー先に同じ名前のファイルがある場合、上書きするか（省略可）
            Try
                ' Overwrite is True, so unlike CopyFile an existing folder of the same name does
                ' not fail: the copy merges into it and replaces files of the same name.
                fso.CopyFolder(srcFilePath, strFullPath, True)
            Catch ex As Exception
                MessageBox.Show("フォルダの登録に失敗しました。", "フォルダのコピー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                'SetFileで追加した行を取り消す
                DataGridView1.Rows.RemoveAt(DataGridView1.RowCount - 1)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' セルクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DataGridView1_CellContentClick( _
     ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

        ' Only Win32Exception is caught; any other error raised while handling the click
        ' propagates to the caller.
        Try

            Dim gv = CType(sender, DataGridView)

            '削除ボタンがクリックされた時
            If gv.Columns(e.ColumnIndex).Name = "削除" Then
                'タイトル行は-1となる
                If e.RowIndex = -1 Then Exit Sub

                'メッセージを表示する
                If MessageBox.Show(DataGridView1.Item(2, e.RowIndex).Value & "を削除しますか？", "ファイルの削除", _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then

                    'ファイルの削除
                    RemoveFile(e.RowIndex)

                End If

                '表示ボタンがクリックされた時
            ElseIf gv.Columns(e.ColumnIndex).Name = "表示" Then
                'タイトル行は-1となる
                If e.RowIndex = -1 Then Exit Sub

                Dim _prs As New System.Diagnostics.Process()
                Dim fname As String = ""

                'ファイル名
                If System.IO.Directory.Exists(GetFolderPath(GetSubFolder())) Then
                    ' The path is rebuilt from the subfolder and the visible name in column 2, not
                    ' from hidden column 3.
                    fname = GetFolderPath(GetSubFolder()) + "\" & DataGridView1.Item(2, e.RowIndex).Value
                Else
                    Exit Sub
                End If

                'ShellEXcuteで開く
                '引数にフルパスを指定
                ' The "open" verb goes through ShellExecute, which Process uses by default on .NET
                ' Framework.
                SetOpenFile(_prs.StartInfo, fname)
                _prs.Start()

            End If

        Catch ex As ComponentModel.Win32Exception

            '関連付けられたアプリケーションがない場合
            MessageBox.Show("アプリケーションに関連付けられていませんので表示できません。", "ファイルの表示", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try

    End Sub

    ''' <summary>
    ''' 行消去
    ''' </summary>
    ''' <param name="NowRow"></param>
    ''' <remarks></remarks>
    Private Sub RemoveFile(ByVal NowRow As Integer)

        ' If the named entry still exists on disk, the row is removed only when DeleteFile returns
        ' True; if it is already gone, only the row is dropped; if the subfolder itself is
        ' missing, nothing changes.
        Dim strFullPath As String
        Dim dgTable As DataGridView

        dgTable = DataGridView1

        If System.IO.Directory.Exists(GetFolderPath(GetSubFolder())) Then

            'フルパスの取り出し
            strFullPath = GetFolderPath(GetSubFolder()) + "\" & dgTable(2, NowRow).Value

            If System.IO.File.Exists(strFullPath) Or System.IO.Directory.Exists(strFullPath) Then
                If DeleteFile(strFullPath) Then
                    dgTable.Rows.RemoveAt(NowRow)
                End If
            Else
                dgTable.Rows.RemoveAt(NowRow)
            End If

        End If

    End Sub
#End Region

#Region "F12:ボタンを使用した場合の追加設定"
    Private Sub cmdFileAdd_Click(sender As Object, e As EventArgs) Handles cmdFileAdd.Click

        Dim strFileName As String

        ' The dialog only picks files, so folders can be added only by drag and drop.
        With OpenFileDialog1

            .Title = "追加ファイルの選択"
            .CheckFileExists = True     'ファイルが存在しないとき警告メッセージ表示
            .RestoreDirectory = False   'ファイルを開く前のフォルダを復元しない
            .FileName = ""              'フォーカスがあったときのファイル名
            .Multiselect = True         '複数選択可

        End With

        'OK
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then

            'ファイル
            For Each strFileName In OpenFileDialog1.FileNames

                ' Files already registered, as judged by IsExistFile_Common, are skipped here just
                ' as in DragDrop.
                If Not IsExistFile_Common(strFileName, GetSubFolder()) Then

                    'リストビューに追加
                    SetFile(strFileName)
                    'Dataフォルダへコピーする
                    CopyFile(strFileName)

                End If
            Next

        End If

    End Sub

#End Region

End Class
