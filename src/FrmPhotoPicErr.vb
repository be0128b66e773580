''' <summary>
''' Shows the rows of a photo or drawing list that are in an inconsistent state and lets the user
''' repair them before the list is saved. A caller fills DelFlag_Str ("Photo" or "Drawing"),
''' MyTableErr (the error rows) and MyTable_Ori (the full list) before showing the form, and Load
''' binds MyTableErr to the grid. The 参照 button on a row with a serial but no file name copies a
''' chosen file into the photo or drawing folder with the serial as a prefix, writes the names back
''' into MyTable_Ori and deletes the error row. Closing through cmdEnd is allowed only once the grid
''' is empty, and it then saves the XML for the current mode.
''' </summary>
Public Class FrmPhotoPicErr

    '前フォームを示す変数
    Public DelFlag_Str As String

    ''' <summary>
    ''' Error rows bound to the grid; each row carries Serial, FileNameJ, Sel and dsRow, the
    ''' position of its record in MyTable_Ori.
    ''' </summary>
    Public MyTableErr As DataTable

    ''' <summary>
    ''' The full table that repairs are written back into, indexed by each error row's dsRow.
    ''' </summary>
    Public MyTable_Ori As DataTable

    ''' <summary>
    ''' Clears the values a caller set for this showing so they don't carry into the next one.
    ''' </summary>
    Private Sub FrmPhotoPicErr_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        'グローバル変数の初期化
        DelFlag_Str = ""
        MyTableErr = Nothing
        MyTable_Ori = Nothing

    End Sub

    Private Sub FrmPhotoPicErr_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'データグリッドレイアウト設定
        Call DesignDataGridView()

        'データコピー
        If MyTableErr IsNot Nothing Then
            DataGridView1.DataSource = MyTableErr
        End If

    End Sub

    Sub DesignDataGridView()
        Dim I As Integer
        Dim ColSelect As New DataGridViewCheckBoxColumn()
        Dim ColButton As New DataGridViewButtonColumn()

        With DataGridView1

            ' Unbound first, so that the table bound at an earlier showing binds the new columns again.
            .DataSource = Nothing
            .Columns.Clear()

            ' Hidden while columns are rebuilt and shown again at the end of the layout.
            .Visible = False

            .RowHeadersVisible = False

            '選択されているセル範囲を切り取りまたはコピーするときのモード
            '指定されたモードの値に応じて、選択されているセル範囲に含まれるセル内のデータをコピーまたは切り取る
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText

            '選択(No1)
            ColSelect.Name = "Sel"
            ColSelect.HeaderText = "削除"
            .Columns.Add(ColSelect)
            ' Columns are added by hand and bound by DataPropertyName, so only these four show,
            ' whatever else the table holds.
            .Columns(0).DataPropertyName = "Sel"

            'シリアル番号(No2)
            .Columns.Add("シリアル番号", "シリアル番号")
            .Columns(1).DataPropertyName = "Serial"
            .Columns(1).ReadOnly = True

            '写真ファイル名（日本語）(No5)
            .Columns.Add("写真ファイル名", "写真ファイル名")
            .Columns(2).DataPropertyName = "FileNameJ"
            .Columns(2).ReadOnly = True

            '参照ボタン(No11)
            ColButton.Name = "参照"
            ' The button column has no DataPropertyName, so every row shows the fixed caption 参照.
            ColButton.UseColumnTextForButtonValue = True
            ColButton.Text = "参照"
            .Columns.Add(ColButton)

            '選択されている行の高さを調整できないようにする
            .AllowUserToResizeRows = False

            '行の追加を不可にする
            .AllowUserToAddRows = False

            '自動的に列を生成しない
            .AutoGenerateColumns = False

            ' Starts at 1, so the 削除 checkbox header keeps its default alignment and only columns
            ' 1 to 3 are centred.
            For I = 1 To .Columns.Count - 1
                .Columns(I).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Next

            .Columns(0).Width = 40
            .Columns(1).Width = 80  'No2
            .Columns(2).Width = 300  'No5
            .Columns(3).Width = 40  'No11

            .Visible = True
        End With
    End Sub

    Private Sub cmdEnd_Click(sender As Object, e As EventArgs) Handles cmdEnd.Click

        Dim CmdFlag As String

        ' The OK-only warning always leaves the form open, so saving and closing happen only when
        ' every error row has been repaired and removed from the grid.
        If DataGridView1.Rows.Count > 0 Then


            If MessageBox.Show("不整合な状態のデータがあります。修正を実施してください。", "ファイルの削除", MessageBoxButtons.OK, MessageBoxIcon.Warning) = DialogResult.OK Then
                Exit Sub
            Else

            End If

        End If

        CmdFlag = DelFlag_Str

        Select Case CmdFlag
            Case "Photo"

                FrmPhotoPIC.MakeXML_D_Photo_Save()

                ' In copy mode with photo view on, the photo XML is also copied next to the real
                ' photo folder, overwriting any older copy.
                If IS_MODE_COPY Then
                    If IS_MODE_PHOTO_VIEW Then
                        Call System.IO.File.Copy(GetPhotoXMLPath(),
                                             GetRealFolderPath(SubFolder.PHOTO) & "\" & _
                                             New System.IO.FileInfo(GetPhotoXMLPath).Name,
                                             True)
                    End If
                End If

            Case "Drawing"

                SaveForm2.MakeXML_D_Drawing()
        End Select

        ' Any DelFlag_Str other than "Photo" or "Drawing" saves nothing but still closes the form.
        Me.Close()

    End Sub

    Private Sub cmdDel_Click(sender As Object, e As EventArgs) Handles cmdDel.Click

        Dim I As Integer
        Dim SelectFlag As Boolean

        SelectFlag = False
        ' Stops at the first checked 削除 cell; one checked row is enough to open the delete dialog.
        For I = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Item(0, I).Value = True Then
                SelectFlag = True
                Exit For
            End If
        Next

        If Not SelectFlag Then
            If MessageBox.Show("一つ以上のデータを選択してください。", "ファイルの削除", MessageBoxButtons.OK, MessageBoxIcon.Warning) = DialogResult.OK Then
                Exit Sub
            End If
        End If

        ' The dialog is modal and disposed straight after it returns.
        Dim FormErr As New FrmPhotoPicErrDlg
        FormErr.ShowDialog()
        FormErr.Dispose()

    End Sub

    Private Sub cmdSelAll_Click(sender As Object, e As EventArgs) Handles cmdSelAll.Click

        Dim I As Integer

        For I = 0 To DataGridView1.RowCount - 1
            DataGridView1.Item(0, I).Value = True
        Next

    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

        Dim dg As DataGridView = CType(sender, DataGridView)

        Dim FileNameNew As String
        Dim FileNameBase As String

        Dim CurrentRow As Integer

        Dim drCurrent As DataRow
        Dim drErr As DataRow

        FileNameNew = ""
        FileNameBase = ""

        If dg.Columns(e.ColumnIndex).Name = "参照" Then
            If e.RowIndex = -1 Then
                Exit Sub
            End If

            ' The row is taken from the current cell rather than from e.RowIndex.
            CurrentRow = DataGridView1.CurrentCell.RowIndex
            ' The grid row's own record, which a sort or a removed row would put at another index
            ' of the table.
            drErr = CType(DataGridView1.Rows(CurrentRow).DataBoundItem, DataRowView).Row

            ' Only a row with no file name and a non-empty serial can be repaired; the others stay
            ' in the grid and keep blocking cmdEnd.
            If drErr("FileNameJ") = "" Then           '何も登録されていないものに対して
                If drErr("Serial") = "" Then          'シリアル不整で何も登録されていないもの
                    Exit Sub                                                'とりあえずなにもしない
                Else

                    With OpenFileDialog1
                        .Title = "参照ファイルの選択"
                        .InitialDirectory = GetDefaultFolder()
                        .CheckFileExists = True
                        .RestoreDirectory = False
                        .FileName = ""
                    End With

                    Select Case OpenFileDialog1.ShowDialog()
                        Case DialogResult.OK
                            FileNameBase = OpenFileDialog1.FileName
                        Case DialogResult.Cancel
                            Exit Sub
                    End Select

                    Select Case DelFlag_Str
                        Case "Photo"
                            ' E.g. Serial "A01" and a picked file "C:\x\pic.jpg" give "<photo pic
                            ' folder>\A01pic.jpg".
                            FileNameNew = GetDelPhotoFolderPath(SubFolder.PHOTO_PIC) & "\" & _
                                drErr("Serial") & System.IO.Path.GetFileName(OpenFileDialog1.FileName)        '先頭にシリアルを付与して登録

                            ' Picking the file that is already at the target path copies nothing,
                            ' but the names are still written back and the row is removed below.
                            If FileNameBase = FileNameNew Then
                                '同じファイルだったら、なにもしない
                            Else
                                ' If the chosen name is already stored, the routine ends here, so
                                ' the error row stays and MyTable_Ori is left unchanged.
                                If IsExistFile_Common(FileNameBase, SubFolder.PHOTO_PIC) Then       'すでに指定したファイル名が保存されていたらなにもしない
                                    Exit Sub
                                Else
                                    System.IO.File.Copy(FileNameBase, FileNameNew, True)               'メニューにあるファイルを登録
                                    Call ChangeAttribute_ReadOnly_To_Normal(FileNameNew)
                                End If
                            End If

                        Case "Drawing"
                            FileNameNew = GetFolderPath(SubFolder.DRAWING) & "\" &
                                drErr("Serial") & System.IO.Path.GetFileName(OpenFileDialog1.FileName)        '先頭にシリアルを付与して登録

                            If FileNameBase = FileNameNew Then
                                '同じファイルだったら、なにもしない
                            Else
                                If IsExistFile_Common(FileNameBase, SubFolder.DRAWING) Then       'すでに指定したファイル名が保存されていたらなにもしない
                                    Exit Sub
                                Else
                                    ' Raster images are refused as drawings; the OK-only warning
                                    ' ends the routine without copying or updating.
                                    If IsRasterFile(FileNameBase) Then
                                        If MessageBox.Show("選択したファイルは" & "図面ファイルではありません。", "参照", MessageBoxButtons.OK, MessageBoxIcon.Warning) = DialogResult.OK Then
                                            Exit Sub        'ラスタファイルは登録できない
                                        End If
                                    Else
                                        If FileNameBase = FileNameNew Then
                                            '同じファイルだったら、なにもしない
                                        Else
                                            System.IO.File.Copy(FileNameBase, FileNameNew, True)               'メニューにあるファイルを登録
                                            Call ChangeAttribute_ReadOnly_To_Normal(FileNameNew)
                                        End If

                                    End If
                                End If
                            End If

                        Case Else
                            FileNameNew = ""
                    End Select

                    ' dsRow is stored as text and parsed to an index into MyTable_Ori, e.g. "4"
                    ' updates MyTable_Ori.Rows(4).
                    drCurrent = MyTable_Ori.Rows(Integer.Parse(drErr("dsRow")))
                    If drCurrent IsNot Nothing Then
                        Select Case DelFlag_Str
                            Case "Photo"
                                ' Continuing the example, FileNameJ becomes "pic.jpg" and
                                ' FileNameE "A01pic.jpg", matching the copied file's name.
                                drCurrent("FileNameJ") = System.IO.Path.GetFileName(OpenFileDialog1.FileName)
                                drCurrent("FileNameE") = drErr("Serial") & System.IO.Path.GetFileName(OpenFileDialog1.FileName)
                            Case "Drawing"
                                drCurrent("DrawingName") = System.IO.Path.GetFileName(OpenFileDialog1.FileName)
                                drCurrent("DrawingFileName") = drErr("Serial") & System.IO.Path.GetFileName(OpenFileDialog1.FileName)
                        End Select
                    End If

                    ' A deleted row drops out of the grid's bound view, so the grid's row count
                    ' falls and cmdEnd can close once every row is gone.
                    drErr.Delete()

                    MessageBox.Show("選択したファイルを登録しました。", "参照", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rows that already hold a file name get only their background painted, so no 参照 button is
    ''' drawn; clicking there does nothing because of the FileNameJ check in CellContentClick.
    ''' </summary>
    Private Sub DataGridView1_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DataGridView1.CellPainting

        '参照ボタンの作成
        If e.RowIndex >= 0 AndAlso
            e.ColumnIndex = 3 AndAlso DataGridView1(2, e.RowIndex).Value <> "" Then

            ' Keeps the selection highlight on the blank cell so it matches the rest of a selected
            ' row.
            Dim IsSelectedCell As Boolean =
                ((DataGridViewElementStates.Selected And e.State) = DataGridViewElementStates.Selected)
            e.PaintBackground(e.CellBounds, IsSelectedCell)
            ' Marks the cell as painted, which stops the grid from drawing the button over the
            ' background.
            e.Handled = True
        End If
    End Sub
End Class
