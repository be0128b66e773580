' Manages a register of photos and of the reference drawings attached to each photo. On load it
' reads an XML index into a photo table and a drawing table, shows them in two grids and a
' classification tree, then checks the photo and drawing folders against the tables. The user can
' add, delete, renumber, classify and flag photos, and every change is written back to the XML by
' MakeXML_D_Photo_Save. Photos and drawings are linked only by text: a drawing row's
' ParentFileName equals its photo's FileNameE, so renaming a photo (ReNumbering through
' RenamePhotoFile) has to update both the drawing rows and the file on disk. Photo file names
' carry a three-character sequence prefix (001 to 999, then a letter plus two digits) that SetFile
' assigns and ReNumbering rewrites. The tree path the user selects filters the grid and, through
' MyArray, gives newly added photos their classification.
Option Explicit On

Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.Xml
Imports System.Media
Imports System.Threading
Imports System.Windows

Public Class FrmPhotoPIC
    ''' <summary>
    ''' FileNameE of the photo whose reference drawings are open on the second tab. The 参考図 button
    ''' sets it, and SetFile_Sanko writes it into every drawing added afterwards, so drawings
    ''' dropped or chosen there attach to that photo.
    ''' </summary>
    Private ParentFileName As String
    ''' <summary>
    ''' One-shot pass for TabControl1_Selecting. The 参考図 button sets it just before switching to tab
    ''' 1, and Selecting clears it while letting that one change through; any other attempt to open
    ''' tab 1 is cancelled.
    ''' </summary>
    Private SankouButton As Boolean = False
    ''' <summary>
    ''' Raised by SetFile when the table already holds the maximum number of photos. Both add loops
    ''' check it right after each SetFile, reset it to False and abort the batch, so the flag never
    ''' carries over into the next batch.
    ''' </summary>
    Private FlagOver As Boolean = False
    ''' <summary>
    ''' Parts of the last selected tree path, split by GetFilterStr with single quotes already
    ''' doubled for filter syntax. It is Nothing until a tree node is first selected. SetFile reads
    ''' it to give new photos the classification of the selected node.
    ''' </summary>
    Private MyArray() As String
    ''' <summary>
    ''' Error list built by CheckData and handed to FrmPhotoPicErr. dsRow is -1 for a file on disk
    ''' that no row names, or the grid row index for a row whose file is absent. ErrRow numbers the
    ''' entries from 1 across both kinds.
    ''' </summary>
    Private dTable_Photo_Err As New System.Data.DataTable
    ''' <summary>
    ''' Index of the 代表写真 check box column in DataGridView1: 14 when the place column is present, 13
    ''' otherwise. DesignDataGrid sets it, and the key, validation and 代表 button handlers use it
    ''' because the columns after 11 shift with the version.
    ''' </summary>
    Private Col_Daihyo As Integer


    ''' <summary>
    ''' The call order matters. The tables must exist before SetData fills them, the tree is built
    ''' from the filled table, and the grid must be bound before CheckData, which walks
    ''' DataGridView1's rows by index and reads column 3. An exception in any step is logged and
    ''' shown, and the remaining steps are skipped.
    ''' </summary>
    Private Sub FrmPhotoPic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Me.MdiParent = MdiParent
            Me.FormBorderStyle = FormBorderStyle.Fixed3D
            Me.AllowDrop = True

            PicSub.SizeMode = PictureBoxSizeMode.Zoom

            DesignForm()                  '画面デザイン

            SetDataTable()                'データテーブル作成

            DesignDataGrid()

            DesignDataGrid_Sanko()

            SetData()                     'データセット

            MakeTreeView(TreeUpdate())    'ツリービュー作成

            ' DesignDataGrid has already set AutoGenerateColumns to False, so binding to
            ' DefaultView keeps only the designed columns; Serial, Num, TreeIDX and Koshuyobi get
            ' no grid column.
            DataGridView1.DataSource = dTable_Photo.DefaultView
            DataGridView1.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
            DataGridView2.DataSource = dTable_Sanko.DefaultView
            ' The grids stay hidden while CheckData runs its progress passes. CheckData catches
            ' its own exceptions, so they are shown again even when a check fails.
            DataGridView1.Visible = False
            DataGridView2.Visible = False

            CheckData()

            DataGridView1.Visible = True
            DataGridView2.Visible = True


        Catch exp As Exception
            ErrorLog.WriteErrorLog(exp.ToString, Nothing)
            MessageBox.Show(exp.Message + "エラーの詳細はLogフォルダに保存されました。", "エラー")
        End Try

    End Sub

    ''' <summary>
    ''' Fixed margins keep the split container and the drawing grid inside the form. Sizes change
    ''' only above 250 pixels, so the subtractions stay positive. For example, a form 700 high gives
    ''' the split container 519 and the drawing grid 369. The tree and the photo grid then fill the
    ''' two panels at whatever size those ended up.
    ''' </summary>
    Private Sub FrmPhotoPIC_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        If Me.Height > 250 Then
            SplitContainer1.Height = Me.Height - 181
            DataGridView2.Height = Me.Height - 331
        End If
        If Me.Width > 250 Then
            SplitContainer1.Width = Me.Width - 231
            DataGridView2.Width = Me.Width - 56
        End If


        TreeView.Width = SplitContainer1.Panel1.Width
        TreeView.Height = SplitContainer1.Panel1.Height
        DataGridView1.Width = SplitContainer1.Panel2.Width
        DataGridView1.Height = SplitContainer1.Panel2.Height

    End Sub

    ''' <summary>
    ''' The two global mode flags may have changed while the form was hidden, so the buttons are
    ''' re-evaluated each time visibility changes.
    ''' </summary>
    Private Sub FrmPhotoPIC_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

        ControlBtn()

    End Sub

    ''' <summary>
    ''' The sort, delete and sort-order buttons are disabled only when IS_MODE_PHOTO_VIEW and
    ''' IS_MODE_COPY are both True. Case by case: view False gives enabled; view True with copy
    ''' False gives enabled; both True gives disabled. cmdFileAdd is not touched here; TableFilter
    ''' enables it again.
    ''' </summary>
    Private Sub ControlBtn()

        If IS_MODE_PHOTO_VIEW = False Then
            cmdSort.Enabled = True
            cmdDel.Enabled = True
            cmdSortOrder.Enabled = True
        ElseIf IS_MODE_COPY = False Then
            cmdSort.Enabled = True
            cmdDel.Enabled = True
            cmdSortOrder.Enabled = True
        Else
            cmdSort.Enabled = False
            cmdDel.Enabled = False
            cmdSortOrder.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Turns a tree filter string into a DataView bound to DataGridView1. The 写真管理 root is a
    ''' separate top-level node, so its filter, like that of a node with empty text, would match
    ''' nothing useful. It is replaced by a filter that passes every row with a file name. This is
    ''' also where buttons disabled by a header click come back.
    ''' </summary>
    Private Sub TableFilter(ByVal FilterStr As String)
        ' TreeView からテーブルの内容にフィルタを行う
        If (FilterStr = "Daibunrui = '写真管理'" Or FilterStr = "Daibunrui = ''") Then
            FilterStr = "FileNameE Is Not Null"
            Call ControlBtn()
            cmdFileAdd.Enabled = True
        End If

        ' Building a new DataView each time leaves dTable_Photo.DefaultView untouched; the save
        ' walks that DefaultView. Sorting by Num and then Serial puts rows back in sequence order,
        ' whatever the grid had been sorted by before.
        Dim dView As DataView = New DataView(dTable_Photo, FilterStr, "", DataViewRowState.CurrentRows)
        dView.Sort = "Num ASC, Serial ASC"
        DataGridView1.DataSource = dView

    End Sub

    ''' <summary>
    ''' Binds DataGridView2 to the drawings whose ParentFileName equals the given photo file name
    ''' exactly. Only CurrentRows are shown, so drawings removed with Delete disappear from the grid
    ''' at once.
    ''' </summary>
    Private Sub TableFilter_Sanko(ByVal FilterStr As String)
        ' TreeView からテーブルの内容にフィルタを行う
        Dim MyStr As String = FilterStr
        ' Quotes are doubled so a file name containing ' still forms a valid filter literal.
        ' ’ is no quote in filter syntax and stays as it is.
        If MyStr.IndexOf("'") >= 0 Then
            MyStr = MyStr.Replace("'", "''")
        End If

        FilterStr = "ParentFileName = '" + MyStr + "'"
        Dim dView As DataView = New DataView(dTable_Sanko, FilterStr, "", DataViewRowState.CurrentRows)
        DataGridView2.DataSource = dView

    End Sub

    Private Sub DesignForm()

        SplitContainer1.Panel2.AllowDrop = True

        SplitContainer1.Height = Me.Height - 170           'ツリービューとデータグリッドの大きさを設定する
        TreeView.Location = New System.Drawing.Point(3, 15)
        DataGridView1.Location = New System.Drawing.Point(8, 0)
        TreeView.Width = SplitContainer1.Panel1.Width
        TreeView.Height = SplitContainer1.Panel1.Height
        DataGridView1.Width = SplitContainer1.Panel2.Width
        DataGridView1.Height = SplitContainer1.Panel2.Height

        DataGridView2.Height = Me.Height - 350           ''サブ画面のデータグリッドの高さを設定する

        ControlBtn()
    End Sub

    ''' <summary>
    ''' Creates a fresh dSet_Photo holding t_Photo and t_Photo_Err; dTable_Sanko stays outside the
    ''' data set. dSet_Photo and dTable_Photo are not fields of this form, and CheckData hands
    ''' dTable_Photo on to FrmPhotoPicErr. The column names defined here are the ones every filter,
    ''' sort and save in the form refers to. Sel and Daihyo are Boolean so the grid draws check
    ''' boxes for them.
    ''' </summary>
    Private Sub SetDataTable()
        Dim dCol_Sel As System.Data.DataColumn
        Dim dCol_Serial As System.Data.DataColumn
        Dim dCol_FName_E As System.Data.DataColumn
        Dim dCol_FName_J As System.Data.DataColumn
        Dim dCol_Daibunrui As System.Data.DataColumn
        Dim dCol_ShaKubun As System.Data.DataColumn
        Dim dCol_KoShu As System.Data.DataColumn
        Dim dCol_Shubetu As System.Data.DataColumn
        Dim dCol_Saibetu As System.Data.DataColumn
        Dim dCol_ShaTitle As System.Data.DataColumn
        Dim dCol_Shatype As System.Data.DataColumn
        Dim dCol_Place As System.Data.DataColumn
        Dim dCol_Date As System.Data.DataColumn
        Dim dCol_Daihyo As System.Data.DataColumn
        Dim dCol_Tree As System.Data.DataColumn
        Dim dCol_Num As System.Data.DataColumn

        dSet_Photo = Nothing
        dSet_Photo = New System.Data.DataSet("dSet_Photo")

        ' テーブル作成
        dTable_Photo = New System.Data.DataTable
        ' Tables.Add replaces the DataTable created just above, so the photo table in use is the
        ' one owned by dSet_Photo.
        dTable_Photo = dSet_Photo.Tables.Add("t_Photo")

        ' 選択列   
        dCol_Sel = dTable_Photo.Columns.Add("Sel", System.Type.GetType("System.Boolean"))
        dCol_Serial = dTable_Photo.Columns.Add("Serial", System.Type.GetType("System.Int32"))
        dCol_FName_E = dTable_Photo.Columns.Add("FileNameE", System.Type.GetType("System.String"))
        dCol_FName_J = dTable_Photo.Columns.Add("FileNameJ", System.Type.GetType("System.String"))
        dCol_Daibunrui = dTable_Photo.Columns.Add("Daibunrui", System.Type.GetType("System.String"))
        dCol_ShaKubun = dTable_Photo.Columns.Add("ShaKubun", System.Type.GetType("System.String"))
        dCol_KoShu = dTable_Photo.Columns.Add("KoShu", System.Type.GetType("System.String"))
        dCol_Shubetu = dTable_Photo.Columns.Add("Shubetu", System.Type.GetType("System.String"))
        dCol_Saibetu = dTable_Photo.Columns.Add("Saibetu", System.Type.GetType("System.String"))
        dCol_ShaTitle = dTable_Photo.Columns.Add("ShaTitle", System.Type.GetType("System.String"))
        ' The Koshuyobi column is held in dCol_Shatype; no grid column binds to it, and the save
        ' does not write it.
        dCol_Shatype = dTable_Photo.Columns.Add("Koshuyobi", System.Type.GetType("System.String"))
        dCol_Place = dTable_Photo.Columns.Add("Place", System.Type.GetType("System.String"))
        dCol_Date = dTable_Photo.Columns.Add("Date", System.Type.GetType("System.String"))
        ' Daihyo is a Boolean column, so that the grid's check box draws its tick. Its text is
        ' "True" or "False", which the save maps to "1" and "0".
        dCol_Daihyo = dTable_Photo.Columns.Add("Daihyo", System.Type.GetType("System.Boolean"))
        dCol_Tree = dTable_Photo.Columns.Add("TreeIDX", System.Type.GetType("System.Int32"))
        ' Num and Serial both hold the 1-based sequence number. TableFilter sorts by them, and
        ' SetFile and ReNumbering set both to the same value.
        dCol_Num = dTable_Photo.Columns.Add("Num", System.Type.GetType("System.Int32"))

        ' テーブル作成　参考図用（FrmPhotoPic）
        dTable_Sanko = New System.Data.DataTable

        ' 列作成
        dTable_Sanko.Columns.Add("ParentFileName", System.Type.GetType("System.String"))
        ' Each dTable_Sanko row is one reference drawing. ParentFileName, the column just added,
        ' is its only link to a photo and must match that photo's FileNameE character for
        ' character.
        dTable_Sanko.Columns.Add("SankouFNameE", System.Type.GetType("System.String"))
        dTable_Sanko.Columns.Add("SankouFNameJ", System.Type.GetType("System.String"))
        dTable_Sanko.Columns.Add("SankouTitle", System.Type.GetType("System.String"))

        '*******************　異常File Table作成  ********************************

        dTable_Photo_Err = New System.Data.DataTable
        ' In the error table Serial is a String, holding the three-character prefix or nothing,
        ' unlike the Int32 Serial of t_Photo.
        dTable_Photo_Err = dSet_Photo.Tables.Add("t_Photo_Err")
        dTable_Photo_Err.Columns.Add("Sel", System.Type.GetType("System.Boolean"))
        dTable_Photo_Err.Columns.Add("Serial", System.Type.GetType("System.String"))
        dTable_Photo_Err.Columns.Add("FileNameJ", System.Type.GetType("System.String"))
        dTable_Photo_Err.Columns.Add("dsRow", System.Type.GetType("System.Int32"))
        dTable_Photo_Err.Columns.Add("ErrRow", System.Type.GetType("System.Int32"))

    End Sub

    ''' <summary>
    ''' Reads every 写真情報 element of the photo XML into a dTable_Photo row, and its 付加情報 children
    ''' into dTable_Sanko rows. If the XML file is absent, both tables stay empty.
    ''' GetElementsByTagName searches all descendants, so a field is found whether it sits directly
    ''' under 写真情報 or inside a group such as 写真ファイル情報. Only the first match is used, and a missing
    ''' element gives an empty string rather than DBNull.
    ''' </summary>
    Private Sub SetData()
        '** 写真 INDEX CD データテーブルセット

        Try
            Dim j, k As Integer
            Dim dRow As DataRow
            Dim MyNodeList As XmlNodeList
            Dim MyNodeList2 As XmlNodeList

            If File.Exists(GetPhotoXMLPath()) = False Then
                Exit Sub
            End If

            Dim xdoc_Photo As Object = New System.Xml.XmlDocument
            xdoc_Photo.Load(GetPhotoXMLPath())
            ' xdoc_Photo is declared as Object, so member calls on it are resolved at run time.
            MyNodeList = CType(xdoc_Photo.DocumentElement(), XmlElement).GetElementsByTagName("写真情報")

            ' When the XML holds no 写真情報 elements, no progress dialog is shown and nothing is
            ' added. Otherwise the form is disabled while the dialog runs, and
            ' Application.DoEvents keeps the dialog responsive.
            If MyNodeList.Count > 0 Then
                Dim dlgR = New WaitDialog
                Dim Counter As Integer = MyNodeList.Count
                dlgR.Owner = Me
                dlgR.MainMsg = "処理中"
                dlgR.SubMsg = "写真データセット中……"
                dlgR.ProgressMax = Counter
                dlgR.ProgressMin = 0
                dlgR.ProgressStep = 1
                dlgR.ProgressValue = 0
                Me.Enabled = False
                dlgR.Show()

                Dim MakeNo As Integer = 0

                For j = 0 To MyNodeList.Count - 1

                    ' The row is added to the table first and filled afterwards through dRow. Rows
                    ' read here therefore stay in the Added state, which decides how Delete
                    ' behaves on them later.
                    dRow = dTable_Photo.NewRow()
                    dTable_Photo.Rows.Add(dRow)
                    MyNodeList2 = CType(MyNodeList(j), XmlElement).GetElementsByTagName("写真ファイル名")

                    ' A missing 写真ファイル名 leaves FileNameE empty. An empty string is not null, so
                    ' such a row still passes the show-all filter FileNameE Is Not Null.
                    If MyNodeList2.Item(0) Is Nothing Then
                        dRow("FileNameE") = ""
                    Else
                        dRow("FileNameE") = MyNodeList2.Item(0).InnerText
                    End If

                    If dRow("FileNameE").ToString.Length > 3 Then

                        Dim MyChar As String = dRow("FileNameE").ToString.Substring(0, 3)
                        Dim MyChar2 As String = dRow("FileNameE").ToString.Substring(0, 1)
                        Dim MyChar3 As String = dRow("FileNameE").ToString.Substring(1, 2)
                        Dim MyMakeNo As Integer = 0

                        If IsNumeric(MyChar) = True Then
                            If Integer.Parse(MyChar) > MakeNo Then
                                MakeNo = Integer.Parse(MyChar)
                            End If
                        ElseIf "A" <= MyChar2 AndAlso MyChar2 <= "Z" Then
                            If IsNumeric(MyChar3) = True Then
                                MyMakeNo = (Asc(MyChar2) - 55) * 100 + Integer.Parse(MyChar3)
                                If MyMakeNo > MakeNo Then
                                    MakeNo = MyMakeNo
                                End If
                            End If
                        End If
                    End If

                    MyNodeList2 = CType(MyNodeList(j), XmlElement).GetElementsByTagName("写真ファイル日本語名")
                    If MyNodeList2.Item(0) Is Nothing Then
                        dRow("FileNameJ") = ""
                    Else
                        dRow("FileNameJ") = MyNodeList2.Item(0).InnerText
                    End If

                    MyNodeList2 = CType(MyNodeList(j), XmlElement).GetElementsByTagName("写真-大分類")
                    If MyNodeList2.Item(0) Is Nothing Then
                        dRow("Daibunrui") = ""
                    Else
                        dRow("Daibunrui") = MyNodeList2.Item(0).InnerText
                    End If

                    ' A 大分類 value that is not in Daibunrui_Str becomes 工事. An empty value becomes
                    ' 工事 too, unless Daibunrui_Str itself contains an empty string; only in that
                    ' case does the MODE_Index_C step below change anything.
                    Dim flag As Boolean = False

                    For k = 0 To Daibunrui_Str.Length - 1
                        If dRow("Daibunrui") = Daibunrui_Str(k) Then
                            flag = True
                            Exit For
                        End If
                    Next

                    If flag = False Then
                        dRow("Daibunrui") = "工事"
                    End If

                    If MODE_Index_C = True Then    'CALS用（必須項目）
                        If dRow("Daibunrui") = "" Then
                            dRow("Daibunrui") = "工事"
                        End If
                    End If

                    MyNodeList2 = CType(MyNodeList(j), XmlElement).GetElementsByTagName("写真区分")
                    If MyNodeList2.Item(0) Is Nothing Then
                        dRow("ShaKubun") = ""
                    Else
                        dRow("ShaKubun") = MyNodeList2.Item(0).InnerText
                    End If

                    MyNodeList2 = CType(MyNodeList(j), XmlElement).GetElementsByTagName("工種")
                    If MyNodeList2.Item(0) Is Nothing Then
                        dRow("KoShu") = ""
                    Else
                        dRow("KoShu") = MyNodeList2.Item(0).InnerText
                    End If

                    MyNodeList2 = CType(MyNodeList(j), XmlElement).GetElementsByTagName("種別")
                    If MyNodeList2.Item(0) Is Nothing Then
                        dRow("Shubetu") = ""
                    Else
                        dRow("Shubetu") = MyNodeList2.Item(0).InnerText
                    End If

                    MyNodeList2 = CType(MyNodeList(j), XmlElement).GetElementsByTagName("細別")
                    If MyNodeList2.Item(0) Is Nothing Then
                        dRow("Saibetu") = ""
                    Else
                        dRow("Saibetu") = MyNodeList2.Item(0).InnerText
                    End If

                    MyNodeList2 = CType(MyNodeList(j), XmlElement).GetElementsByTagName("写真タイトル")
                    If MyNodeList2.Item(0) Is Nothing Then
                        dRow("ShaTitle") = ""
                    Else
                        dRow("ShaTitle") = MyNodeList2.Item(0).InnerText
                    End If

                    MyNodeList2 = CType(MyNodeList(j), XmlElement).GetElementsByTagName("撮影箇所")
                    If MyNodeList2.Item(0) Is Nothing Then
                        dRow("Place") = ""
                    Else
                        dRow("Place") = MyNodeList2.Item(0).InnerText
                    End If

                    MyNodeList2 = CType(MyNodeList(j), XmlElement).GetElementsByTagName("撮影年月日")
                    If MyNodeList2.Item(0) Is Nothing Then
                        dRow("Date") = ""
                    Else
                        dRow("Date") = MyNodeList2.Item(0).InnerText
                    End If

                    ' Text "1" gives True; "0" or an empty value gives False. Any other text, or a
                    ' missing element, leaves DBNull. cmdDaihyo treats DBNull as not
                    ' representative, and the save writes it as 0.
                    MyNodeList2 = CType(MyNodeList(j), XmlElement).GetElementsByTagName("代表写真")
                    If MyNodeList2.Item(0) Is Nothing = False Then
                        If MyNodeList2.Item(0).InnerText = "1" Then
                            dRow("Daihyo") = True
                        ElseIf (MyNodeList2.Item(0).InnerText = "0") Or (MyNodeList2.Item(0).InnerText = "") Then
                            dRow("Daihyo") = False
                        End If
                    End If

                    ' The Boolean column converts the string "False". Num and Serial follow
                    ' document order from 1, so the first 写真情報 becomes sequence 1.
                    dRow("Sel") = "False"
                    dRow("Num") = j + 1
                    dRow("Serial") = j + 1

                    ' Only direct children named 付加情報 count, and only when their first child has
                    ' non-empty text. Each one becomes a drawing row whose ParentFileName copies
                    ' this photo's FileNameE. Children with other names are ignored, and any
                    ' drawing column they do not supply stays DBNull.
                    For k = 0 To MyNodeList(j).ChildNodes.Count - 1
                        If MyNodeList(j).ChildNodes.Item(k).Name = "付加情報" Then
                            If MyNodeList(j).ChildNodes.Item(k).ChildNodes.Item(0).InnerText <> "" Then
                                Dim dRow2 As DataRow
                                dRow2 = dTable_Sanko.NewRow()
                                dTable_Sanko.Rows.Add(dRow2)
                                dRow2("ParentFileName") = dRow("FileNameE")

                                For m = 0 To MyNodeList(j).ChildNodes.Item(k).ChildNodes.Count - 1
                                    Select Case MyNodeList(j).ChildNodes.Item(k).ChildNodes(m).Name
                                        Case "参考図ファイル名"
                                            dRow2("SankouFNameE") = MyNodeList(j).ChildNodes.Item(k).ChildNodes(m).InnerText
                                        Case "参考図ファイル日本語名"
                                            dRow2("SankouFNameJ") = MyNodeList(j).ChildNodes.Item(k).ChildNodes(m).InnerText
                                        Case "参考図タイトル"
                                            dRow2("SankouTitle") = MyNodeList(j).ChildNodes.Item(k).ChildNodes(m).InnerText
                                    End Select
                                Next
                            End If
                        End If
                    Next

                    ' Aborting stops reading: photos already read stay in the table, and later
                    ' ones are not loaded. The percentage uses j before the step, so j = 50 of 200
                    ' shows 25%.
                    If dlgR.IsAborting Then
                        Exit For
                    End If
                    If Counter <> 0 Then
                        dlgR.ProgressMsg = CInt((j * 100) / Counter).ToString & _
                                           "%　（" & j.ToString & " / " & Counter & " 件）"
                    End If
                    ' DoEvents lets the progress dialog repaint and handle input, such as an
                    ' abort, between photos.
                    Application.DoEvents()
                    dlgR.PerformStep()
                Next

                ' The closing message tells an abort apart from completion. DoEvents lets the
                ' dialog paint it before the form is reactivated and the dialog closed.
                If dlgR.DialogResult = DialogResult.Abort Then
                    dlgR.SubMsg = "処理を中断しました。"
                Else
                    dlgR.SubMsg = "処理を完了しました。"
                    dlgR.ProgressMsg = "100%　（" & Counter & " / " & Counter & " 件）"
                End If
                Application.DoEvents()

                Me.Activate()
                dlgR.Close()
                Me.Enabled = True
            End If

        Catch exp As Exception
            ErrorLog.WriteErrorLog(exp.ToString, Nothing)
            MessageBox.Show(exp.Message + "エラーの詳細はLogフォルダに保存されました。", "エラー")
        End Try

    End Sub

    ''' <summary>
    ''' Builds DataGridView1's columns by hand, in a fixed order whose indices the rest of the form
    ''' hard-codes: 0 Sel check box, 1 表示 button, 2 削除 button (hidden), 3 file name, 4 Japanese
    ''' name, 5 大分類 combo, 6 to 10 区分 through title, 11 参考図 button. Place, date and 代表写真 follow,
    ''' depending on VersionStr. Inserting a column means updating every index used in CheckData,
    ''' KeyDown, CellValidating and the click handlers.
    ''' </summary>
    Private Sub DesignDataGrid()

        Dim MyDGVCheck As New System.Windows.Forms.DataGridViewCheckBoxColumn
        Dim MyDGVButton1 As New System.Windows.Forms.DataGridViewButtonColumn      '表示ボタン
        Dim MyDGVButton2 As New System.Windows.Forms.DataGridViewButtonColumn      '削除ボタン
        Dim MyDGVButton3 As New System.Windows.Forms.DataGridViewButtonColumn      '参考図ボタン
        Dim MyDGVCombo As New System.Windows.Forms.DataGridViewComboBoxColumn
        Dim MyDGVCheckDaihyo As System.Windows.Forms.DataGridViewCheckBoxColumn

        ' データグリッド作成
        Dim i As Integer

        ' The combo offers exactly the Daibunrui_Str entries. SetData maps any other loaded 大分類
        ' value to 工事, so the bound combo cells hold a listed value.
        For i = 0 To Daibunrui_Str.Length - 1
            MyDGVCombo.Items.Add(Daibunrui_Str(i))
        Next

        MyDGVCheckDaihyo = New System.Windows.Forms.DataGridViewCheckBoxColumn

        With DataGridView1

            ' 選択列
            Me.DataGridView1.Visible = False
            .RowHeadersVisible = False
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText

            ' 選択チェック列
            MyDGVCheck.Name = "Sel"
            MyDGVCheck.HeaderText = "選択"
            .Columns.Add(MyDGVCheck)
            ' DataPropertyName ties each designed column to a table column by name; the binding
            ' itself happens later in Load.
            .Columns(0).DataPropertyName = "Sel"

            ' 表示ボタン
            MyDGVButton1.Name = "表示"
            MyDGVButton1.UseColumnTextForButtonValue = True
            MyDGVButton1.Text = "表示"
            .Columns.Add(MyDGVButton1)

            ' 削除ボタン
            MyDGVButton2.Name = "削除"
            MyDGVButton2.UseColumnTextForButtonValue = True
            MyDGVButton2.Text = "削除"
            .Columns.Add(MyDGVButton2)

            ' 表示項目
            .Columns.Add("写真ファイル名", "写真ファイル名")
            .Columns(3).DataPropertyName = "FileNameE"
            .Columns(3).ReadOnly = True   'フォント文字列に引っかかるため読み取り専用とする
            .Columns.Add("写真ファイル日本語名", "写真ファイル日本語名")
            .Columns(4).DataPropertyName = "FileNameJ"
            MyDGVCombo.Name = "写真-大分類"
            .Columns.Add(MyDGVCombo)

            .Columns(5).DataPropertyName = "Daibunrui"
            .Columns.Add("写真区分", "写真区分")
            .Columns(6).DataPropertyName = "ShaKubun"
            .Columns.Add("工種", "工種")
            .Columns(7).DataPropertyName = "KoShu"
            .Columns.Add("種別", "種別")
            .Columns(8).DataPropertyName = "Shubetu"
            .Columns.Add("細別", "細別")
            .Columns(9).DataPropertyName = "Saibetu"
            .Columns.Add("写真タイトル", "写真タイトル")
            .Columns(10).DataPropertyName = "ShaTitle"

            ' 参考図ボタン
            MyDGVButton3.Name = "参考図"
            MyDGVButton3.UseColumnTextForButtonValue = True
            MyDGVButton3.Text = "参考図"
            .Columns.Add(MyDGVButton3)

            ' Under these two VersionStr values a place column is inserted at 12, which pushes
            ' date and 代表写真 one index to the right. Col_Daihyo records where the check box ended
            ' up. MakeXML_D_Photo_Save writes 撮影箇所 under the same condition.
            If VersionStr = "K2016-02" Or VersionStr = "K2020-04" Then 'バージョン 2016-02　or 2020-04の場合

                .Columns.Add("撮影箇所", "撮影箇所")
                .Columns(12).DataPropertyName = "Place"
                .Columns.Add("撮影年月日", "撮影年月日")
                .Columns(13).DataPropertyName = "Date"
                MyDGVCheckDaihyo.Name = "代表写真"
                .Columns.Add(MyDGVCheckDaihyo)
                .Columns(14).DataPropertyName = "Daihyo"
                Col_Daihyo = 14

            Else '上記以外

                .Columns.Add("撮影年月日", "撮影年月日")
                .Columns(12).DataPropertyName = "Date"
                MyDGVCheckDaihyo.Name = "代表写真"
                .Columns.Add(MyDGVCheckDaihyo)
                .Columns(13).DataPropertyName = "Daihyo"
                Col_Daihyo = 13
            End If

            ' 空列設定
            .Columns(0).Width = 40
            .Columns(1).Width = 40
            ' Column 2, the per-row delete button, is hidden; rows are deleted through the Sel
            ' check boxes and cmdDel instead. KeyDown's paste steps over hidden columns, so pasted
            ' text never lands here.
            .Columns(2).Visible = False

            .AllowUserToResizeRows = False
            .AllowUserToAddRows = False

            ' AutoGenerateColumns has to be False before DataSource is set; otherwise binding adds
            ' a column for every table column that has no designed column.
            .AutoGenerateColumns = False
            ' The loop starts at 1, so the Sel header keeps its default alignment.
            For i = 1 To .Columns.Count - 1
                .Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Next

            Me.DataGridView1.Visible = True
            .AllowDrop = True

        End With

    End Sub

    ''' <summary>
    ''' Column order for DataGridView2 is 0 削除, 1 表示, 2 photo file name, 3 drawing file name, 4
    ''' Japanese name, 5 title; the two buttons are in the reverse order of DataGridView1. Column 3
    ''' is the one ShowPhoto_Sanko, RemoveFile_Sanko and the click handler use to build file paths.
    ''' </summary>
    Private Sub DesignDataGrid_Sanko()
        Dim MyDGVButton1 As System.Windows.Forms.DataGridViewButtonColumn      '削除ボタン
        Dim MyDGVButton2 As System.Windows.Forms.DataGridViewButtonColumn


        ' データグリッド作成
        Dim i As Integer

        With DataGridView2

            ' 選択列
            Me.DataGridView2.Visible = False
            .RowHeadersVisible = False

            ' 削除ボタン
            MyDGVButton1 = New System.Windows.Forms.DataGridViewButtonColumn
            MyDGVButton1.Name = "削除"
            MyDGVButton1.UseColumnTextForButtonValue = True
            MyDGVButton1.Text = "削除"
            .Columns.Add(MyDGVButton1)

            ' 表示ボタン
            MyDGVButton2 = New System.Windows.Forms.DataGridViewButtonColumn
            MyDGVButton2.Name = "表示"
            MyDGVButton2.UseColumnTextForButtonValue = True
            MyDGVButton2.Text = "表示"
            .Columns.Add(MyDGVButton2)

            ' 表示項目
            .Columns.Add("写真ファイル名", "写真ファイル名")
            .Columns(2).DataPropertyName = "ParentFileName"
            .Columns(2).ReadOnly = True   'フォント文字列に引っかかるため読み取り専用とする
            .Columns.Add("参考図ファイル名", "参考図ファイル名")
            .Columns(3).DataPropertyName = "SankouFNameE"
            .Columns(3).ReadOnly = True   'フォント文字列に引っかかるため読み取り専用とする
            .Columns.Add("参考図ファイル日本語名", "参考図ファイル日本語名")
            .Columns(4).DataPropertyName = "SankouFNameJ"
            .Columns.Add("参考図タイトル", "参考図タイトル")
            .Columns(5).DataPropertyName = "SankouTitle"


            ' 空列設定
            .Columns(0).Width = 40
            .Columns(1).Width = 40
            .Columns(2).Width = 200
            .Columns(3).Width = 200
            .Columns(4).Width = 200
            .Columns(5).Width = 200

            .AllowUserToResizeRows = False
            .AllowUserToAddRows = False

            .AutoGenerateColumns = False
            For i = 1 To .Columns.Count - 1
                .Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Next

            Me.DataGridView2.Visible = True
            .AllowDrop = True

        End With

    End Sub

    ''' <summary>
    ''' Compares the photo and drawing folders with the tables in four passes, each with its own
    ''' progress range. Pass 1 records photo files that no grid row names. Pass 2 offers to delete
    ''' drawing files that no drawing row names. Pass 3 records grid rows whose photo file is
    ''' absent. Pass 4 warns about, and deletes, drawing rows whose file is absent. Problems
    ''' recorded in passes 1 and 3 go to FrmPhotoPicErr at the end.
    ''' </summary>
    Private Sub CheckData()
        Dim dlgR = New WaitDialog

        Try
            Dim i As Integer
            Dim dRow As DataRow
            Dim PicFolder As String = ""
            Dim DraFolder As String = ""
            Dim FolderStr As String = ""
            Dim FolderStr1 As String = ""
            Dim ErrCnt As Integer = 0
            Dim MyAllFilesPic() As String = Nothing
            Dim MyAllFilesDraw() As String = Nothing

            ' Every comparison below accepts a match in either of two folders: the one from
            ' GetDelPhotoFolderPath or the one from GetRealFolderPath for the same sub folder.
            PicFolder = GetDelPhotoFolderPath(M_Path.SubFolder.PHOTO_PIC)
            DraFolder = GetDelPhotoFolderPath(M_Path.SubFolder.PHOTO_DRA)

            'フォーム
            dlgR.Owner = Me
            dlgR.MainMsg = "処理中"
            dlgR.SubMsg = "データチェック中……"
            dlgR.ProgressMin = 0
            dlgR.ProgressStep = 1
            Me.Enabled = False
            dlgR.Show()

            ' Directory.GetFiles returns the folder path joined with each name. The comparisons
            ' below join the same way, so they also match under Mono, and match only when the
            ' folder paths have no trailing backslash.
            If IO.Directory.Exists(PicFolder) Then
                MyAllFilesPic = Directory.GetFiles(PicFolder)
            End If
            If IO.Directory.Exists(DraFolder) Then
                MyAllFilesDraw = Directory.GetFiles(DraFolder)
            End If

            '**************************************************************************************************
            '写真管理フォルダ内にデータテーブルに存在しないファイルがないかをチェックする
            '**************************************************************************************************
            If MyAllFilesPic Is Nothing = False Then
                ' If the photo folder does not exist, MyAllFilesPic stays Nothing and this pass is
                ' skipped. Pass 3 then reports every grid row as missing.
                dlgR.SubMsg = "データチェック中(1/4)"
                Dim Counter As Integer = MyAllFilesPic.Length
                dlgR.ProgressMax = Counter
                dlgR.ProgressValue = 0
                Dim pCounter As Integer = 0
                For Each FName As String In MyAllFilesPic
                    Dim Flag As Boolean = False

                    ' Each file is compared against every grid row, so the pass costs files times
                    ' rows comparisons. At this point no tree filter has been applied, so the grid
                    ' shows all rows.
                    For i = 0 To DataGridView1.RowCount - 1
                        FolderStr = IO.Path.Combine(PicFolder, DataGridView1(3, i).Value)
                        FolderStr1 = IO.Path.Combine(GetRealFolderPath(M_Path.SubFolder.PHOTO_PIC), DataGridView1(3, i).Value)
                        If FName = FolderStr Or FName = FolderStr1 Then
                            Flag = True
                            Exit For
                        End If
                    Next

                    ' A file with no row gets dsRow -1 and an empty Serial. ErrCnt continues
                    ' across passes 1 and 3: two such files followed by one missing photo give
                    ' ErrRow 1, 2 and 3.
                    If Flag = False Then
                        dRow = dTable_Photo_Err.NewRow()
                        dTable_Photo_Err.Rows.Add(dRow)
                        dRow("Sel") = False
                        dRow("Serial") = ""
                        dRow("FileNameJ") = System.IO.Path.GetFileName(FName)

                        dRow("dsRow") = -1
                        ErrCnt += 1
                        dRow("ErrRow") = ErrCnt
                    End If

                    If dlgR.IsAborting Then
                        Exit For
                    End If
                    If Counter <> 0 Then
                        dlgR.ProgressMsg = CInt((pCounter * 100) / Counter).ToString & _
                                           "%　（" & pCounter.ToString & " / " & Counter & " 件）"
                    End If
                    Application.DoEvents()
                    pCounter += 1
                    dlgR.PerformStep()
                Next
            End If


            '*******************************************************************************************
            ' 参考図フォルダ内にデータテーブルに存在しないファイルがないかをチェックする
            '*******************************************************************************************
            If MyAllFilesDraw Is Nothing = False Then
                dlgR.SubMsg = "データチェック中(2/4)"
                Dim Counter As Integer = MyAllFilesDraw.Length
                dlgR.ProgressMax = Counter
                dlgR.ProgressValue = 0
                Dim pCounter As Integer = 0
                For Each FName As String In MyAllFilesDraw
                    Dim Flag As Boolean = False

                    For i = 0 To dTable_Sanko.Rows.Count - 1
                        FolderStr = IO.Path.Combine(DraFolder, dTable_Sanko.Rows(i)("SankouFNameE"))
                        FolderStr1 = IO.Path.Combine(GetRealFolderPath(M_Path.SubFolder.PHOTO_DRA), dTable_Sanko.Rows(i)("SankouFNameE"))
                        If FName = FolderStr Or FName = FolderStr1 Then
                            Flag = True
                            Exit For
                        End If
                    Next

                    ' Unlike photos, drawing files with no row are not listed. The user is asked
                    ' about each one at once, and the file is deleted through DeleteFile only on
                    ' Yes and only if it still exists.
                    If Flag = False Then
                        If (MessageBox.Show("写真管理ファイル（XMLファイル）に記述のないファイル(" & System.IO.Path.GetFileName(FName) & "）が存在します。" & _
                                          "このファイルを削除しますか？", "写真フォルダの確認", _
                                            System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Yes) AndAlso _
                                            System.IO.File.Exists(FName) = True Then
                            DeleteFile(FName)
                        End If

                    End If

                    If dlgR.IsAborting Then
                        Exit For
                    End If
                    If Counter <> 0 Then
                        dlgR.ProgressMsg = CInt((pCounter * 100) / Counter).ToString & _
                                           "%　（" & pCounter.ToString & " / " & Counter & " 件）"
                    End If
                    Application.DoEvents()
                    pCounter += 1
                    dlgR.PerformStep()

                Next
            End If


            '***************************************************************************************************
            '写真管理ファイル（XMLファイル）に記述のあるファイルが実体としても存在するかチェック（写真）
            '**************************************************************************************************
            dlgR.SubMsg = "データチェック中(3/4)"
            ' Pass 3 measures progress in grid rows; with no rows the range is zero and the
            ' percentage text is skipped.
            Dim Counter3 As Integer = IIf(DataGridView1.RowCount > 0, DataGridView1.RowCount, 0)
            dlgR.ProgressMax = Counter3
            dlgR.ProgressValue = 0
            Dim pCounter3 As Integer = 0
            ' Pass 3 walks grid rows by index, so dsRow records a position in DataGridView1 at
            ' this moment. FrmPhotoPicErr later receives that index together with dTable_Photo.
            For i = 0 To DataGridView1.RowCount - 1
                Dim Flag As Boolean = False
                FolderStr = IO.Path.Combine(PicFolder, DataGridView1(3, i).Value)
                FolderStr1 = IO.Path.Combine(GetRealFolderPath(M_Path.SubFolder.PHOTO_PIC), DataGridView1(3, i).Value)
                If MyAllFilesPic Is Nothing = False Then
                    For Each FName As String In MyAllFilesPic
                        If FName = FolderStr Or FName = FolderStr1 Then
                            Flag = True
                            Exit For
                        End If

                        If dlgR.IsAborting Then
                            Exit For
                        End If
                    Next
                End If

                If Flag = False Then
                    dRow = dTable_Photo_Err.NewRow()
                    dTable_Photo_Err.Rows.Add(dRow)
                    dRow("Sel") = False
                    ' Serial gets the first three characters of the file name, its sequence
                    ' prefix, only when the name is longer than three characters; otherwise it
                    ' stays DBNull.
                    If DataGridView1(3, i).Value.ToString.Length > 3 Then
                        dRow("Serial") = DataGridView1(3, i).Value.ToString.Substring(0, 3)
                    End If
                    dRow("FileNameJ") = ""
                    dRow("dsRow") = i
                    ErrCnt += 1
                    dRow("ErrRow") = ErrCnt
                End If

                If dlgR.IsAborting Then
                    Exit For
                End If
                If Counter3 <> 0 Then
                    dlgR.ProgressMsg = CInt((pCounter3 * 100) / Counter3).ToString & _
                                       "%　（" & pCounter3.ToString & " / " & Counter3 & " 件）"
                End If
                Application.DoEvents()
                pCounter3 += 1
                dlgR.PerformStep()
            Next

            '**************************************************************************************************
            '写真管理ファイル（XMLファイル）に記述のあるファイルが実体としても存在するかチェック(参考図)
            '**************************************************************************************************
            dlgR.SubMsg = "データチェック中(4/4)"
            Dim Counter4 As Integer = IIf(dTable_Sanko.Rows.Count > 0, dTable_Sanko.Rows.Count - 1, 0)
            dlgR.ProgressMax = Counter4
            dlgR.ProgressValue = 0
            Dim pCounter4 As Integer = 0
            ' The loop runs backwards because Delete on a row that is still Added, as every row
            ' read by SetData is, removes it from Rows at once. Counting down keeps the indices
            ' not yet visited valid.
            For i = dTable_Sanko.Rows.Count - 1 To 0 Step -1
                Dim Flag As Boolean = False
                FolderStr = IO.Path.Combine(DraFolder, dTable_Sanko.Rows(i)("SankouFNameE"))
                FolderStr1 = IO.Path.Combine(GetRealFolderPath(M_Path.SubFolder.PHOTO_DRA), dTable_Sanko.Rows(i)("SankouFNameE"))
                If MyAllFilesDraw Is Nothing = False Then
                    For Each FName As String In MyAllFilesDraw
                        If FName = FolderStr Or FName = FolderStr1 Then
                            Flag = True
                            Exit For
                        End If

                        If dlgR.IsAborting Then
                            Exit For
                        End If
                    Next
                End If

                If Flag = False Then
                    ' One warning dialog is shown per missing drawing, and the row is then removed
                    ' from the drawing table.
                    MessageBox.Show("(" & System.IO.Path.GetFileName(FolderStr) & "）が、見つかりません。写真フォルダを確認して、登録する必要があれば再登録してください。", "写真フォルダの確認", _
                                            System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
                    dTable_Sanko.Rows(i).Delete()
                End If

                If dlgR.IsAborting Then
                    Exit For
                End If
                If Counter4 <> 0 Then
                    dlgR.ProgressMsg = CInt((pCounter4 * 100) / Counter4).ToString & "%　（" & pCounter4.ToString & " / " & Counter4 & " 件）"
                End If
                Application.DoEvents()
                pCounter4 += 1
                dlgR.PerformStep()
            Next


            ' The closing text reports abort or completion. The short sleep leaves that text on
            ' screen briefly before the dialog closes and the form is enabled again.
            If dlgR.DialogResult = DialogResult.Abort Then
                dlgR.SubMsg = "処理を中断しました。"
            Else
                dlgR.SubMsg = "処理を完了しました。"
                dlgR.ProgressMsg = "100%　（4 / 4）"
            End If

            Application.DoEvents()
            Thread.Sleep(100)
            Me.Activate()

            dlgR.Close()
            Me.Enabled = True

            '**************************************************************************
            ' Errチェック
            '**************************************************************************

            If Me.dTable_Photo_Err.Rows.Count > 0 Then
                ' FrmPhotoPicErr is shown modally only when pass 1 or pass 3 recorded something.
                ' It receives this form's error table and dTable_Photo, with DelFlag_Str set to
                ' "Photo".
                FrmPhotoPicErr.DelFlag_Str = "Photo"
                FrmPhotoPicErr.MyTableErr = Me.dTable_Photo_Err
                FrmPhotoPicErr.MyTable_Ori = dTable_Photo
                FrmPhotoPicErr.ShowDialog()
            End If

        Catch exp As Exception
            ErrorLog.WriteErrorLog(exp.ToString, Nothing)
            MessageBox.Show(exp.Message + "エラーの詳細はLogフォルダに保存されました。", "エラー")
            ' After an exception the dialog is closed and the form is re-enabled, so the window is
            ' not left disabled.
            Me.Activate()
            dlgR.Close()
            Me.Enabled = True
        End Try

    End Sub

    'ファイル追加（1件）
    Private Sub SetFile(ByVal MyFullPath As String)
        ' Appends one photo row for a source file: sequence number, prefixed file name, Japanese
        ' name, title, EXIF date and, when a tree node has been selected, its classification. It
        ' only fills the table. The caller has to call CopyFile straight afterwards, because
        ' CopyFile takes the target name from the last table row.
        Try
            Dim dRow As DataRow
            Dim RowCnt As Integer
            Dim LetterCode As Integer
            Dim PrefixLetter As String

            ' 2020.2.4 設定件数早見表
            If dTable_Photo.Rows.Count >= 3599 Then
                ' With 3599 rows already present the add is refused and FlagOver is raised. The
                ' highest sequence a new row can get is therefore 3599, whose prefix is Z99, the
                ' last letter the prefix scheme reaches.
                MessageBox.Show("制限枚数を超えたので登録できません。", "ファイルの登録", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
                FlagOver = True
                Exit Sub
            End If


            dRow = dTable_Photo.NewRow()
            dTable_Photo.Rows.Add(dRow)
            RowCnt = dTable_Photo.Rows.Count - 1
            dTable_Photo.Rows(RowCnt).Item("Sel") = False

            ' Serial and Num take the new row count: with 5 rows already present, the new row gets
            ' 6 and the prefix 006. This gives unique numbers only while existing rows run from 1
            ' to n without gaps, as ReNumbering leaves them.
            dTable_Photo.Rows(RowCnt).Item("Serial") = dTable_Photo.Rows.Count
            dTable_Photo.Rows(RowCnt).Item("Num") = dTable_Photo.Rows.Count


            ' Below 1000 the prefix is the zero-padded count. From 1000 on, the letter is
            ' Chr(hundreds + 55), so 10 hundreds give A, followed by the last two digits: 1000
            ' gives A00, and 1234 gives 12 + 55 = 67, C, so C34. ReNumbering builds prefixes the
            ' same way.
            If dTable_Photo.Rows.Count < 1000 Then
                dTable_Photo.Rows(RowCnt).Item("FileNameE") = Format(dTable_Photo.Rows.Count, "000") & System.IO.Path.GetFileName(MyFullPath)
            Else
                LetterCode = Fix(dTable_Photo.Rows.Count / 100) + 55
                PrefixLetter = Chr(LetterCode)
                dTable_Photo.Rows(RowCnt).Item("FileNameE") = PrefixLetter & Format(dTable_Photo.Rows.Count, "0000").Substring(2, 2) & System.IO.Path.GetFileName(MyFullPath)
            End If

            If dTable_Photo.Rows(RowCnt).Item("FileNameE") Is Nothing Then
                dTable_Photo.Rows(RowCnt).Item("FileNameE") = "ファイル名未取得"
            End If

            dTable_Photo.Rows(RowCnt).Item("FileNameJ") = System.IO.Path.GetFileName(MyFullPath)
            If dTable_Photo.Rows(RowCnt).Item("FileNameJ") Is Nothing Then
                dTable_Photo.Rows(RowCnt).Item("FileNameJ") = "ファイル日本語名未取得"
            End If

            If MODE_Index_C = True Then   'CALS、その他用（必須項目）
                dTable_Photo.Rows(RowCnt).Item("Daibunrui") = "工事"
            End If

            ' A file name with nothing before its extension gives an empty title, which is
            ' replaced by a placeholder text.
            dTable_Photo.Rows(RowCnt).Item("ShaTitle") = IO.Path.GetFileNameWithoutExtension(MyFullPath)
            If dTable_Photo.Rows(RowCnt).Item("ShaTitle") = "" Then
                dTable_Photo.Rows(RowCnt).Item("ShaTitle") = "タイトル未取得"
            End If

            ' The date is read from the source file with GetExifDate, before the copy is made.
            dTable_Photo.Rows(RowCnt).Item("Date") = GetExifDate(MyFullPath)

            Dim MyBun As Integer

            ' MyArray holds the last selected tree path, and UBound gives its depth. A top-level
            ' node (0) sets only 大分類, and only if it is in Daibunrui_Str; otherwise it sets it to
            ' empty. Deeper nodes copy each level into its column, up to 細別. A six-level path also
            ' stops at 細別, so the title taken from the file name is kept. With no selection yet,
            ' the values set above stay.
            If MyArray Is Nothing Then
            Else
                MyBun = UBound(MyArray)
                Select Case MyBun
                    Case 0
                        Dim flag As Boolean = False
                        Dim i As Integer

                        For i = 0 To Daibunrui_Str.Length - 1
                            If MyArray(0) = Daibunrui_Str(i) Then
                                flag = True
                                Exit For
                            End If
                        Next

                        If flag = False Then
                            MyArray(0) = ""
                        End If

                        dTable_Photo.Rows(RowCnt).Item("Daibunrui") = MyArray(0)
                    Case 1
                        dTable_Photo.Rows(RowCnt).Item("Daibunrui") = MyArray(0)
                        dTable_Photo.Rows(RowCnt).Item("ShaKubun") = MyArray(1)
                    Case 2
                        dTable_Photo.Rows(RowCnt).Item("Daibunrui") = MyArray(0)
                        dTable_Photo.Rows(RowCnt).Item("ShaKubun") = MyArray(1)
                        dTable_Photo.Rows(RowCnt).Item("KoShu") = MyArray(2)
                    Case 3
                        dTable_Photo.Rows(RowCnt).Item("Daibunrui") = MyArray(0)
                        dTable_Photo.Rows(RowCnt).Item("ShaKubun") = MyArray(1)
                        dTable_Photo.Rows(RowCnt).Item("KoShu") = MyArray(2)
                        dTable_Photo.Rows(RowCnt).Item("Shubetu") = MyArray(3)
                    Case 4
                        dTable_Photo.Rows(RowCnt).Item("Daibunrui") = MyArray(0)
                        dTable_Photo.Rows(RowCnt).Item("ShaKubun") = MyArray(1)
                        dTable_Photo.Rows(RowCnt).Item("KoShu") = MyArray(2)
                        dTable_Photo.Rows(RowCnt).Item("Shubetu") = MyArray(3)
                        dTable_Photo.Rows(RowCnt).Item("Saibetu") = MyArray(4)
                    Case 5
                        dTable_Photo.Rows(RowCnt).Item("Daibunrui") = MyArray(0)
                        dTable_Photo.Rows(RowCnt).Item("ShaKubun") = MyArray(1)
                        dTable_Photo.Rows(RowCnt).Item("KoShu") = MyArray(2)
                        dTable_Photo.Rows(RowCnt).Item("Shubetu") = MyArray(3)
                        dTable_Photo.Rows(RowCnt).Item("Saibetu") = MyArray(4)
                End Select
            End If

        Catch exp As Exception
            ErrorLog.WriteErrorLog(exp.ToString, Nothing)
            MessageBox.Show(exp.Message + "エラーの詳細はLogフォルダに保存されました。", "エラー")
        End Try

    End Sub

    ''' <summary>
    ''' Entering the 大分類 combo cell sends F4, which opens its drop-down list at once instead of
    ''' needing a second click.
    ''' </summary>
    Private Sub DataGridView1_CellEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        Dim dgv As DataGridView = CType(sender, DataGridView)
        ' 列「写真-大分類」におけるコンボボックスのドロップダウン処理
        If dgv.Columns(e.ColumnIndex).Name = "写真-大分類" AndAlso _
           TypeOf dgv.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumn Then
            SendKeys.Send("{F4}")
        End If
    End Sub

    ''' <summary>
    ''' Adds dropped files as photos one at a time, under a progress dialog. Drops are refused while
    ''' cmdFileAdd is disabled, which a header-click sort causes, and the message tells the user to
    ''' select the 写真管理 node first.
    ''' </summary>
    Private Sub DataGridView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragDrop
        Dim FileNames As String()
        Dim i As Integer

        Try

            ' ドロップされたファイル(Array)を取得
            FileNames = CType(e.Data.GetData(DataFormats.FileDrop), String())


            '追加機能のメニューが使用不可であればドロップ処理を行わない(画像の並び替え状態か、コピーモードの時)
            If cmdFileAdd.Enabled = False Then
                MessageBox.Show("並び替え表示時には、ファイルを追加できません。" & vbCrLf & _
                                "「写真管理」ボタンを押して絞り込み表示を解除してから" & vbCrLf & _
                                "ファイルを追加してください。", "ファイルの登録", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                Exit Sub
            End If
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Dim dlgR = New WaitDialog
            Dim Counter As Integer = FileNames.Length
            dlgR.Owner = Me
            dlgR.MainMsg = "処理中"
            dlgR.SubMsg = "写真登録中……"
            dlgR.ProgressMax = Counter
            dlgR.ProgressMin = 0
            dlgR.ProgressStep = 1
            dlgR.ProgressValue = 0
            Me.Enabled = False
            dlgR.Show()

            ' Folders in the drop are skipped, and so are files for which IsExistFile_Common
            ' returns True. Every other file goes through SetFile and then CopyFile.
            For i = 0 To FileNames.Length - 1
                If IsFolder_DragDrop(FileNames(i)) = False Then
                    If IsExistFile_Common(FileNames(i), M_Path.SubFolder.PHOTO_PIC) = False Then  'コモンチェック後、DataGridにセット
                        SetFile(FileNames(i))

                        ' When SetFile refused the file at the row limit, no row was added, so
                        ' CopyFile must not run. The batch is marked aborted and stops.
                        If FlagOver Then
                            FlagOver = False
                            dlgR.DialogResult = System.Windows.Forms.DialogResult.Abort
                            Exit For
                        End If
                        ' CopyFile names the copy after the last table row, which is the row
                        ' SetFile has just added.
                        CopyFile(FileNames(i))
                    End If
                End If

                ' Aborting stops after the current file; files already added stay in the table and
                ' in the folder.
                If dlgR.IsAborting Then
                    Exit For
                End If
                If Counter <> 0 Then
                    dlgR.ProgressMsg = CInt((i * 100) / Counter).ToString & _
                                       "%　（" & i.ToString & " / " & Counter & " 件）"
                End If
                Application.DoEvents()

                dlgR.PerformStep()
            Next

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            If dlgR.DialogResult = DialogResult.Abort Then
                dlgR.SubMsg = "処理を中断しました。"
            Else
                dlgR.SubMsg = "処理を完了しました。"
                dlgR.ProgressMsg = "100%　（" & Counter & " / " & Counter & " 件）"
            End If
            Application.DoEvents()
            Thread.Sleep(100)
            Me.Activate()

            dlgR.Close()
            Me.Enabled = True


            ' The scroll bars are turned off and on so the grid recomputes them for the new row
            ' count. The first visible row is then put back so the view does not jump.
            Dim MyIdx As Integer
            MyIdx = DataGridView1.FirstDisplayedScrollingRowIndex
            DataGridView1.ScrollBars = ScrollBars.None
            DataGridView1.ScrollBars = ScrollBars.Both
            If MyIdx >= 0 Then
                DataGridView1.FirstDisplayedScrollingRowIndex = MyIdx
            End If

        Catch exp As Exception
            ErrorLog.WriteErrorLog(exp.ToString, Nothing)
            MessageBox.Show(exp.Message + "エラーの詳細はLogフォルダに保存されました。", "エラー")
        End Try


    End Sub

    ''' <summary>
    ''' A copy is allowed only when every dragged item is an existing file. A folder or a missing
    ''' path leaves Effect at None, which refuses the whole set.
    ''' </summary>
    Private Sub DataGridView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragEnter

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())

            For i As Integer = 0 To files.Length - 1
                If System.IO.File.Exists(files(i)) = False Then
                    Exit Sub
                End If
            Next

            e.Effect = DragDropEffects.Copy
        End If

    End Sub

    Private Sub DataGridView1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragOver

        ' The drop copies the photos, so a drop accepted in DragEnter stays a Copy.
        If e.Effect <> DragDropEffects.None AndAlso (e.AllowedEffect And DragDropEffects.Copy) = DragDropEffects.Copy Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Writes the XML from the current tables and confirms with a message. The message appears even
    ''' when MakeXML_D_Photo_Save returned early because the photo folder does not exist.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click

        MakeXML_D_Photo_Save()
        MessageBox.Show("管理ファイルを作成／更新しました", "管理ファイルの作成", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Copies the source into the photo folder under the FileNameE of the last table row,
    ''' overwrites any file of that name, and clears the read-only attribute on the copy. If the
    ''' source already is that path, nothing is copied. A failure is logged and shown, but the table
    ''' row stays.
    ''' </summary>
    Private Sub CopyFile(ByVal FileNameOriginal As String)

        Try

            Dim fileCopyTo As String = GetFolderPath(M_Path.SubFolder.PHOTO_PIC) & "\" & dTable_Photo.Rows(dTable_Photo.Rows.Count - 1).Item("FileNameE")
            Dim dir As System.IO.DirectoryInfo = System.IO.Directory.GetParent(fileCopyTo)

            If FileNameOriginal = fileCopyTo Then '同じだった場合は何もしない
                Return
            End If
            If Not dir.Exists Then 'ディレクトリがない場合は作成する。
                System.IO.Directory.CreateDirectory(dir.FullName)
            End If
            System.IO.File.Copy(FileNameOriginal, fileCopyTo, True)
            ChangeAttribute_ReadOnly_To_Normal(fileCopyTo)

        Catch exp As Exception
            ErrorLog.WriteErrorLog(exp.ToString, Nothing)
            MessageBox.Show(exp.Message + "エラーの詳細はLogフォルダに保存されました。", "エラー")
        End Try
    End Sub

    ''' <summary>
    ''' 表示 opens the photo in its associated program. If the photo is not in the working photo
    ''' folder and both copy and view modes are on, the real folder is tried instead. 参考図 filters
    ''' the drawing grid to this photo, stores its name in ParentFileName and opens tab 1 through
    ''' the SankouButton pass.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Dim dgv As DataGridView = CType(sender, DataGridView)
        '写真の表示実行
        If dgv.Columns(e.ColumnIndex).Name = "表示" Then
            If e.RowIndex <> -1 Then
                Dim MyPro As System.Diagnostics.Process = New System.Diagnostics.Process
                Dim MyPath As String = ""
                MyPath = GetFolderPath(M_Path.SubFolder.PHOTO_PIC) & "\" & DataGridView1(3, e.RowIndex).Value

                If System.IO.File.Exists(MyPath) = False Then
                    If IS_MODE_COPY = True AndAlso IS_MODE_PHOTO_VIEW = True Then
                        MyPath = GetRealFolderPath(M_Path.SubFolder.PHOTO_PIC) & "\" & DataGridView1(3, e.RowIndex).Value
                    End If
                End If

                If System.IO.File.Exists(MyPath) = True Then
                    SetOpenFile(MyPro.StartInfo, MyPath)
                    MyPro.Start()
                    MyPro.Dispose()
                End If
            End If
        ElseIf dgv.Columns(e.ColumnIndex).Name = "参考図" Then
            If e.RowIndex <> -1 Then
                If IsDBNull(DataGridView1.Item(3, DataGridView1.CurrentCell.RowIndex).Value) = False Then
                    ParentFileName = DataGridView1(3, DataGridView1.CurrentCell.RowIndex).Value
                    TableFilter_Sanko(ParentFileName)
                    SankouButton = True
                    TabControl1.SelectedIndex = 1
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Ticks Sel on every row the grid currently shows, so under a tree filter only the filtered
    ''' rows are selected.
    ''' </summary>
    Private Sub cmdSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click
        With DataGridView1
            For i = 0 To .Rows.Count - 1
                .Item(0, i).Value = True
            Next
        End With
    End Sub

    Private Sub cmdResetAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdResetAll.Click
        With DataGridView1
            For i = 0 To .Rows.Count - 1
                .Item(0, i).Value = False
            Next
        End With
    End Sub

    ''' <summary>
    ''' Makes Sel mirror 代表写真 on each shown row: ticked rows become selected, while unticked and
    ''' DBNull rows are deselected.
    ''' </summary>
    Private Sub cmdDaihyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDaihyo.Click
        With DataGridView1
            For i = 0 To .Rows.Count - 1
                .Item(0, i).Value = False
                If IsDBNull(.Item(Col_Daihyo, i).Value) = False Then
                    If .Item(Col_Daihyo, i).Value = True Then
                        .Item(0, i).Value = True
                    End If
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Deletes every row whose Sel is ticked, working from the bottom up so a removal does not
    ''' shift the rows still to visit. j tracks the current row: each deleted row above it moves it
    ''' up by one, so current row 5 with rows 1 and 3 deleted ends at 3. After renumbering, an empty
    ''' grid rebuilds the tree and shows all rows. Otherwise the same column in row j is selected
    ''' and scrolled to, clamped to the last row.
    ''' </summary>
    Private Sub cmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDel.Click
        Dim rtn As Boolean
        Dim i As Integer
        Dim j As Integer = -1
        Dim k As Integer = -1

        If MessageBox.Show("選択された写真を削除しますか？", "ファイルの削除", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Warning) = _
             System.Windows.Forms.DialogResult.Yes Then

            If DataGridView1.CurrentCell IsNot Nothing Then
                j = DataGridView1.CurrentCell.RowIndex
                k = DataGridView1.CurrentCell.ColumnIndex
            End If

            With DataGridView1
                For i = .Rows.Count - 1 To 0 Step -1
                    If .Item(0, i).Value = True Then
                        rtn = RemoveFile(i)
                        If rtn = True Then
                            ' j moves only when RemoveFile reports True, that is, when the row
                            ' really went. False means the file could not be deleted or the photo
                            ' folder is absent.
                            If i < j Then
                                j -= 1
                            End If
                        End If
                    End If
                Next
            End With

            ' ReNumbering runs even when nothing was deleted. It closes any gaps in the sequence
            ' and renames the files on disk to match.
            ReNumbering()   'ファイルの再ナンバリング

            If DataGridView1.RowCount < 1 Then
                MakeTreeView(TreeUpdate())   'ツリービューの再整理
                TableFilter("FileNameE Is Not Null")
            Else
                If DataGridView1.RowCount - 1 < j Then
                    j = DataGridView1.RowCount - 1
                End If

                DataGridView1.ClearSelection()
                DataGridView1.Item(k, j).Selected = True
                DataGridView1.FirstDisplayedScrollingRowIndex = j
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes one grid row's photo together with everything attached to it. First every drawing
    ''' whose parent is this photo is removed through the filtered drawing grid, then the photo file
    ''' and its row. If the photo file is already absent, the row is still removed. Returns True
    ''' only when the row was removed.
    ''' </summary>
    Private Function RemoveFile(ByVal NowRow As Integer) As Boolean
        '基本形としては、ファイル名チェック、重複チェック、コモンチェックをもとに処理しておけば
        '情報開示などの複数入力時にトラブルを起こしにくい。
        '
        Try
            '写真表示が終了しているかの確認
            Dim i As Integer
            Dim MyPath As String
            Dim PhotoPath As String

            ' The drawing preview is cleared before any drawing file is deleted.
            ClearPicSub()

            With DataGridView1
                ' 参考図プラットフォーム更新
                If IsDBNull(.Item(3, NowRow).Value) = False Then
                    PhotoPath = .Item(3, NowRow).Value
                    ' Filtering DataGridView2 to this photo lets RemoveFile_Sanko address its
                    ' drawings by grid index. They are removed from last to first so the indices
                    ' stay valid.
                    TableFilter_Sanko(PhotoPath)

                    If DataGridView2.RowCount > 0 Then
                        For i = DataGridView2.RowCount - 1 To 0 Step -1
                            RemoveFile_Sanko(i)
                        Next
                    End If
                End If

                ' If the photo folder does not exist, nothing is removed and the function returns
                ' its default False. The caller then leaves its row index unchanged.
                ' Rows are deleted from the bound view, which Mono does not do for RemoveAt.
                If IO.Directory.Exists(GetFolderPath(M_Path.SubFolder.PHOTO_PIC)) Then
                    '対象ファイルパス作成
                    MyPath = GetFolderPath(M_Path.SubFolder.PHOTO_PIC) & "\" & .Item(3, NowRow).Value

                    ' If the file cannot be deleted, the row stays and False is returned, but the
                    ' photo's drawings have already been removed above.
                    If System.IO.File.Exists(MyPath) Then
                        If DeleteFile(MyPath) = True Then '削除処理
                            'ファイルが存在する場合
                            CType(.Rows(NowRow).DataBoundItem, DataRowView).Delete() '（DataGridの行削除）
                            RemoveFile = True
                        Else
                            RemoveFile = False
                            Exit Function
                        End If
                    Else
                        'ファイルが存在しない場合、データグリッド上から削除だけ行う(実ファイルが存在しないのはファイル抜けの表示があったときのみのはず)
                        '（ファイル操作無し）
                        '（DataGridの行削除）
                        CType(.Rows(NowRow).DataBoundItem, DataRowView).Delete()
                        RemoveFile = True
                    End If
                End If
            End With
        Catch exp As Exception
            ErrorLog.WriteErrorLog(exp.ToString, Nothing)
            MessageBox.Show(exp.Message + "エラーの詳細はLogフォルダに保存されました。", "エラー")
        End Try
    End Function

    ''' <summary>
    ''' Gives every row of dTable_Photo, in table order, the sequence i+1 and a matching prefix. It
    ''' renames the photo file on disk and points the drawings at the new name. For example, rows
    ''' 001a.jpg and 003b.jpg left after a deletion become 001a.jpg and 002b.jpg. Aborting leaves
    ''' later rows with their old numbers.
    ''' </summary>
    Private Sub ReNumbering()
        Dim dlgR = New WaitDialog

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim Counter As Integer = dTable_Photo.Rows.Count
            dlgR.Owner = Me
            dlgR.MainMsg = "処理中"
            dlgR.SubMsg = "連番再処理中……"
            dlgR.ProgressMax = Counter
            dlgR.ProgressMin = 0
            dlgR.ProgressStep = 1
            dlgR.ProgressValue = 0
            Me.Enabled = False
            dlgR.Show()

            'データ数Max999件の制限があるため連番処理を
            'アラビア数字と英数字のコンビネーションにする（3598枚用）

            Dim LetterCode As Integer
            Dim NewFileName As String = ""
            Dim MyFName As String = ""
            For i As Integer = 0 To dTable_Photo.Rows.Count - 1
                MyFName = dTable_Photo.Rows(i).Item("FileNameE").ToString


                ' Every FileNameE is taken to start with a three-character prefix. Mid(, 4) drops
                ' it and the new prefix goes in front; a shorter or empty name leaves the prefix
                ' alone.
                If i + 1 < 1000 Then
                    NewFileName = Format(((i + 1)), "000") & Mid(MyFName, 4)
                Else
                    ' From sequence 1000 on, SetFile's letter scheme applies: 1204 gives
                    ' Fix(12.04) + 55 = 67, C, then the digits 04, so C04.
                    LetterCode = Fix((i + 1) / 100) + 55
                    NewFileName = Chr(LetterCode) & Format(((i + 1)), "0000").Substring(2, 2)

                    NewFileName = NewFileName & Mid(MyFName, 4)

                End If

                ' RenamePhotoFile runs before the table takes the new name, because it finds the
                ' drawings by the old one.
                RenamePhotoFile(MyFName, NewFileName)
                dTable_Photo.Rows(i).Item("Num") = i + 1
                dTable_Photo.Rows(i).Item("Serial") = i + 1
                dTable_Photo.Rows(i).Item("FileNameE") = NewFileName

                If dlgR.IsAborting Then
                    Exit For
                End If
                If Counter <> 0 Then
                    dlgR.ProgressMsg = CInt(((i + 1) * 100) / Counter).ToString & _
                                       "%　（" & (i + 1).ToString & " / " & Counter & " 件）"
                End If
                Application.DoEvents()

                dlgR.PerformStep()
            Next
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            If dlgR.DialogResult = DialogResult.Abort Then
                dlgR.SubMsg = "処理を中断しました。"
            Else
                dlgR.SubMsg = "処理を完了しました。"
                dlgR.ProgressMsg = "100%　（" & Counter & " / " & Counter & " 件）"
            End If
            Application.DoEvents()
            Thread.Sleep(100)
            Me.Activate()

            dlgR.Close()
            Me.Enabled = True

            DataGridView1.ScrollBars = ScrollBars.None
            DataGridView1.ScrollBars = ScrollBars.Both
        Catch exp As Exception
            ErrorLog.WriteErrorLog(exp.ToString, Nothing)
            MessageBox.Show(exp.Message + "エラーの詳細はLogフォルダに保存されました。", "エラー")
            dlgR.Close()
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Changes ParentFileName on every drawing that points at the old name, then moves the file in
    ''' the photo folder if it exists; equal names do nothing. An IOException, for example when the
    ''' target name already exists, is only written to the console. ReNumbering still stores the new
    ''' name in the table.
    ''' </summary>
    Sub RenamePhotoFile(ByVal Str1 As String, ByVal Str2 As String)
        Try
            If Str1 = Str2 Then
                Exit Sub
            End If

            For i As Integer = 0 To dTable_Sanko.Rows.Count - 1
                If dTable_Sanko.Rows(i).Item("ParentFileName").ToString = Str1 Then
                    dTable_Sanko.Rows(i).Item("ParentFileName") = Str2
                End If
            Next

            Str1 = GetFolderPath(M_Path.SubFolder.PHOTO_PIC) & "\" & Str1
            Str2 = GetFolderPath(M_Path.SubFolder.PHOTO_PIC) & "\" & Str2
            If File.Exists(Str1) = True Then
                File.Move(Str1, Str2)
            End If
        Catch exp As IO.IOException
            Console.WriteLine(exp.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same path as a drop, but the files come from a multi-select dialog that returns
    ''' only existing files, so no folder check is made. Each chosen file is checked with
    ''' IsExistFile_Common, added by SetFile and copied by CopyFile, and FlagOver stops the batch at
    ''' the row limit.
    ''' </summary>
    Private Sub cmdFileAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFileAdd.Click

        With OpenFileDialog1
            .Title = "追加ファイルの選択"
            .CheckFileExists = True
            .RestoreDirectory = False
            .FileName = ""
            .Multiselect = True
        End With


        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim files As String() = OpenFileDialog1.FileNames

            Dim dlgR = New WaitDialog
            Dim Counter2 As Integer
            Dim pCounter2 As Integer = 0
            Counter2 = files.Length
            dlgR.Owner = Me
            dlgR.MainMsg = "処理中"
            dlgR.SubMsg = "写真登録中……"
            dlgR.ProgressMax = Counter2
            dlgR.ProgressMin = 0
            dlgR.ProgressStep = 1
            dlgR.ProgressValue = 0
            Me.Enabled = False
            dlgR.Show()

            For Each FName As String In files

                If IsExistFile_Common(FName, M_Path.SubFolder.PHOTO_PIC) = False Then  'コモンチェック後、DataGridにセット
                    SetFile(FName)
                    If FlagOver Then
                        FlagOver = False
                        dlgR.DialogResult = System.Windows.Forms.DialogResult.Abort
                        Exit For
                    End If
                    CopyFile(FName)
                End If

                If dlgR.IsAborting Then
                    Exit For
                End If
                If Counter2 <> 0 Then
                    dlgR.ProgressMsg = CInt((pCounter2 * 100) / Counter2).ToString & _
                                       "%　（" & pCounter2.ToString & " / " & Counter2 & " 件）"
                End If
                Application.DoEvents()
                pCounter2 += 1
                dlgR.PerformStep()
            Next

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            If dlgR.DialogResult = DialogResult.Abort Then
                dlgR.SubMsg = "処理を中断しました。"
            Else
                dlgR.SubMsg = "処理を完了しました。"
                dlgR.ProgressMsg = "100%　（" & Counter2 & " / " & Counter2 & " 件）"
            End If
            Application.DoEvents()
            Thread.Sleep(100)
            Me.Activate()

            dlgR.Close()
            Me.Enabled = True


            Dim MyIdx As Integer
            MyIdx = DataGridView1.FirstDisplayedScrollingRowIndex
            DataGridView1.ScrollBars = ScrollBars.None
            DataGridView1.ScrollBars = ScrollBars.Both
            If MyIdx >= 0 Then
                DataGridView1.FirstDisplayedScrollingRowIndex = MyIdx
            End If
        End If


    End Sub

    Private Sub cmdShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShow.Click

        ' A new FrmPicAlbum is created on every click and shown modally, so this form waits until
        ' it closes.
        ChildAlbum = New FrmPicAlbum
        ChildAlbum.ShowDialog()

    End Sub

    ''' <summary>
    ''' Builds the tree from TreeUpdate's array. Each row is a path of six levels, from 大分類 to
    ''' title. At each depth an existing node with the same key is reused; otherwise a new one is
    ''' added. Keys carry the depth, for example 02_X, so the same text at two depths never
    ''' collides. The 写真管理 root is a separate top-level node, not the parent of the others, and
    ''' TableFilter turns its filter into show-all.
    ''' </summary>
    Private Sub MakeTreeView(ByVal TreeTable(,) As String)
        Dim NowNodes As TreeNodeCollection
        Dim i As Integer
        Dim j As Integer
        Dim MyIndex As Integer
        Dim dRow As System.Data.DataRow
        Dim TreeIDXCount As Integer = 0


        ' With no photos nothing is rebuilt; TreeUpdate has already cleared the nodes in that
        ' case.
        If dTable_Photo.Rows.Count = 0 Then
            Exit Sub
        End If

        TreeView.Nodes.Clear()
        TreeView.BeginUpdate()
        TreeView.Nodes.Insert(0, "root", "写真管理")
        NowNodes = TreeView.Nodes

        Dim dlgR = New WaitDialog
        Dim Counter As Integer = TreeTable.GetUpperBound(0) + 1
        dlgR.Owner = Me
        dlgR.MainMsg = "処理中"
        dlgR.SubMsg = "ツリービュー作成……"
        dlgR.ProgressMax = Counter
        dlgR.ProgressMin = 0
        dlgR.ProgressStep = 1
        dlgR.ProgressValue = 0
        Me.Enabled = False
        dlgR.Show()

        ' Row i of the array is written back to dTable_Photo.Rows(i), so the array must come from
        ' the same table in the same order, as TreeUpdate builds it.
        For i = 0 To TreeTable.GetUpperBound(0)

            NowNodes = TreeView.Nodes
            dRow = dTable_Photo.Rows(i)


            ' GetUpperBound(1) is 6, so j runs from 0 to 5 and the seventh array column is never
            ' read.
            For j = 0 To TreeTable.GetUpperBound(1) - 1

                '階層追加　同一テキストの項目がなければ追加する
                MyIndex = NowNodes.IndexOfKey(Format(j + 1, "00") & "_" & TreeTable(i, j))
                If MyIndex = -1 Then
                    'テキストと同じキーのノードが無い場合、追加とノードの移動を行う
                    NowNodes = NowNodes.Add(Format(j + 1, "00") & "_" & TreeTable(i, j), TreeTable(i, j)).Nodes

                    ' TreeIDX gets the number of nodes created so far when the row's last level is
                    ' reached. A first row that creates six nodes gets 6; a second row that
                    ' differs only in title creates one more node and gets 7.
                    TreeIDXCount += 1

                    dRow("TreeIDX") = TreeIDXCount

                Else
                    NowNodes = NowNodes(MyIndex).Nodes
                    dRow("TreeIDX") = TreeIDXCount
                End If

            Next
            If dlgR.IsAborting Then
                Exit For
            End If
            If Counter <> 0 Then
                dlgR.ProgressMsg = CInt((i * 100) / Counter).ToString & _
                                   "%　（" & i.ToString & " / " & Counter & " 件）"
            End If
            Application.DoEvents()
            dlgR.PerformStep()
        Next
        TreeView.EndUpdate()
        If dlgR.DialogResult = DialogResult.Abort Then
            dlgR.SubMsg = "処理を中断しました。"
        Else
            dlgR.SubMsg = "処理を完了しました。"
            dlgR.ProgressMsg = "100%　（" & Counter & " / " & Counter & " 件）"
        End If
        Application.DoEvents()
        Me.Activate()
        dlgR.Close()
        Me.Enabled = True


    End Sub

    ''' <summary>
    ''' Clears the Sel tick on every row of the table, not only the shown rows, then filters the
    ''' grid by the selected node's path. An empty filter string leaves the previous view in place.
    ''' </summary>
    Private Sub TreeView_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView.AfterSelect

        Dim MySelNode As TreeNode
        Dim MyStr As String
        Dim i As Integer
        MySelNode = Me.TreeView.SelectedNode

        For i = 0 To dTable_Photo.Rows.Count - 1
            dTable_Photo.Rows(i).Item("Sel") = "False"
        Next

        MyStr = GetFilterStr(MySelNode.FullPath)
        If MyStr = "" Then
            Exit Sub
        End If

        TableFilter(MyStr)
    End Sub

    ''' <summary>
    ''' Splits a tree path on backslash and turns its depth into an AND filter over the level
    ''' columns. Single quotes are doubled so each part stays a valid literal. As a side effect,
    ''' MyArray keeps the split parts for SetFile. DataCnt 0 drops the deepest level, and the
    ''' default -1 keeps them all. For example, path A\B gives Daibunrui = 'A'and ShaKubun = 'B'. A
    ''' path deeper than six levels returns an empty string.
    ''' </summary>
    Private Function GetFilterStr(ByVal MyTreeNodePath As String, Optional ByVal DataCnt As Integer = -1) As String
        Dim FilterStr As String = ""
        Dim MyDaibunrui As String
        Dim MyShaKubun As String
        Dim MyKoshu As String
        Dim MySyubetu As String
        Dim MySaibetu As String
        Dim MyKoshuYobi As String
        Dim MyBun As Integer

        MyArray = Split(MyTreeNodePath, "\")

        For i As Integer = 0 To MyArray.Length - 1
            If MyArray(i).IndexOf("'") >= 0 Then
                MyArray(i) = MyArray(i).Replace("'", "''")
            End If
        Next

        MyBun = UBound(MyArray)
        If DataCnt = 0 Then
            If MyBun > 0 Then
                MyBun = MyBun - 1
            End If
        End If

        Select Case MyBun
            Case 0
                MyDaibunrui = MyArray(0)
                FilterStr = "Daibunrui = '" & MyDaibunrui & "'"
            Case 1
                MyDaibunrui = MyArray(0)
                MyShaKubun = MyArray(1)
                FilterStr = "Daibunrui = '" & MyDaibunrui & "'"
                FilterStr = FilterStr + "and ShaKubun = '" & MyShaKubun & "'"
            Case 2
                MyDaibunrui = MyArray(0)
                MyShaKubun = MyArray(1)
                MyKoshu = MyArray(2)
                FilterStr = "Daibunrui = '" & MyDaibunrui & "'"
                FilterStr = FilterStr + "and ShaKubun = '" & MyShaKubun & "'"
                FilterStr = FilterStr + "and KoShu = '" & MyKoshu & "'"
            Case 3
                MyDaibunrui = MyArray(0)
                MyShaKubun = MyArray(1)
                MyKoshu = MyArray(2)
                MySyubetu = MyArray(3)
                FilterStr = "Daibunrui = '" & MyDaibunrui & "'"
                FilterStr = FilterStr + "and ShaKubun = '" & MyShaKubun & "'"
                FilterStr = FilterStr + "and KoShu = '" & MyKoshu & "'"
                FilterStr = FilterStr + "and Shubetu = '" & MySyubetu & "'"
            Case 4
                MyDaibunrui = MyArray(0)
                MyShaKubun = MyArray(1)
                MyKoshu = MyArray(2)
                MySyubetu = MyArray(3)
                MySaibetu = MyArray(4)
                FilterStr = "Daibunrui = '" & MyDaibunrui & "'"
                FilterStr = FilterStr + "and ShaKubun = '" & MyShaKubun & "'"
                FilterStr = FilterStr + "and KoShu = '" & MyKoshu & "'"
                FilterStr = FilterStr + "and Shubetu = '" & MySyubetu & "'"
                FilterStr = FilterStr + "and Saibetu = '" & MySaibetu & "'"
            Case 5
                MyDaibunrui = MyArray(0)
                MyShaKubun = MyArray(1)
                MyKoshu = MyArray(2)
                MySyubetu = MyArray(3)
                MySaibetu = MyArray(4)
                MyKoshuYobi = MyArray(5)
                FilterStr = "Daibunrui = '" & MyDaibunrui & "'"
                FilterStr = FilterStr + "and ShaKubun = '" & MyShaKubun & "'"
                FilterStr = FilterStr + "and KoShu = '" & MyKoshu & "'"
                FilterStr = FilterStr + "and Shubetu = '" & MySyubetu & "'"
                FilterStr = FilterStr + "and Saibetu = '" & MySaibetu & "'"
                FilterStr = FilterStr + "and ShaTitle = '" & MyKoshuYobi & "'"
        End Select

        Return FilterStr

    End Function

    ''' <summary>
    ''' Drawings dropped here are attached to the photo named in ParentFileName: SetFile_Sanko adds
    ''' one row per file and CopyFile_Sanko copies it. Afterwards the last drawing row is made
    ''' current and previewed.
    ''' </summary>
    Private Sub DataGridView2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView2.DragDrop
        ' ドロップされたファイル(Array)を取得
        Dim FileNames As String() = _
         CType(e.Data.GetData(DataFormats.FileDrop), String())

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        For i As Integer = 0 To FileNames.Length - 1
            If IsFolder_DragDrop(FileNames(i)) = False Then
                If IsExistFile_Common(FileNames(i), M_Path.SubFolder.PHOTO_DRA) = False Then  'コモンチェック後、DataGridにセット
                    SetFile_Sanko(FileNames(i))

                    CopyFile_Sanko(FileNames(i))
                End If
            End If

        Next

        Dim MyIdx As Integer
        MyIdx = DataGridView2.RowCount - 1
        If MyIdx >= 0 Then
            DataGridView2.CurrentCell = DataGridView2.Item(3, MyIdx)
            ShowPhoto_Sanko()

        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default


    End Sub

    Private Sub DataGridView2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView2.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())

            For i As Integer = 0 To files.Length - 1
                If System.IO.File.Exists(files(i)) = False Then
                    Exit Sub
                End If
            Next

            e.Effect = DragDropEffects.Copy
        End If

    End Sub

    Private Sub DataGridView2_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView2.DragOver

        ' The drop copies the photos, so a drop accepted in DragEnter stays a Copy.
        If e.Effect <> DragDropEffects.None AndAlso (e.AllowedEffect And DragDropEffects.Copy) = DragDropEffects.Copy Then
            e.Effect = DragDropEffects.Copy
        End If

    End Sub

    ''' <summary>
    ''' Adds a drawing row for ParentFileName, using the plain file name for both name columns and
    ''' the name without extension as title; unlike photos, no prefix is added. The grid is bound to
    ''' the whole table here, but TableFilter_Sanko rebinds it so it again shows only this photo's
    ''' drawings.
    ''' </summary>
    Private Sub SetFile_Sanko(ByVal MyFullPath As String)

        With DataGridView2
            Dim dRow As DataRow

            dRow = dTable_Sanko.NewRow()
            dTable_Sanko.Rows.Add(dRow)

            .DataSource = dTable_Sanko

            dRow.Item("ParentFileName") = ParentFileName
            dRow.Item("SankouFNameE") = System.IO.Path.GetFileName(MyFullPath)
            dRow.Item("SankouFNameJ") = System.IO.Path.GetFileName(MyFullPath)
            dRow.Item("SankouTitle") = IO.Path.GetFileNameWithoutExtension(MyFullPath)

            TableFilter_Sanko(ParentFileName)


        End With
    End Sub

    ''' <summary>
    ''' Copies the drawing into the drawing folder under its own file name, overwriting a file of
    ''' the same name, and clears the read-only attribute. Any exception goes to the caller.
    ''' </summary>
    Private Sub CopyFile_Sanko(ByVal srcFilePath As String)

        Dim fileCopyTo As String = GetFolderPath(M_Path.SubFolder.PHOTO_DRA) & "\" & System.IO.Path.GetFileName(srcFilePath)
        Dim dir As System.IO.DirectoryInfo = System.IO.Directory.GetParent(fileCopyTo)

        If srcFilePath = fileCopyTo Then '同じだった場合は何もしない
            Exit Sub
        End If
        If Not dir.Exists Then 'ディレクトリがない場合は作成する。
            System.IO.Directory.CreateDirectory(dir.FullName)
        End If
        System.IO.File.Copy(srcFilePath, fileCopyTo, True)
        ChangeAttribute_ReadOnly_To_Normal(fileCopyTo)

    End Sub

    ''' <summary>
    ''' 削除 asks for confirmation, removes the drawing row and its file, and saves the XML at once;
    ''' it is refused when both copy and view modes are on. 表示 opens the drawing the same way the
    ''' photo grid opens a photo. A Win32Exception from Process.Start, raised when no program is
    ''' associated, becomes a message; other exceptions are not caught here.
    ''' </summary>
    Private Sub DataGridView2_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

        Try
            If e.RowIndex < 0 Then
                Return
            End If

            Dim dgv As DataGridView = CType(sender, DataGridView)

            If dgv.Columns(e.ColumnIndex).Name = "削除" Then

                '間接編集モード時に動作させない
                If IS_MODE_COPY = False OrElse IS_MODE_PHOTO_VIEW = False Then
                    If MessageBox.Show(Me.DataGridView2(3, e.RowIndex).Value & _
                      "を削除しますか？", "ファイルの削除", _
                      System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Warning) = _
                      System.Windows.Forms.DialogResult.Yes Then
                        RemoveFile_Sanko(e.RowIndex)
                        MakeXML_D_Photo_Save()
                    End If
                Else
                    If MessageBox.Show("間接編集モードのため削除出来ません。「削除・並べ替え有効化」ボタンを押してください。", "ファイルの削除", _
                       System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning) = _
                       System.Windows.Forms.DialogResult.OK Then
                        Exit Sub
                    End If

                End If
            ElseIf dgv.Columns(e.ColumnIndex).Name = "表示" Then
                Dim MyPro As System.Diagnostics.Process = New System.Diagnostics.Process
                Dim MyPath As String = ""
                MyPath = GetFolderPath(M_Path.SubFolder.PHOTO_DRA) & "\" & DataGridView2(3, e.RowIndex).Value

                If System.IO.File.Exists(MyPath) = False Then
                    If IS_MODE_COPY = True AndAlso IS_MODE_PHOTO_VIEW = True Then
                        MyPath = GetRealFolderPath(M_Path.SubFolder.PHOTO_DRA) & "\" & DataGridView2(3, e.RowIndex).Value
                    End If
                End If

                If System.IO.File.Exists(MyPath) = True Then
                    SetOpenFile(MyPro.StartInfo, MyPath)
                    MyPro.Start()
                    MyPro.Dispose()
                End If
            End If
        Catch exp As System.ComponentModel.Win32Exception
            MessageBox.Show("アプリケーションに関連付けられていませんので表示できません。", "ファイルの表示", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
        End Try

    End Sub

    Private Sub DataGridView2_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView2.CurrentCellChanged
    End Sub

    Private Sub DataGridView2_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView2.SelectionChanged
        ' Every change of selection in the drawing grid refreshes the preview.
        ShowPhoto_Sanko()
    End Sub

    ''' <summary>
    ''' Previews the current drawing in PicSub, and only while tab 1 is shown. In copy-and-view mode
    ''' the path falls back to the real folder. The stream is closed right after Bitmap.FromStream.
    ''' An unreadable file is ignored, and the previous image stays.
    ''' </summary>
    Private Sub ShowPhoto_Sanko()
        Dim fPath As String = ""

        If Me.TabControl1.SelectedIndex = 0 Then
            Exit Sub
        End If

        If DataGridView2.RowCount = 0 Then
            Exit Sub
        End If

        If IsDBNull(DataGridView2(3, DataGridView2.CurrentCell.RowIndex).Value) Then
            Exit Sub
        End If

        fPath = GetFolderPath(M_Path.SubFolder.PHOTO_DRA) & "\" & DataGridView2(3, DataGridView2.CurrentCell.RowIndex).Value
        If System.IO.File.Exists(fPath) = False Then
            If IS_MODE_COPY = True AndAlso IS_MODE_PHOTO_VIEW = True Then
                fPath = GetRealFolderPath(M_Path.SubFolder.PHOTO_DRA) & "\" & DataGridView2(3, DataGridView2.CurrentCell.RowIndex).Value
            End If
        End If

        If File.Exists(fPath) Then
            Dim FS As System.IO.FileStream = Nothing
            Try

                With PicSub
                    .SizeMode = PictureBoxSizeMode.Zoom
                    FS = New System.IO.FileStream(fPath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                    .Image = Bitmap.FromStream(FS)

                    FS.Close()
                    FS.Dispose()

                End With

            Catch ex As Exception
                If FS IsNot Nothing Then
                    FS.Dispose()
                End If
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Deletes one drawing row of DataGridView2 together with its file. If the file exists but
    ''' cannot be deleted, the row stays. If the drawing folder is absent, nothing happens. Errors
    ''' are swallowed.
    ''' </summary>
    Private Sub RemoveFile_Sanko(ByVal NowRow As Integer)

        Try
            '写真表示が終了しているかの確認
            Dim MyPath As String

            ClearPicSub()


            With DataGridView2
                '対象ファイルパス作成
                If IO.Directory.Exists(GetFolderPath(M_Path.SubFolder.PHOTO_DRA)) Then
                    MyPath = GetFolderPath(M_Path.SubFolder.PHOTO_DRA) & "\" & .Item(3, NowRow).Value
                    If System.IO.File.Exists(MyPath) Then
                        If DeleteFile(MyPath) Then
                            CType(.Rows(NowRow).DataBoundItem, DataRowView).Delete() '（DataGridの行削除）
                        End If
                    Else
                        '（DataGridの行削除）
                        CType(.Rows(NowRow).DataBoundItem, DataRowView).Delete()
                    End If
                End If
            End With

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the whole XML from the tables and writes it as indented Shift_JIS. Photos are
    ''' written in dTable_Photo.DefaultView order, each followed by its drawings, found by
    ''' ParentFileName. Nothing is written when dSet_Photo is Nothing or the photo folder is absent.
    ''' Callers include the update button, drawing deletion, the drawing tab's close button and
    ''' every tab change.
    ''' </summary>
    Public Sub MakeXML_D_Photo_Save()
        If dSet_Photo Is Nothing Then
            Return
        End If

        ' フォルダ存在確認
        If System.IO.Directory.Exists(GetFolderPath(M_Path.SubFolder.PHOTO)) = False Then
            Exit Sub
        End If


        Try
            ' Before writing, the grid is set back to show all rows and the tree selection is
            ' cleared.
            TableFilter("FileNameE Is Not Null")
            TreeView.SelectedNode = Nothing

            Dim i As Integer
            Dim j As Integer
            Dim CoreDoc As Object = New System.Xml.XmlDocument
            Dim writer = New System.Xml.XmlTextWriter(GetPhotoXMLPath(), System.Text.Encoding.GetEncoding("Shift_Jis"))
            writer.Formatting = System.Xml.Formatting.Indented
            writer.Indentation = 4
            Dim MyElement As Xml.XmlElement = CoreDoc.CreateElement("photodata")
            CoreDoc.AppendChild(MyElement)
            Dim MyElementPhoto As Xml.XmlElement
            Dim MyElementSoft As Xml.XmlElement
            Dim MyElementThumbFName As Xml.XmlElement
            Dim MyElementPhotoFNameE As Xml.XmlElement
            Dim MyElementPhotoFNameJ As Xml.XmlElement
            Dim MyElementSankouFile As Xml.XmlElement
            Dim MyElementSankouTitle As Xml.XmlElement
            Dim MyElementKoshuKubun As Xml.XmlElement
            Dim MyElementDaibunrui As Xml.XmlElement
            Dim MyElementShaKubun As Xml.XmlElement
            Dim MyElementKoShu As Xml.XmlElement
            Dim MyElementShubetu As Xml.XmlElement
            Dim MyElementSaibetu As Xml.XmlElement
            Dim MyElementShaTitle As Xml.XmlElement
            Dim MyElementShaInfo As Xml.XmlElement
            Dim MyElementShaPlace As Xml.XmlElement
            Dim MyElementShaDate As Xml.XmlElement
            Dim MyElementDaihyo As Xml.XmlElement
            Dim objText As XmlText
            Dim MyStr As String

            'sender
            MyElementSoft = CoreDoc.CreateElement("ソフトメーカ用TAG")

            MyStr = ""

            ' dView is declared as Object, so Item and Count are resolved at run time. The
            ' progress dialog is owned by ChildR, and ChildR, not this form, is disabled during
            ' the save.
            Dim dView As Object = dTable_Photo.DefaultView
            Dim dlgR = New WaitDialog
            Dim Counter As Integer = dView.Count
            dlgR.Owner = ChildR
            dlgR.MainMsg = "処理中"
            dlgR.SubMsg = "保存中……"
            dlgR.ProgressMax = Counter
            dlgR.ProgressMin = 0
            dlgR.ProgressStep = 1
            dlgR.ProgressValue = 0
            ChildR.Enabled = False
            dlgR.Show()

            ' The element layout matches what SetData reads: 写真情報 holds 写真ファイル情報, 撮影工種区分, one 付加情報
            ' per drawing, 撮影情報 and 代表写真. Empty values still get their element, just without a
            ' text node.
            For i = 0 To dView.Count - 1
                MyElementPhoto = CoreDoc.CreateElement("写真情報")
                MyElement.AppendChild(MyElementPhoto)

                'ファイル情報
                MyElementPhotoFNameE = CoreDoc.CreateElement("写真ファイル情報")
                MyElementPhoto.AppendChild(MyElementPhotoFNameE)

                MyElementThumbFName = CoreDoc.CreateElement("写真ファイル名")
                MyElementPhotoFNameE.AppendChild(MyElementThumbFName)
                MyStr = dView.Item(i).Item("FileNameE").ToString
                If MyStr <> "" Then
                    objText = CoreDoc.createTextNode(MyStr)
                    MyElementThumbFName.AppendChild(objText)
                End If


                MyElementPhotoFNameJ = CoreDoc.CreateElement("写真ファイル日本語名")
                MyElementPhotoFNameE.AppendChild(MyElementPhotoFNameJ)
                MyStr = dView.Item(i).Item("FileNameJ").ToString
                If MyStr <> "" Then
                    objText = CoreDoc.createTextNode(MyStr)
                    MyElementPhotoFNameJ.AppendChild(objText)
                End If

                '撮影工種区分
                MyElementKoshuKubun = CoreDoc.CreateElement("撮影工種区分")
                MyElementPhoto.AppendChild(MyElementKoshuKubun)

                '大分類
                MyElementDaibunrui = CoreDoc.CreateElement("写真-大分類")
                MyElementKoshuKubun.AppendChild(MyElementDaibunrui)
                MyStr = dView.Item(i).Item("Daibunrui").ToString

                '* CALS対策 写真ー大分類を必須項目から削除、かつ「工事」を必ず入力する *
                'XMLにのこってしまう場合があるため、フラグを用いて必ず削除する

                '写真ー大分類が入力されているかをチェックする
                Dim flag As Boolean = False

                ' A 大分類 value outside Daibunrui_Str is written as 工事. The (空) mapping after this
                ' only applies when (空) itself is listed in Daibunrui_Str, since any other value
                ' has already been replaced.
                For j = 0 To Daibunrui_Str.Length - 1
                    If MyStr = Daibunrui_Str(j) Then
                        flag = True
                        Exit For
                    End If
                Next

                If flag = False Then
                    MyStr = "工事"
                End If

                If MyStr = "(空)" Then
                    MyStr = ""
                End If

                If MyStr <> "" Then
                    objText = CoreDoc.createTextNode(MyStr)
                    MyElementDaibunrui.AppendChild(objText)
                End If

                '写真区分
                MyElementShaKubun = CoreDoc.CreateElement("写真区分")
                MyElementKoshuKubun.AppendChild(MyElementShaKubun)

                MyStr = dView.Item(i).Item("ShaKubun").ToString
                ' (空) in the other level columns is written as an empty element.
                If MyStr = "(空)" Then
                    MyStr = ""
                End If
                If MyStr <> "" Then
                    objText = CoreDoc.createTextNode(MyStr)
                    MyElementShaKubun.AppendChild(objText)
                End If

                '工種
                MyElementKoShu = CoreDoc.CreateElement("工種")
                MyElementKoshuKubun.AppendChild(MyElementKoShu)

                MyStr = dView.Item(i).Item("KoShu").ToString
                If MyStr = "(空)" Then
                    MyStr = ""
                End If
                If MyStr <> "" Then
                    objText = CoreDoc.createTextNode(MyStr)
                    MyElementKoShu.AppendChild(objText)
                End If

                '種別
                MyElementShubetu = CoreDoc.CreateElement("種別")
                MyElementKoshuKubun.AppendChild(MyElementShubetu)
                MyStr = dView.Item(i).Item("Shubetu").ToString
                If MyStr = "(空)" Then
                    MyStr = ""
                End If
                If MyStr <> "" Then
                    objText = CoreDoc.createTextNode(MyStr)
                    MyElementShubetu.AppendChild(objText)
                End If

                '細別
                MyElementSaibetu = CoreDoc.CreateElement("細別")
                MyElementKoshuKubun.AppendChild(MyElementSaibetu)
                MyStr = dView.Item(i).Item("Saibetu").ToString
                If MyStr = "(空)" Then
                    MyStr = ""
                End If
                If MyStr <> "" Then
                    objText = CoreDoc.createTextNode(MyStr)
                    MyElementSaibetu.AppendChild(objText)
                End If

                'タイトル
                MyElementShaTitle = CoreDoc.CreateElement("写真タイトル")
                MyElementKoshuKubun.AppendChild(MyElementShaTitle)

                MyStr = dView.Item(i).Item("ShaTitle").ToString
                If MyStr = "(空)" Then
                    MyStr = ""
                End If
                If MyStr <> "" Then
                    objText = CoreDoc.createTextNode(MyStr)
                    MyElementShaTitle.AppendChild(objText)
                End If

                Dim dTable_Sanko_tmp As New DataView
                Dim MyStr1 As String

                MyStr1 = dView.Item(i).Item("FileNameE").ToString

                ' Quotes in the photo name are doubled so the filter literal stays valid, the same
                ' rule TableFilter_Sanko uses.
                If MyStr1.IndexOf("'") >= 0 Then
                    MyStr1 = MyStr1.Replace("'", "''")
                End If

                Dim FilterStr As String = "ParentFileName = '" & MyStr1 & "'"

                dTable_Sanko_tmp = New DataView(dTable_Sanko, FilterStr, "", DataViewRowState.CurrentRows)


                For j = 0 To dTable_Sanko_tmp.Count - 1

                    MyElementSankouFile = CoreDoc.CreateElement("付加情報")
                    MyElementPhoto.AppendChild(MyElementSankouFile)

                    MyElementSankouTitle = CoreDoc.CreateElement("参考図ファイル名")
                    MyElementSankouFile.AppendChild(MyElementSankouTitle)

                    MyStr = dTable_Sanko_tmp(j).Item("SankouFNameE").ToString
                    If MyStr <> "" Then
                        objText = CoreDoc.createTextNode(MyStr)
                        MyElementSankouTitle.AppendChild(objText)
                    End If


                    MyElementSankouTitle = CoreDoc.CreateElement("参考図ファイル日本語名")
                    MyElementSankouFile.AppendChild(MyElementSankouTitle)

                    MyStr = dTable_Sanko_tmp(j).Item("SankouFNameJ").ToString
                    If MyStr <> "" Then
                        objText = CoreDoc.createTextNode(MyStr)
                        MyElementSankouTitle.AppendChild(objText)
                    End If

                    MyElementSankouTitle = CoreDoc.CreateElement("参考図タイトル")
                    MyElementSankouFile.AppendChild(MyElementSankouTitle)

                    MyStr = dTable_Sanko_tmp(j).Item("SankouTitle").ToString
                    If MyStr <> "" Then
                        objText = CoreDoc.createTextNode(MyStr)
                        MyElementSankouTitle.AppendChild(objText)
                    End If

                Next


                '撮影情報
                MyElementShaInfo = CoreDoc.CreateElement("撮影情報")
                MyElementPhoto.AppendChild(MyElementShaInfo)


                ' 撮影箇所 is written only under the same two VersionStr values that give the grid its
                ' place column.
                If VersionStr = "K2016-02" Or VersionStr = "K2020-04" Then
                    '撮影箇所
                    MyElementShaPlace = CoreDoc.CreateElement("撮影箇所")
                    MyElementShaInfo.AppendChild(MyElementShaPlace)

                    MyStr = dView.Item(i).Item("Place").ToString
                    If MyStr <> "" Then
                        objText = CoreDoc.createTextNode(MyStr)
                        MyElementShaPlace.AppendChild(objText)
                    End If
                End If

                '撮影年月日
                MyElementShaDate = CoreDoc.CreateElement("撮影年月日")
                MyElementShaInfo.AppendChild(MyElementShaDate)

                MyStr = dView.Item(i).Item("Date").ToString
                If MyStr <> "" Then
                    objText = CoreDoc.createTextNode(MyStr)
                    MyElementShaDate.AppendChild(objText)
                End If

                MyElementDaihyo = CoreDoc.CreateElement("代表写真")
                MyElementPhoto.AppendChild(MyElementDaihyo)

                ' Daihyo is written as 1 when True. False, DBNull (whose text is empty) and any
                ' other value are written as 0.
                MyStr = dView.Item(i).Item("Daihyo").ToString

                If MyStr = "True" Then
                    MyStr = "1"
                ElseIf MyStr = "False" Then
                    MyStr = "0"
                ElseIf MyStr = "" Then
                    MyStr = "0"
                Else
                    MyStr = "0" 'エラー時にはステータスを０とする。
                End If
                objText = CoreDoc.createTextNode(MyStr)
                MyElementDaihyo.AppendChild(objText)
                ' An abort stops the loop, and the document saved below then holds only the photos
                ' written up to that point.
                If dlgR.IsAborting Then
                    Exit For
                End If
                If Counter <> 0 Then
                    dlgR.ProgressMsg = CInt((i * 100) / Counter).ToString & _
                                       "%　（" & i.ToString & " / " & Counter & " 件）"
                End If
                Application.DoEvents()
                dlgR.PerformStep()
            Next
            ' The software tag comes after all 写真情報 elements and carries the tool name with the
            ' application's major and minor version.
            MyElement.AppendChild(MyElementSoft)
            MyStr = "川崎市版受注者向け納品データ作成ツールVer" & My.Application.Info.Version.Major & "." & _
                    My.Application.Info.Version.Minor


            objText = CoreDoc.createTextNode(MyStr)
            MyElementSoft.AppendChild(objText)

            If dlgR.DialogResult = DialogResult.Abort Then
                dlgR.SubMsg = "処理を中断しました。"
            Else
                dlgR.SubMsg = "処理を完了しました。"
                dlgR.ProgressMsg = "100%　（" & Counter & " / " & Counter & " 件）"
            End If
            Application.DoEvents()
            ChildR.Activate()
            dlgR.Close()
            ChildR.Enabled = True
            CoreDoc.Save(writer)

            writer.Close()

        Catch exp As NullReferenceException
            Console.WriteLine(exp.Message)
            ErrorLog.WriteErrorLog(exp.ToString, Nothing)
            MessageBox.Show(exp.Message + "エラーの詳細はLogフォルダに保存されました。", "エラー")
        Catch exp As Exception
            Console.WriteLine(exp.Message)
            ErrorLog.WriteErrorLog(exp.ToString, Nothing)
            MessageBox.Show(exp.Message + "エラーの詳細はLogフォルダに保存されました。", "エラー")
        End Try

    End Sub

    Private Sub cmdTreeUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTreeUpdate.Click

        MakeTreeView(TreeUpdate())    'ツリービュー作成

    End Sub

    ''' <summary>
    ''' Returns one array row per photo holding its six level values, and fills DBNull level cells
    ''' in the table itself with empty text. A DBNull or empty 大分類 becomes empty in MODE_Index_D and
    ''' 工事 in MODE_Index_C. With no photos it clears the tree and returns a one-row array of
    ''' Nothing.
    ''' </summary>
    Private Function TreeUpdate() As String(,) '読み込み後、ツリーの作成
        Dim MyTree As String(,) = New String(0 To 0, 0 To 6) {}

        If dTable_Photo.Rows.Count = 0 Then
            TreeView.Nodes.Clear()
            Return MyTree
        End If

        MyTree = New String(0 To dTable_Photo.Rows.Count - 1, 0 To 6) {}
        ' This loop changes the table rows as well as filling the array, so building the tree also
        ' normalises the stored values.
        For i As Integer = 0 To dTable_Photo.Rows.Count - 1
            Dim dRow As System.Data.DataRow = dTable_Photo.Rows(i)

            If IsDBNull(dRow("Daibunrui")) = True Then
                If MODE_Index_D = True Then
                    dRow("Daibunrui") = ""
                ElseIf MODE_Index_C = True Then
                    dRow("Daibunrui") = "工事"
                End If
            ElseIf dRow("Daibunrui") = "" Then
                If MODE_Index_D = True Then
                    dRow("Daibunrui") = ""
                ElseIf MODE_Index_C = True Then
                    dRow("Daibunrui") = "工事"
                End If
            End If

            MyTree(i, 0) = dRow("Daibunrui")

            If IsDBNull(dRow("ShaKubun")) = True Then
                dRow("ShaKubun") = ""
            End If
            MyTree(i, 1) = dRow("ShaKubun")
            If IsDBNull(dRow("KoShu")) = True Then
                dRow("KoShu") = ""
            End If
            MyTree(i, 2) = dRow("KoShu")
            If IsDBNull(dRow("Shubetu")) = True Then
                dRow("Shubetu") = ""
            End If
            MyTree(i, 3) = dRow("Shubetu")
            If IsDBNull(dRow("Saibetu")) = True Then
                dRow("Saibetu") = ""
            End If
            MyTree(i, 4) = dRow("Saibetu")
            If IsDBNull(dRow("ShaTitle")) = True Then
                dRow("ShaTitle") = ""
            End If
            MyTree(i, 5) = dRow("ShaTitle")
        Next

        Return MyTree

    End Function

    ''' <summary>
    ''' Dialog counterpart of the drawing drop: each file for which IsExistFile_Common returns False
    ''' is added to ParentFileName's drawings and copied, and then the last drawing is previewed.
    ''' </summary>
    Private Sub cmdFileAdd_Sanko_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFileAdd_Sanko.Click

        With OpenFileDialog1
            .Title = "追加ファイルの選択"
            .CheckFileExists = True
            .RestoreDirectory = False
            .FileName = ""
            .Multiselect = True
        End With

        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            Dim files As String() = OpenFileDialog1.FileNames
            For Each FName As String In files
                If IsExistFile_Common(FName, M_Path.SubFolder.PHOTO_DRA) = False Then
                    SetFile_Sanko(FName)
                    CopyFile_Sanko(FName)
                End If
            Next

            Dim MyIdx As Integer
            MyIdx = DataGridView2.RowCount - 1
            If MyIdx >= 0 Then
                DataGridView2.CurrentCell = DataGridView2.Item(3, MyIdx)
                ShowPhoto_Sanko()
            End If

        End If

    End Sub



    ''' <summary>
    ''' Delete or Backspace empties every selected editable cell except the two check box columns.
    ''' Ctrl+V pastes clipboard text, with tabs separating columns and line breaks separating rows,
    ''' starting at the first cell in SelectedCells, and only once. The paste steps over hidden
    ''' columns without using up a value, writes nothing into columns 0, 3, 5 and 代表写真, and drops
    ''' cells that fall outside the grid.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        Dim dgv As DataGridView = CType(sender, DataGridView)
        ' 選択セル範囲について列挙する
        For i As Integer = 0 To dgv.SelectedCells.Count - 1
            Dim col As Integer = dgv.SelectedCells.Item(i).ColumnIndex
            Dim row As Integer = dgv.SelectedCells.Item(i).RowIndex
            ' 「削除」キーまたは「BackSpace」キーを押した場合
            If e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
                ' フォントロック、フォントの修正はできるようにする
                ' 写真情報ファイル名のところ、写真ファイル名のところ
                If dgv.Item(col, row).ReadOnly Then Continue For
                ' Delete and Backspace leave the two check box columns, 0 and 代表写真, unchanged.
                ' They also leave read-only cells, such as the file name, unchanged.
                If col = 0 Or col = Col_Daihyo Then
                    Continue For
                End If
                ' 消去処理
                dgv.Item(col, row).Value = ""
                ' [CTRL]+[V]キーを押した場合
            ElseIf (e.Modifiers And Keys.Control) = Keys.Control _
                 And e.KeyCode = Keys.V Then
                ' 貼り付け行取得
                Dim lines As String() = Clipboard.GetText. _
                Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(vbLf)
                ' 行数分繰り返す
                Dim line As Integer
                ' CRLF and CR are turned into LF before splitting, so one trailing newline yields
                ' a final empty line. The check below stops on that line once a non-empty line has
                ' been seen.
                Dim flg_first As Boolean = True
                For line = 0 To lines.GetLength(0) - 1
                    ' 選択行以降で空白行があれば処理を抜ける
                    If (line >= lines.GetLength(0) - 1) = True _
                    And ("".Equals(lines(line))) = True _
                    And flg_first = False Then
                        Exit For
                    End If
                    If "".Equals(lines(line)) = False Then
                        flg_first = False
                    End If
                    ' コピー時に取得した文字列を分割して取得する
                    Dim values As String() = lines(line).Split(vbTab)
                    Dim value As Integer = 0
                    Dim Yoko As Integer = 0
                    For value = 0 To values.GetLength(0) - 1
                        ' 範囲内なら処理を継続する
                        If row + line >= 0 _
                        And row + line < dgv.RowCount _
                        And col + Yoko >= 0 _
                        And col + Yoko < dgv.ColumnCount Then
                            ' For a hidden column such as column 2, value is stepped back and Yoko
                            ' forward, so the same clipboard value is offered to the next column.
                            ' Three values pasted at column 1 therefore go to columns 1, 3 and 4:
                            ' the second is used up at column 3 without being written, and the
                            ' third lands in 4.
                            Dim iHyoji As Boolean = dgv.Item(col + Yoko, row + line).Visible
                            If iHyoji = False Then '非表示の場合
                                value -= 1
                                Yoko += 1

                            Else
                                ' 隠し列以外であれば書き込む
                                If col + Yoko <> 0 _
                                  And col + Yoko <> 3 _
                                  And col + Yoko <> 5 _
                                  And col + Yoko <> Col_Daihyo Then
                                    ' Columns 0, 3, 5 and 代表写真 take no pasted text, but each still
                                    ' uses up one value, so the pasted columns stay aligned with
                                    ' the copied ones.
                                    dgv.Item(col + Yoko, row + line).Value = values(value)
                                End If

                                Yoko += 1
                            End If
                        End If
                    Next
                Next
                ' 貼り付けは一度だけ
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Saves, returns to tab 0 and disposes the preview image. The tab change itself fires
    ''' SelectedIndexChanged, which clears the preview and saves once more.
    ''' </summary>
    Private Sub cmdCloseSanko_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseSanko.Click

        MakeXML_D_Photo_Save()
        TabControl1.SelectedIndex = 0

        If PicSub.Image IsNot Nothing Then
            PicSub.Image.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Every tab change clears the drawing preview and rewrites the XML, so drawing edits are saved
    ''' whenever the user enters or leaves the drawing tab.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

        ClearPicSub()

        MakeXML_D_Photo_Save()  '' 参考図ＸＭＬ作成

    End Sub

    ''' <summary>
    ''' Disposes the preview bitmap and then sets Image to Nothing, so the PictureBox never keeps a
    ''' reference to a disposed image.
    ''' </summary>
    Private Sub ClearPicSub()

        With PicSub
            If .Image IsNot Nothing Then
                .Image.Dispose()
                .Image = Nothing
            End If
        End With
    End Sub

    ''' <summary>
    ''' Tab 1 can only be entered through the 参考図 button. SankouButton lets exactly the next tab
    ''' change through and is reset at once; any other switch to tab 1 is cancelled.
    ''' </summary>
    Private Sub TabControl1_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1.Selecting
        If SankouButton = True Then
            SankouButton = False
            Exit Sub
        End If

        ' キャンセル
        If e.TabPageIndex = 1 Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Only edited cells of existing rows are checked: first for forbidden characters with
    ''' CheckKinsoku, then for length. Either failure cancels the edit and keeps the user in the
    ''' cell.
    ''' </summary>
    Private Sub DataGridView1_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridView1.CellValidating
        Dim dgv As DataGridView = CType(sender, DataGridView)

        ' 新しい行を追加する行以外が対象
        If e.RowIndex <> dgv.NewRowIndex Then
            ' コミットされる値に変更されているかチェック
            If IsCellChanged(dgv, e) Then
                ' エラー条件判定
                If CheckKinsoku(e.FormattedValue.ToString) = False Then    '禁止文字が入力されていたらエラー
                    e.Cancel = True
                    MessageBox.Show("禁止文字が入力されています。", "エラー", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                ' Limits are counted in characters: 254 for column 4 and columns 6 to 10, 10 for
                ' the date column just before 代表写真. Column 3 keeps the 999 default. A value can
                ' fail both checks and show both messages.
                Dim FrmNo As Integer = 999

                Select Case e.ColumnIndex
                    Case 4
                        FrmNo = 254
                    Case 6
                        FrmNo = 254
                    Case 7
                        FrmNo = 254
                    Case 8
                        FrmNo = 254
                    Case 9
                        FrmNo = 254
                    Case 10
                        FrmNo = 254
                    Case Col_Daihyo - 1
                        FrmNo = 10
                    Case 3
                    Case Else
                        FrmNo = 999
                End Select


                If e.FormattedValue.ToString.Length > FrmNo Then
                    e.Cancel = True
                    MessageBox.Show("文字数が制限を超えています(" & FrmNo & "文字以内)。", "エラー", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If


            End If
        End If
    End Sub

    ''' <summary>
    ''' In the drawing grid, the Japanese name and title (columns 4 and 5) are limited to 254
    ''' characters, and the other columns keep 999.
    ''' </summary>
    Private Sub DataGridView2_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridView2.CellValidating
        Dim dgv As DataGridView = CType(sender, DataGridView)

        ' 新しい行を追加する行以外が対象
        If e.RowIndex <> dgv.NewRowIndex Then
            ' コミットされる値に変更されているかチェック
            If IsCellChanged(dgv, e) Then
                ' エラー条件判定
                If CheckKinsoku(e.FormattedValue.ToString) = False Then    '禁止文字が入力されていたらエラー
                    e.Cancel = True
                    MessageBox.Show("禁止文字が入力されています。", "エラー", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                Dim FrmNo As Integer = 999

                Select Case e.ColumnIndex
                    Case 4
                        FrmNo = 254
                    Case 5
                        FrmNo = 254
                    Case 3
                    Case Else
                        FrmNo = 999
                End Select


                If e.FormattedValue.ToString.Length > FrmNo Then
                    e.Cancel = True
                    MessageBox.Show("文字数が制限を超えています(" & FrmNo & "文字以内)。", "エラー", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If


            End If
        End If
    End Sub

    ''' <summary>
    ''' A header click lets the grid sort its view, so adding and deleting are disabled until
    ''' TableFilter shows all rows again, which happens when the 写真管理 node is selected.
    ''' </summary>
    Private Sub DataGridView1_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.ColumnHeaderMouseClick

        cmdFileAdd.Enabled = False
        cmdDel.Enabled = False

        ' 並べ替えは　cmdSort_clickへ

    End Sub

    ''' <summary>
    ''' When the sort form returns OK, the grid is bound to the whole table instead of a filtered
    ''' view and the tree selection is cleared. The sort-order and import handlers below do the
    ''' same.
    ''' </summary>
    Private Sub cmdSort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSort.Click

        Dim MySortForm As New FrmPhotoPicSort

        If MySortForm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            DataGridView1.DataSource = dTable_Photo
            TreeView.SelectedNode = Nothing
        End If

    End Sub

    Private Sub cmdSortOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSortOrder.Click
        Dim MySortOrderForm As New FrmPhotoPicSortOrder

        If MySortOrderForm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            DataGridView1.DataSource = dTable_Photo
            TreeView.SelectedNode = Nothing
        End If

    End Sub

    Private Sub cmdImportPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportPic.Click
        Dim MyPhotoImport As New FrmPhotoPicImport

        If MyPhotoImport.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            DataGridView1.DataSource = dTable_Photo
            TreeView.SelectedNode = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Ticks 代表写真 on every row currently shown. Col_Daihyo makes this work with either column
    ''' layout.
    ''' </summary>
    Private Sub cmdSelectAllDaihyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectAllDaihyo.Click
        With DataGridView1
            For i = 0 To .Rows.Count - 1
                .Item(Col_Daihyo, i).Value = True
            Next
        End With
    End Sub

    Private Sub CmdResetAllDaihyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdResetAllDaihyo.Click
        With DataGridView1
            For i = 0 To .Rows.Count - 1
                .Item(Col_Daihyo, i).Value = False
            Next
        End With
    End Sub

    ''' <summary>
    ''' Copies Sel into 代表写真 in one direction only: selected rows are ticked, and all other rows
    ''' keep their current value.
    ''' </summary>
    Private Sub CmdSelectToDaihyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSelectToDaihyo.Click
        With DataGridView1
            For i = 0 To .Rows.Count - 1
                If .Item(0, i).Value = True Then
                    .Item(Col_Daihyo, i).Value = True
                End If
            Next
        End With
    End Sub
End Class
