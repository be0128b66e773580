' Provides a base form that lists the files of one storage folder in a grid and lets the user add,
' open and delete them. Each subclass supplies the window title, the header of the name column and
' which SubFolder is used. On load the grid is built with two button columns and three text
' columns, then filled with one row per file found in the folder. Files come in by drag-and-drop
' or the add button; both paths skip files already present, append a row with SetFile first and
' then copy with CopyFile, which removes that last row again if the copy fails.
Imports System.ComponentModel
Imports WindowsApplication1.M_IndexXML
Imports WindowsApplication1.M_Path
Public MustInherit Class FrmCommonFolder

#Region "インターフェース"
    ''' <summary>
    ''' Subclasses define these three; GetSubFolder is called anew by the loading, copying, opening
    ''' and deleting code, so all of them resolve the same folder through GetFolderPath.
    ''' </summary>
    Protected MustOverride Function GetWindowTitle() As String
    Protected MustOverride Function GetColHeaderText() As String
    Protected MustOverride Function GetSubFolder() As SubFolder

#End Region


    Private Sub FrmCommonFolder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = GetWindowTitle()
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Fixed3D
        Me.AllowDrop = True
        ' The columns must exist before SetData runs, since SetFile writes into cells 2 to 4 of
        ' each new row.
        DesignDataGridView()
        SetData()
    End Sub

    Private Sub FrmCommonFolder_Resize(sender As Object, e As EventArgs) Handles Me.Resize

    End Sub
    Private Sub FrmCommonFolder_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
    End Sub

    Private Sub SetData()
        Dim SubFolder As SubFolder = GetSubFolder()
        With DataGridView1
            ' If the folder does not exist yet, the grid stays empty; CopyFile creates it when the
            ' first file is added.
            If System.IO.Directory.Exists(GetFolderPath(SubFolder)) Then
                Dim FileArray As String()
                FileArray = IO.Directory.GetFiles(GetFolderPath(SubFolder))
                Dim L_MyFileName As String
                For Each L_MyFileName In FileArray
                    SetFile(L_MyFileName)
                Next
            End If
        End With
    End Sub

    Private Sub DesignDataGridView()

        Dim DGV_Button1 As New DataGridViewButtonColumn
        Dim DGV_Button2 As New DataGridViewButtonColumn
        Dim i As Integer

        With DataGridView1

            .Visible = False
            .AutoSize = False

            ' The Name, not the header text, is what CellContentClick compares to tell the two
            ' button columns apart.
            DGV_Button1.Name = "表示"

            DGV_Button1.UseColumnTextForButtonValue = True
            DGV_Button1.Text = "表示"
            .Columns.Add(DGV_Button1)

            DGV_Button2.Name = "削除"

            DGV_Button2.UseColumnTextForButtonValue = True
            DGV_Button2.Text = "削除"
            .Columns.Add(DGV_Button2)


            ' Raising ColumnCount to 5 after the two button columns appends three text columns at
            ' indexes 2 to 4: file name, hidden source directory and size.
            .ColumnCount = 5
            .Height = Me.Height - 100
            .RowHeadersVisible = False
            .Columns(0).Width = 50
            .Columns(1).Width = 50
            .AllowUserToResizeRows = False
            .RowHeadersVisible = False

            .AllowUserToAddRows = False
            ' These widths override the 50s set just above, so both button columns end up 40 wide.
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

            ' Starts at 1 because the header of column 0 was aligned and given its font separately
            ' above.
            For i = 1 To .Columns.Count - 1
                .Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Next i

            .Visible = True
            .AllowDrop = True
        End With

    End Sub

    Private Sub SetFile(ByVal MyFullPath As String)
        DataGridView1.Rows.Add(1)

        ' With AllowUserToAddRows off there is no placeholder row, so RowCount - 1 is the row just
        ' added; for example 3 rows before Add gives 4 rows and r = 3. CopyFile relies on this
        ' same last index to undo the row.
        Dim r As Integer = DataGridView1.RowCount - 1

        '各カラムに値を設定する
        DataGridView1(2, r).Value = System.IO.Path.GetFileName(MyFullPath)
        ' For rows loaded from the folder this is the folder itself; for newly added files it is
        ' the directory they came from.
        DataGridView1(3, r).Value = System.IO.Path.GetDirectoryName(MyFullPath)

        '256ギガ時にｳｨﾝﾄﾞｳが徐々に反応ないように 2016　3
        Dim myFileInfo As New System.IO.FileInfo(MyFullPath)
        Dim mystr As Object = ChangeFileSize(myFileInfo.Length)
        DataGridView1(4, r).Value = mystr

    End Sub

    Private Sub DataGridView1_DragDrop(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) _
    Handles DataGridView1.DragDrop

        '複数のファイルがドロップされた時に順次アップする
        Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())

        Dim f As String
        Dim SubFolder As SubFolder
        SubFolder = GetSubFolder()

        Cursor.Current = Cursors.WaitCursor

        ' Folders are passed over; a file that IsExistFile_Common reports as present is neither
        ' listed again nor copied, so the stored copy is not overwritten.
        For Each f In files
            If IsFolder_DragDrop(f) = True Then
            Else

                '自己運用の場合ここをなくさないと落とし穴的にデータが消えてしまう
                If IsExistFile_Common(f, SubFolder) = True Then
                Else '無ければ追加
                    ' SetFile must run before CopyFile, because a failed copy removes the last row
                    ' on the assumption that it is this one.
                    SetFile(f)
                    CopyFile(f)
                End If
            End If
        Next

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub DataGridView1_DragEnter(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) _
    Handles DataGridView1.DragEnter

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then

            Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
            Dim f As String

            'すべてのファイルのコピーができる場合はコピー
            For Each f In files
                ' One path that is not an existing file, such as a folder, ends the handler before
                ' Effect is set, so it stays None and the whole drop is refused.
                If System.IO.File.Exists(f) = False Then
                    Exit Sub
                End If
            Next

            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub DataGridView1_DragOver(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) _
    Handles DataGridView1.DragOver

        ' The drop handler copies, so a drop that DragEnter accepted stays a Copy and a refused
        ' one stays refused.
        If e.Effect <> DragDropEffects.None AndAlso (e.AllowedEffect And DragDropEffects.Copy) = DragDropEffects.Copy Then
            '操作をCopyにする
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub CopyFile(ByVal srcFilePath)
        Dim SubFolder As SubFolder = GetSubFolder()
        Dim destFolderpath As String = GetFolderPath(SubFolder)
        Dim destFilePath As String

        ' Only the file name is kept, so a file from any directory lands directly in the subfolder
        ' under the same name.
        destFilePath = destFolderpath & "\" & New System.IO.FileInfo(CStr(srcFilePath)).Name
        Dim destFolderInfo As System.IO.DirectoryInfo
        destFolderInfo = System.IO.Directory.GetParent(destFilePath)

        ' When the source already is the destination path, nothing is copied and the row added by
        ' SetFile stays.
        If (srcFilePath <> destFilePath) Then
            If destFolderInfo.Exists = False Then
                System.IO.Directory.CreateDirectory(destFolderInfo.FullName)
            End If
            Try
                ' Overwrite is true, so an existing file of the same name in the folder is
                ' replaced.
                System.IO.File.Copy(srcFilePath, destFilePath, True)
                Call ChangeAttribute_ReadOnly_To_Normal(destFilePath)
            Catch ex As Exception
                ' Any exception from the copy or the attribute change lands here and takes back
                ' the grid row.
                MessageBox.Show("ファイルの登録に失敗しました。", "ファイルのコピー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                'SetFileで追加した行を取り消す
                DataGridView1.Rows.RemoveAt(DataGridView1.RowCount - 1)
            End Try
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
    Handles DataGridView1.CellContentClick

        Dim SubFolder As SubFolder = GetSubFolder()
        Try
            Dim DataGridView As DataGridView = CType(sender, DataGridView)
            If DataGridView.Columns(e.ColumnIndex).Name = "削除" Then
                ' RowIndex -1 is the header row; clicks on it are ignored.
                If e.RowIndex = -1 Then
                    Exit Sub
                End If
                Dim result As DialogResult = MessageBox.Show(
                DataGridView1(2, e.RowIndex).Value & "を削除しますか？",
                "ファイルの削除",
                MessageBoxButtons.YesNo,
                MessageBoxIcon.Exclamation)

                If result = DialogResult.Yes Then
                    RemoveFile(e.RowIndex)
                End If

            ElseIf DataGridView.Columns(e.ColumnIndex).Name = "表示" Then
                If e.RowIndex = -1 Then
                    Exit Sub
                End If

                Dim myProcess As New System.Diagnostics.Process()
                Dim myprocessPath As String = ""

                If System.IO.Directory.Exists(GetFolderPath(SubFolder)) Then
                    ' The path is rebuilt from the stored folder and the name in column 2, not
                    ' from the hidden column 3, so the stored copy is opened; if the folder is
                    ' missing nothing opens.
                    myprocessPath = GetFolderPath(SubFolder) & "\" & DataGridView1(2, e.RowIndex).Value
                Else
                    Exit Sub
                End If


                SetOpenFile(myProcess.StartInfo, myprocessPath)
                myProcess.Start()
            End If
        Catch ex As Win32Exception
            MessageBox.Show(
            "アプリケーションに関連付けられていませんので表示できません。", "ファイルの表示",
            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' The row is removed only when the file is gone from the folder: either DeleteFile reported
    ''' success or the file was already absent. If the folder itself is missing, the row stays.
    ''' </summary>
    Private Sub RemoveFile(ByVal NowRow As Integer)
        Dim SubFolder As SubFolder = GetSubFolder()

        Dim L_MyFilePath As String

        With DataGridView1
            If System.IO.Directory.Exists(GetFolderPath(SubFolder)) Then
                L_MyFilePath = GetFolderPath(SubFolder) & "\" & .Item(2, NowRow).Value
                If System.IO.File.Exists(L_MyFilePath) Then
                    Dim retBoo As Boolean = DeleteFile(L_MyFilePath)
                    If retBoo = True Then
                        .Rows.RemoveAt(NowRow)
                    End If
                Else
                    .Rows.RemoveAt(NowRow)
                End If
            End If
        End With
    End Sub

    Private Sub cmdFileAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFileAdd.Click
        Dim SubFolder As SubFolder = GetSubFolder()
        With OpenFileDialog1
            'タイトル
            .Title = "追加ファイルの選択"
            '[ファイルが存在しない場合は警告メッセージを表示する]
            .CheckFileExists = True
            'ダイアログを閉じる時にカレントディレクトリを復元するか
            .RestoreDirectory = False
            '初期指定
            .FileName = ""
            '複数選択可能にする
            .Multiselect = True

            'ダイアログを表示
            If (OpenFileDialog1.ShowDialog() = DialogResult.OK) Then
                ' Same duplicate check and SetFile-then-CopyFile order as the drop handler;
                ' CheckFileExists ensures only existing files are returned.
                For Each MyFileName As String In OpenFileDialog1.FileNames
                    '自己運用の場合ここをなくさないと落とし穴的にデータが消えてしまう
                    If IsExistFile_Common(MyFileName, SubFolder) Then
                    Else '無ければ追加
                        SetFile(MyFileName)
                        'ファイルをコピーする
                        CopyFile(MyFileName)
                    End If
                Next
            End If
        End With
    End Sub


End Class
