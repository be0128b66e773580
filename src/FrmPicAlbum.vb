' Shows the selected photos of dTable_Photo (rows whose Sel is "True") as an album, six per page,
' each slot pairing a PictureBox with a DataGridView of that photo's details. SetPicture redraws
' the page given by Pic6Index and also recounts the whole selection into SelCnt, which the
' navigation buttons, arrow or digit keys and the page box then use to bound the next page. Before
' each redraw dRowAlbum_Sel_True disposes the current bitmaps so their files are released. The Inf
' buttons copy a slot's edited grid back into its table row through TableRow.
Imports WindowsApplication1.M_Path
Public Class FrmPicAlbum


    ''' <summary>
    ''' Total number of selected rows counted by the last SetPicture pass, not just those on the
    ''' current page.
    ''' </summary>
    Private SelCnt As Integer
    ''' <summary>
    ''' Zero-based page number; page n holds the selected photos numbered 6n+1 to 6n+6, so page 1
    ''' shows the 7th to 12th.
    ''' </summary>
    Private Pic6Index As Integer = 0
    ''' <summary>
    ''' Slots 1 to 6 map to dTable_Photo row indexes and element 0 is never used; SetPicture resets
    ''' every slot to 0, so a slot left empty still reads 0, which is why CmdInf1_Click first checks
    ''' that the slot has an image.
    ''' </summary>
    Private TableRow(6) As Long
    'キーダウン
    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView5.KeyDown, DataGridView4.KeyDown, DataGridView3.KeyDown, DataGridView2.KeyDown, DataGridView6.KeyDown, DataGridView1.KeyDown
        ' Right or the 6 key goes forward and Left or the 4 key goes back; both paths go through
        ' the Enabled checks in CmdNextClick and CmdBeforeClick, so keys can't move past the ends.
        If e.KeyCode = Keys.Right Then
            CmdNextClick()
        End If
        If e.KeyCode = Keys.D6 Then
            CmdNextClick()
        End If

        If e.KeyCode = Keys.Left Then
            CmdBeforeClick()
        End If
        If e.KeyCode = Keys.D4 Then
            CmdBeforeClick()
        End If
    End Sub
    '矢印キーの入力によるキーダウンイベントの取得
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Dim procResult As Boolean

        ' keyData carries modifier bits, so Shift+Right is not Keys.Right and falls to the base
        ' handler.
        Select Case keyData
            Case Keys.Right
                CmdNextClick()
                procResult = True
            Case Keys.Left
                CmdBeforeClick()
                procResult = True
            ' Up and Down are swallowed so they neither move focus nor scroll a grid.
            Case Keys.Down, Keys.Up
                procResult = True
            Case Else
                ''Shift,Altなどが押されている場合
                procResult = MyBase.ProcessDialogKey(keyData)
        End Select

        Return procResult
    End Function
    Private Sub FrmPicAlbum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ''サブモードを無効にする
        ChildR.Enabled = False
        ' These stay off until FormClosed turns them back on.
        ChildL1.Enabled = False

        Me.HScroll = False
        Me.VScroll = False
        ' Lets the form see key presses before the focused control does.
        Me.KeyPreview = True

        cmdNext.Enabled = False

        ' The page box takes digits only, so IME input is turned off.
        txtJump.ImeMode = Windows.Forms.ImeMode.Disable
        ' Fills page 0 and sets the button states, which replace the cmdNext setting above.
        SetPicture()
        ''PictureBoxの表示
        Me.Focus()

    End Sub

    Private Sub FrmPicAlbum_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Releases the image files however the form was closed.
        dRowAlbum_Sel_True()
        ChildR.Enabled = True
        ChildL1.Enabled = True
    End Sub

    Private Sub SetPicture()
        Dim dRow As DataRow
        Dim i As Integer
        Dim S_FileName As String
        Dim PicMain As PictureBox
        Dim DtaGrid As DataGridView
        Try
            ' References are only dropped here; the bitmaps were disposed beforehand by
            ' dRowAlbum_Sel_True.
            PicMain1.Image = Nothing
            PicMain2.Image = Nothing
            PicMain3.Image = Nothing
            PicMain4.Image = Nothing
            PicMain5.Image = Nothing
            PicMain6.Image = Nothing
            ' Grids start hidden and SetTableIndex shows only filled slots, so a short last page
            ' leaves its spare slots blank.
            DataGridView1.Visible = False
            DataGridView2.Visible = False
            DataGridView3.Visible = False
            DataGridView4.Visible = False
            DataGridView5.Visible = False
            DataGridView6.Visible = False
            For i = 1 To 6
                TableRow(i) = 0
            Next
            SelCnt = 0
            ' The loop runs over every row even after the page is filled, because SelCnt must end
            ' as the full selection count.
            For i = 0 To dTable_Photo.Rows.Count - 1
                dRow = dTable_Photo.Rows(i)
                If dRow("Sel") = "True" Then
                    SelCnt = SelCnt + 1
                    ' Keeps only the selected photos numbered 6*Pic6Index+1 to 6*Pic6Index+6.
                    If (SelCnt > 6 * (Pic6Index)) And SelCnt <= 6 * (Pic6Index + 1) Then
                        ' The 1-based position within the page picks the slot, with remainder 0
                        ' meaning the sixth: on page 1, photo 7 goes to slot 1 and photo 12 to
                        ' slot 6.
                        Select Case (SelCnt Mod 6)
                            Case 1
                                PicMain = PicMain1
                                DtaGrid = DataGridView1
                                TableRow(1) = i
                            Case 2
                                PicMain = PicMain2
                                DtaGrid = DataGridView2
                                TableRow(2) = i
                            Case 3
                                PicMain = PicMain3
                                DtaGrid = DataGridView3
                                TableRow(3) = i
                            Case 4
                                PicMain = PicMain4
                                DtaGrid = DataGridView4
                                TableRow(4) = i
                            Case 5
                                PicMain = PicMain5
                                DtaGrid = DataGridView5
                                TableRow(5) = i
                            Case 0
                                PicMain = PicMain6
                                DtaGrid = DataGridView6
                                TableRow(6) = i
                            Case Else
                                PicMain = PicMain1
                                DtaGrid = DataGridView1
                        End Select
                        S_FileName = GetFolderPath(SubFolder.PHOTO_PIC) & "\" & dRow("FileNameE")

                        ' A file missing from both folders leaves its panel without a picture.
                        If IO.File.Exists(S_FileName) Then
                            ' Bitmap.FromFile keeps the file open until the image is disposed,
                            ' which dRowAlbum_Sel_True does before each page change and on close.
                            ' GetFullPath gives the separators that Mono's image loader needs.
                            PicMain.Image = System.Drawing.Bitmap.FromFile(IO.Path.GetFullPath(S_FileName))
                            PicMain.SizeMode = PictureBoxSizeMode.Zoom
                        Else
                            ' In copy mode a file not found in the working folder is looked for in
                            ' the real folder.
                            If IS_MODE_COPY Then
                                S_FileName = GetRealFolderPath(SubFolder.PHOTO_PIC) & "\" & dRow("FileNameE")
                                If IO.File.Exists(S_FileName) Then PicMain.Image = System.Drawing.Bitmap.FromFile(IO.Path.GetFullPath(S_FileName))
                                PicMain.SizeMode = PictureBoxSizeMode.Zoom
                            End If
                        End If
                        ' Details are shown even when no image loaded, but such a slot can't be
                        ' saved by its Inf button.
                        SetTableIndex(DtaGrid, dRow)
                    End If
                End If

            Next

            ' Next and Last are off only when the total falls inside the current page; with no
            ' selection this test fails, so Next and Last are turned off separately.
            If (SelCnt > 6 * (Pic6Index)) And SelCnt <= 6 * (Pic6Index + 1) Then
                cmdNext.Enabled = False
                cmdLast.Enabled = False
            Else
                cmdNext.Enabled = True
                cmdLast.Enabled = True
            End If
            If SelCnt = 0 Then
                cmdNext.Enabled = False
                cmdLast.Enabled = False
            End If

            If Pic6Index = 0 Then
                cmdBefore.Enabled = False
                cmdFirst.Enabled = False
            Else
                cmdBefore.Enabled = True
                cmdFirst.Enabled = True
            End If

            ' Page count is Fix((SelCnt-1)/6)+1: 12 photos give Fix(1.83)+1 = 2 and 13 give 3,
            ' while 0 photos give Fix(-0.17)+1 = 1.
            Label1.Text = "／" & Fix((SelCnt - 1) / 6) + 1 & " ページ"


            ' This equality holds when no photos are selected on page 0, so the box shows 0 rather
            ' than 1.
            If SelCnt = 6 * (Pic6Index) Then
                txtJump.Text = Pic6Index
            Else
                txtJump.Text = Pic6Index + 1
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the grid as ten label/value rows; the file-name row and the label column are
    ''' read-only, so only rows 1 to 9 are editable and saved back.
    ''' </summary>
    Private Sub SetTableIndex(MyDatGrid As DataGridView, MydRow As DataRow)
        Dim i As Long
        ' A fresh combo and check cell are built on every call, as a cell instance can sit in only
        ' one grid.
        Dim iComboC As New DataGridViewComboBoxCell

        iComboC.Items.Add("工事")
        iComboC.Items.Add("測量")
        iComboC.Items.Add("調査")
        iComboC.Items.Add("地質")
        iComboC.Items.Add("広報")
        iComboC.Items.Add("設計")
        iComboC.Items.Add("その他")
        Dim CheckBtn As New DataGridViewCheckBoxCell
        With MyDatGrid
            ' Hidden during layout and shown again at the end.
            .Visible = False
            .ColumnCount = 2
            .RowCount = 10 'フィールド名側 'データ削除時は+1
            For i = 0 To .RowCount - 2
                .Rows(i).Height = 17 ' 行の高さ設定
            Next i
            ' Nine rows of 17 plus this row of 19 make 172, which the height of 174 just holds
            ' with scroll bars turned off.
            .Rows(9).Height = 19
            .Columns(0).Width = 70 ' 列幅設定　1列目
            .Columns(1).Width = 128 ' 列幅設定　2列目
            .Height = 174
            .RowHeadersVisible = False ' 1列目の非表示
            .ColumnHeadersVisible = False ' 行名の非表示
            .AllowUserToResizeColumns = False '列サイズ変更禁止
            .AllowUserToResizeRows = False '行サイズ変更禁止
            .ScrollBars = ScrollBars.None
            .Columns(0).ReadOnly = True

            .Item(1, 0).ReadOnly = True
            .Item(0, 0).Value = "ファイル名"
            .Item(1, 0).Value = MydRow.Item("FileNameE")

            .Item(0, 1).Value = "日本語名"
            .Item(1, 1).Value = MydRow.Item("FileNameJ")
            .Item(0, 2).Value = "大分類"
            .Item(1, 2) = iComboC
            ' The value comes from the table as it is and is not checked against the seven items
            ' above.
            .Item(1, 2).Value = MydRow.Item("Daibunrui")
            .Item(0, 3).Value = "写真区分"
            .Item(1, 3).Value = MydRow.Item("ShaKubun")

            .Item(0, 4).Value = "工種"
            .Item(1, 4).Value = MydRow.Item("KoShu")
            .Item(0, 5).Value = "種別"
            .Item(1, 5).Value = MydRow.Item("Shubetu")
            .Item(0, 6).Value = "細別"
            .Item(1, 6).Value = MydRow.Item("Saibetu")

            .Item(0, 7).Value = "タイトル" 'title = 撮影対象物
            .Item(1, 7).Value = MydRow.Item("ShaTitle")
            .Item(0, 8).Value = "撮影年月日"
            .Item(1, 8).Value = MydRow.Item("Date")
            .Item(0, 9).Value = "代表写真"
            .Item(1, 9) = CheckBtn
            ' Only the text "True" ticks the box; "False", empty or any other value leaves it
            ' clear, so CmdInf writes back a plain Boolean.
            If MydRow.Item("Daihyo").ToString = "True" Then
                .Item(1, 9).Value = True
            ElseIf MydRow.Item("Daihyo").ToString = "False" Or MydRow.Item("Daihyo").ToString = "" Then
                .Item(1, 9).Value = False
            Else
                .Item(1, 9).Value = False
            End If
            .Visible = True
        End With


    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        dRowAlbum_Sel_True()
        Me.Close()
    End Sub
    Private Sub PicMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PicMain1.Paint, PicMain2.Paint, PicMain3.Paint, PicMain4.Paint, PicMain5.Paint, PicMain6.Paint
        Dim PrtFont As Object

        PrtFont = New System.Drawing.Font("MS ゴシック", 10)
        e.Graphics.DrawString("", PrtFont, Brushes.Black, 20, 100)
        PrtFont.Dispose()

    End Sub

    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        CmdNextClick()
    End Sub

    Private Sub cmdBefore_Click(sender As Object, e As EventArgs) Handles cmdBefore.Click
        CmdBeforeClick()
    End Sub

    Private Sub CmdNextClick()
        Dim bp As Int32 = Pic6Index
        ' The Enabled check is what stops key presses from going beyond the last page, since
        ' SetPicture keeps cmdNext in step with SelCnt.
        If cmdNext.Enabled = True Then
            Pic6Index = Pic6Index + 1
            dRowAlbum_Sel_True()
            If Pic6Index <> bp Then
                SetPicture()
            End If
        End If
    End Sub

    Private Sub CmdBeforeClick()
        Dim bp As Int32 = Pic6Index

        If cmdBefore.Enabled = True Then
            ' The clamp keeps the page at 0; SetPicture then only runs if the page really changed.
            Pic6Index = Pic6Index - 1
            dRowAlbum_Sel_True()
            If Pic6Index < 0 Then Pic6Index = 0
            If Pic6Index <> bp Then
                SetPicture()
            End If
        End If
    End Sub

    ''' <summary>
    ''' No Enabled check is needed, as page 0 always exists.
    ''' </summary>
    Private Sub cmdFirst_Click(sender As Object, e As EventArgs) Handles cmdFirst.Click
        Pic6Index = 0
        dRowAlbum_Sel_True()
        SetPicture()
    End Sub

    Private Sub cmdLast_Click(sender As Object, e As EventArgs) Handles cmdLast.Click
        Dim MyIndex As Integer
        ' Finds the last zero-based page: 12 photos give 12/6-1 = 1 and 13 give 13\6 = 2; with no
        ' photos this gives -1, but Last is then disabled.
        If SelCnt Mod 6 = 0 Then
            MyIndex = Fix(SelCnt / 6) - 1
        Else
            MyIndex = SelCnt \ 6
        End If
        Pic6Index = MyIndex
        dRowAlbum_Sel_True()
        SetPicture()
    End Sub

    Private Sub cmdJump_Click(sender As Object, e As EventArgs) Handles cmdJump.Click
        Dim MyIndex As Integer
        ' Same last-page bound as cmdLast_Click, used to reject pages beyond the end.
        If SelCnt Mod 6 = 0 Then
            MyIndex = Fix(SelCnt / 6) - 1
        Else
            MyIndex = SelCnt \ 6
        End If

        ' The box holds a 1-based page number: entering 3 sets Pic6Index to 2 if at least 13
        ' photos are selected; zero, too-large or non-numeric input is ignored with no message.
        If IsNumeric(txtJump.Text) Then
            If CInt(txtJump.Text) > 0 Then
                If CInt(txtJump.Text) - 1 <= MyIndex Then
                    Pic6Index = CInt(txtJump.Text) - 1
                    dRowAlbum_Sel_True()
                    SetPicture()
                End If
            End If
        End If
    End Sub

    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click
        If MessageBox.Show("アルバムを出力しますか？(Microsoft EXCELが必要です)", "アルバムの出力", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
            ' The whole table is passed; "Album" and "Index" choose which workbook
            ' OutputExcel_Album builds.
            OutputExcel_Album(dTable_Photo, "Album")
        End If
    End Sub

    Private Sub cmdPrintIndex_Click(sender As Object, e As EventArgs) Handles cmdPrintIndex.Click
        If MessageBox.Show("インデックスを出力しますか？(Microsoft EXCELが必要です)", "インデックスの出力", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
            OutputExcel_Album(dTable_Photo, "Index")
        End If
    End Sub

    ''' <summary>
    ''' Disposes all six bitmaps to free their files; the boxes keep pointing at them until
    ''' SetPicture clears them.
    ''' </summary>
    Private Sub dRowAlbum_Sel_True()

        If PicMain1.Image IsNot Nothing Then PicMain1.Image.Dispose()
        If PicMain2.Image IsNot Nothing Then PicMain2.Image.Dispose()
        If PicMain3.Image IsNot Nothing Then PicMain3.Image.Dispose()
        If PicMain4.Image IsNot Nothing Then PicMain4.Image.Dispose()
        If PicMain5.Image IsNot Nothing Then PicMain5.Image.Dispose()
        If PicMain6.Image IsNot Nothing Then PicMain6.Image.Dispose()
    End Sub

    Private Sub txtJump_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtJump.KeyPress
        ' Only digits and control keys such as Backspace get through: space to comma, the minus
        ' sign, period and slash, and everything above 9 are blocked.
        If ((e.KeyChar >= " "c) And (e.KeyChar < "-"c)) Or (e.KeyChar > "9"c) Or (e.KeyChar = "/"c) Or (e.KeyChar = "."c) Or (e.KeyChar = "-"c) Then e.Handled = True

    End Sub

    Private Sub CmdInf1_Click(sender As Object, e As EventArgs) Handles CmdInf6.Click, CmdInf5.Click, CmdInf4.Click, CmdInf3.Click, CmdInf2.Click, CmdInf1.Click
        Dim MyDataGrid As DataGridView = DataGridView1
        Dim MyRow As Integer

        ' The sender's name picks the slot; a slot with no image, because it is empty or its file
        ' wasn't found, is left unsaved.
        Select Case DirectCast(sender, Control).Name
            Case "CmdInf1"
                If PicMain1.Image IsNot Nothing Then
                    MyDataGrid = DataGridView1
                    MyRow = TableRow(1)
                Else
                    Exit Sub
                End If
            Case "CmdInf2"
                If PicMain2.Image IsNot Nothing Then
                    MyDataGrid = DataGridView2
                    MyRow = TableRow(2)
                Else
                    Exit Sub
                End If
            Case "CmdInf3"
                If PicMain3.Image IsNot Nothing Then
                    MyDataGrid = DataGridView3
                    MyRow = TableRow(3)
                Else
                    Exit Sub
                End If
            Case "CmdInf4"
                If PicMain4.Image IsNot Nothing Then
                    MyDataGrid = DataGridView4
                    MyRow = TableRow(4)
                Else
                    Exit Sub
                End If
            Case "CmdInf5"
                If PicMain5.Image IsNot Nothing Then
                    MyDataGrid = DataGridView5
                    MyRow = TableRow(5)
                Else
                    Exit Sub
                End If
            Case "CmdInf6"
                If PicMain6.Image IsNot Nothing Then
                    MyDataGrid = DataGridView6
                    MyRow = TableRow(6)
                Else
                    Exit Sub
                End If
        End Select
        ' Rows 1 to 9 of the grid are copied back in order; the file name in row 0 is never
        ' written.
        dTable_Photo.Rows(MyRow)("FileNameJ") = MyDataGrid.Item(1, 1).Value '日本語名
        dTable_Photo.Rows(MyRow)("Daibunrui") = MyDataGrid.Item(1, 2).Value '大分類
        dTable_Photo.Rows(MyRow)("ShaKubun") = MyDataGrid.Item(1, 3).Value '写真区分
        dTable_Photo.Rows(MyRow)("KoShu") = MyDataGrid.Item(1, 4).Value '工種
        dTable_Photo.Rows(MyRow)("Shubetu") = MyDataGrid.Item(1, 5).Value '種別
        dTable_Photo.Rows(MyRow)("Saibetu") = MyDataGrid.Item(1, 6).Value '細別
        dTable_Photo.Rows(MyRow)("ShaTitle") = MyDataGrid.Item(1, 7).Value 'shatilte = 撮影対象物
        dTable_Photo.Rows(MyRow)("Date") = MyDataGrid.Item(1, 8).Value '撮影年月日
        dTable_Photo.Rows(MyRow)("Daihyo") = MyDataGrid.Item(1, 9).Value '代表写真


    End Sub
End Class
