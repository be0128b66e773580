' Fills Excel workbooks created from .xlt templates in the application folder: a photo album or
' photo index sheet, a CD label, a delivery sheet and a data-check list. Each public routine reads
' its header values from the root element of xmlDoc, taking construction tags when MODE_Index_C is
' set and the other tag set when MODE_Index_D is set. Each then gets an Excel instance through
' GetExcel, adds a book from its template and writes cells. Nested Try/Finally blocks release each
' COM reference in reverse order of acquisition. The books stay open in Excel for the user, since
' releasing a reference does not close anything.
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices.Marshal

Module M_Excel

    ''' <summary>
    ''' Adds a new blank workbook to the Excel instance that GetExcel returns, so it may start Excel
    ''' as a side effect.
    ''' </summary>
    Private Function GetBook() As Object
        Return GetExcel().Workbooks.Add
    End Function

    ''' <summary>
    ''' Returns the running Excel application if there is one, otherwise starts a new one. On Error
    ''' Resume Next makes the failed GetObject leave the result as Nothing instead of throwing,
    ''' which is what selects the CreateObject branch.
    ''' </summary>
    Private Function GetExcel() As Object
        On Error Resume Next
        GetExcel = GetObject(, "Excel.Application")

        If GetExcel Is Nothing Then
            ' Only a newly started instance is made visible here. An instance that was already
            ' running keeps its current visibility until the caller sets it.
            GetExcel = CreateObject("Excel.Application")
            GetExcel.Visible = True
        End If

    End Function

    ''' <summary>
    ''' Releases a COM reference and always clears the caller's variable through ByRef, even when
    ''' the release throws or the object is not a COM object. After this call, later "IsNot Nothing"
    ''' checks on the same variable are skipped, so no second release happens.
    ''' </summary>
    Public Sub MRComObject(Of T As Class)(ByRef objCom As T, _
    Optional ByVal force As Boolean = False)
        If objCom IsNot Nothing Then
            Try
                If System.Runtime.InteropServices.Marshal.IsComObject(objCom) Then
                    ' With force, FinalReleaseComObject drops every reference the runtime wrapper
                    ' holds. Otherwise ReleaseComObject removes just one, and other holders of the
                    ' same wrapper stay valid.
                    If force Then
                        System.Runtime.InteropServices.Marshal. _
                        FinalReleaseComObject(objCom)
                    Else
                        System.Runtime.InteropServices.Marshal. _
                        ReleaseComObject(objCom)
                    End If
                End If
            Finally
                objCom = Nothing
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Builds either a photo album (OutputFlg "Album", sheet 2) or a photo index (OutputFlg
    ''' "Index", sheet 3) from the rows of AlbumTable whose Sel is "True", then deletes the sheet
    ''' that was not used. Sheet 1 receives the contract header in both cases. Any other OutputFlg
    ''' places no pictures and deletes neither sheet. Photo files that cannot be found are skipped
    ''' without using layout space.
    ''' </summary>
    Public Sub OutputExcel_Album(ByVal AlbumTable As DataTable, ByVal OutputFlg As String)

        Dim i As Integer

        Dim oExcel As Object = Nothing
        Dim oBook As Object = Nothing
        Dim oSheetA As Object = Nothing
        Dim oSheetI As Object = Nothing
        Dim oSheetO As Object = Nothing

        Dim TemplatePath As String
        TemplatePath = My.Application.Info.DirectoryPath + "\Template_Album.xlt"

        '日付型へ変換用
        Dim work As Date
        '和暦セット用
        Dim c As New System.Globalization.CultureInfo("ja-JP", True)
        '和暦設定 "ggyy年M月d日(dddd)"  
        c.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()

        '罫線範囲
        Dim xlsBorderNo() As Integer = {Excel.XlBordersIndex.xlEdgeLeft, Excel.XlBordersIndex.xlEdgeRight, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlBordersIndex.xlEdgeTop, Excel.XlBordersIndex.xlInsideHorizontal, Excel.XlBordersIndex.xlInsideVertical}

        ' Each tag read below must exist. If it does not, Item(0) returns Nothing and InnerText
        ' throws, and this happens before Excel is started or the wait cursor is set.
        Dim elm As Xml.XmlElement = xmlDoc.DocumentElement

        '基本情報
        Dim Gyo_Name As String = ""
        Dim Keiyaku_No As String = ""
        Dim Kousi_End As String = ""
        Dim Kousi_Start As String = ""
        Dim Order_Name As String = ""
        Dim Contractor_Name As String = ""

        'インデックスデータ取得
        ''''''''''''''
        If MODE_Index_D Then
            Gyo_Name = elm.GetElementsByTagName("業務名称").Item(0).InnerText
            Keiyaku_No = elm.GetElementsByTagName("契約番号").Item(0).InnerText
            Kousi_Start = elm.GetElementsByTagName("履行期間-着手").Item(0).InnerText
            Kousi_End = elm.GetElementsByTagName("履行期間-完了").Item(0).InnerText
            Order_Name = elm.GetElementsByTagName("発注部署名").Item(0).InnerText
            Contractor_Name = elm.GetElementsByTagName("受注者名").Item(0).InnerText
        End If

        If MODE_Index_C Then
            ' This block runs after the MODE_Index_D block, so when both flags are set these
            ' values win. When neither flag is set, all header fields stay empty strings.
            Gyo_Name = elm.GetElementsByTagName("工事名称").Item(0).InnerText
            Keiyaku_No = elm.GetElementsByTagName("契約番号").Item(0).InnerText
            Kousi_Start = elm.GetElementsByTagName("工期開始日").Item(0).InnerText
            Kousi_End = elm.GetElementsByTagName("工期終了日").Item(0).InnerText
            Order_Name = elm.GetElementsByTagName("発注部署名").Item(0).InnerText
            Contractor_Name = elm.GetElementsByTagName("請負者名").Item(0).InnerText
        End If

        Try
            ' The outermost Finally resets the cursor whatever happens inside, including an
            ' exception from Excel.
            Cursor.Current = Cursors.WaitCursor

            'Excel起動
            oExcel = GetExcel()
            ' Hidden while pictures are placed; it is shown again after the loop, and on any error
            ' when it is let go.
            oExcel.Visible = False

            Try
                'テンプレートより新規Bookを登録
                oBook = oExcel.Workbooks.Add(TemplatePath)

                Try
                    ' Selecting sheet 1 first makes the information sheet the active one when the
                    ' book is shown.
                    oBook.Worksheets(1).Select()
                    oSheetI = oBook.Worksheets(1)
                    oSheetA = oBook.Worksheets(2)
                    oSheetO = oBook.Worksheets(3)

                    '情報部の設定
                    oSheetI.cells(12, 4).Value = Keiyaku_No         '契約番号
                    oSheetI.cells(15, 4).Value = Gyo_Name           '工事/業務名称
                    Dim wkstr As String = ""
                    ' The culture c carries the Japanese calendar, so "gg" prints the era name and
                    ' "yy" the year within that era. An unparsable start date is left out, so the
                    ' period cell can read just the start date, or "～" followed by the end date,
                    ' or be empty.
                    If IsDate(Kousi_Start) Then
                        work = CDate(Kousi_Start)
                        wkstr = work.ToString("ggyy年M月d日", c)
                    End If
                    If IsDate(Kousi_End) Then
                        work = CDate(Kousi_End)
                        wkstr = wkstr & "～" & work.ToString("ggyy年M月d日", c)
                    End If

                    oSheetI.cells(18, 4).Value = wkstr              '工期/業務期間
                    '
                    oSheetA.PageSetup.LeftHeader = "&14 " & Gyo_Name '工事/業務名称
                    oSheetO.PageSetup.LeftHeader = "&14 " & Gyo_Name '工事/業務名称
                    oSheetI.cells(43, 4).Value = Order_Name             '発表者
                    oSheetI.cells(46, 4).Value = Contractor_Name          '受注者

                    Try
                        Dim objShapesA As Excel.Shapes = Nothing
                        Dim objShapesO As Excel.Shapes = Nothing
                        Try
                            objShapesA = oSheetA.Shapes
                            objShapesO = oSheetO.Shapes


                            Dim shpsA As Excel.Shape = Nothing
                            Dim shpsO As Excel.Shape = Nothing

                            Try
                                ' wkAMRow is the next sheet row to use. wkAMaxCol counts pictures
                                ' in the current group of three. wkOMaxRow counts completed
                                ' groups. sw requests a 2-row gap (wkAddRow) before the next
                                ' picture, which starts at row 1 + 2 = 3 and is requested again
                                ' after each page break.
                                Dim wkAMRow As Long = 1     '出力行

                                Dim wkAMaxCol As Integer = 0   '最大数

                                Dim wkOMaxRow As Long = 0     '最大数
                                Dim wkPageCnt As Long = 0     'ページ数

                                Dim sw As Boolean = True
                                Dim wkAddRow As Integer = 2

                                For i = 0 To AlbumTable.Rows.Count - 1
                                    Dim row As System.Data.DataRow = AlbumTable.Rows(i)
                                    ' The Sel value is compared with the text "True", so rows
                                    ' whose Sel is not that text are skipped.
                                    If row.Item("Sel") = "True" Then
                                        '放置ファイル名
                                        Dim wkFilePath As String
                                        wkFilePath = M_Path.GetFolderPath(M_Path.SubFolder.PHOTO_PIC) & "\" & row.Item("FileNameE")
                                        ' In copy mode, a file missing from the folder that
                                        ' GetFolderPath returns is looked up in the folder that
                                        ' GetRealFolderPath returns, under the same FileNameE.
                                        If Not System.IO.File.Exists(wkFilePath) AndAlso IS_MODE_COPY Then
                                            wkFilePath = M_Path.GetRealFolderPath(M_Path.SubFolder.PHOTO_PIC) & "\" & row.Item("FileNameE")
                                        End If
                                        If System.IO.File.Exists(wkFilePath) Then

                                            If OutputFlg = "Album" Then
                                                ' The wrapper for the previous picture is released
                                                ' before it is replaced, so only the last one is
                                                ' left for the Finally below.
                                                If shpsA IsNot Nothing Then ReleaseComObject(shpsA)
                                                ' The picture is embedded rather than linked
                                                ' (LinkToFile false, SaveWithDocument true) and is
                                                ' added with a size of 0×0. ScaleHeight and
                                                ' ScaleWidth of 1 relative to the original then
                                                ' restore its native size before the size is read.
                                                shpsA = objShapesA.AddPicture(wkFilePath, Microsoft.Office.Core.MsoTriState.msoFalse, Microsoft.Office.Core.MsoTriState.msoTrue, 20, 20, 0, 0)

                                                shpsA.ScaleHeight(1, Microsoft.Office.Core.MsoTriState.msoTrue)
                                                shpsA.ScaleWidth(1, Microsoft.Office.Core.MsoTriState.msoTrue)

                                                '幅・高さ取得
                                                Dim sngWidth As Integer = CInt(shpsA.Width)
                                                Dim sngHeight As Integer = CInt(shpsA.Height)
                                                '調整幅(高さ+20)
                                                Dim C_HEIGHT As Integer = 180
                                                Const C_WIDTH As Integer = 240
                                                '高さ,幅を変更
                                                shpsA.Height = C_HEIGHT                      '高さ
                                                ' The picture is fitted to height 180 with its
                                                ' aspect ratio kept, and the width is capped at 240.
                                                ' For example, 640×480 becomes 240×180 and stays
                                                ' that way, while 800×400 first becomes 360×180 and
                                                ' is then capped to 240×120. The Integer division
                                                ' operands come from CInt of the native size.
                                                shpsA.Width = C_HEIGHT * sngWidth / sngHeight   '元の高さの割り合いから幅を算出
                                                If shpsA.Width > C_WIDTH Then
                                                    shpsA.Width = C_WIDTH
                                                    shpsA.Height = C_WIDTH * sngHeight / sngWidth    '元の幅の割り合いから高さを算出
                                                End If

                                                If sw Then
                                                    wkAMRow = wkAMRow + wkAddRow
                                                    sw = False
                                                End If

                                                Dim TopX As Object
                                                ' The picture's top is aligned with the top of
                                                ' column A in the first row of its block, 20 points
                                                ' from the left. The text fields sit beside it in
                                                ' columns B and C.
                                                TopX = oSheetA.Range(oSheetA.Cells(wkAMRow, 1), oSheetA.Cells(wkAMRow, 1))
                                                shpsA.Left = 20                 'Location.X
                                                shpsA.Top = TopX.Top             'Location.Y

                                                Dim wkRow As Integer
                                                wkRow = wkAMRow

                                                ' Each block uses 13 rows from its start row r. Rows
                                                ' r to r+2 hold single-row fields, the four pairs
                                                ' r+3 to r+10 are merged two-row fields, then come
                                                ' the shooting date at r+11 and the representative
                                                ' flag at r+12.
                                                oSheetA.cells(wkAMRow, 2).Value = "日本語名"
                                                oSheetA.cells(wkAMRow, 3).Value = row.Item("FileNameJ")
                                                wkAMRow = wkAMRow + 1
                                                oSheetA.cells(wkAMRow, 2).Value = "大分類"
                                                oSheetA.cells(wkAMRow, 3).Value = row.Item("Daibunrui")
                                                wkAMRow = wkAMRow + 1
                                                oSheetA.cells(wkAMRow, 2).Value = "写真区分"
                                                oSheetA.cells(wkAMRow, 3).Value = row.Item("ShaKubun")

                                                wkAMRow = wkAMRow + 1
                                                setMergeRange(oSheetA, wkAMRow, 2, wkAMRow + 1, 2, "工種")
                                                setMergeRange(oSheetA, wkAMRow, 3, wkAMRow + 1, 3, row.Item("KoShu"))
                                                wkAMRow = wkAMRow + 2
                                                setMergeRange(oSheetA, wkAMRow, 2, wkAMRow + 1, 2, "種別")
                                                setMergeRange(oSheetA, wkAMRow, 3, wkAMRow + 1, 3, row.Item("Shubetu"))
                                                wkAMRow = wkAMRow + 2
                                                setMergeRange(oSheetA, wkAMRow, 2, wkAMRow + 1, 2, "細別")
                                                setMergeRange(oSheetA, wkAMRow, 3, wkAMRow + 1, 3, row.Item("Saibetu"))
                                                wkAMRow = wkAMRow + 2
                                                setMergeRange(oSheetA, wkAMRow, 2, wkAMRow + 1, 2, "タイトル")
                                                setMergeRange(oSheetA, wkAMRow, 3, wkAMRow + 1, 3, row.Item("ShaTitle"))
                                                wkAMRow = wkAMRow + 2

                                                oSheetA.cells(wkAMRow, 2).Value = "撮影年月日"
                                                oSheetA.cells(wkAMRow, 3).Value = row.Item("Date")
                                                wkAMRow = wkAMRow + 1
                                                oSheetA.cells(wkAMRow, 2).Value = "代表写真"
                                                ' A DBNull Daihyo leaves the cell blank, as does a
                                                ' false value. Only true writes "○".
                                                If Not IsDBNull(row.Item("Daihyo")) Then
                                                    If row.Item("Daihyo") = True Then
                                                        oSheetA.cells(wkAMRow, 3).Value = "○"
                                                    End If
                                                End If

                                                ' Borders cover columns B and C from the block's
                                                ' first row wkRow to its last row, using all six
                                                ' border indexes, so every label cell is outlined.
                                                setBorder(oSheetA, wkRow, 2, wkAMRow, 3, xlsBorderNo)     '罫線設定

                                                If TopX IsNot Nothing Then
                                                    ReleaseComObject(TopX)
                                                End If

                                                'セル数セット
                                                wkAMaxCol = wkAMaxCol + 1
                                                ' After every third picture a page break goes in
                                                ' front of the next block's start row. With the
                                                ' first block at row 3, blocks start at 3, 18 and
                                                ' 33, the break goes before row 48, and the fourth
                                                ' block starts at 50 because of the sw gap.
                                                If wkAMaxCol >= 3 Then
                                                    oSheetA.HPageBreaks.Add(Before:=oSheetA.cells(wkAMRow + 3, 1))
                                                    wkOMaxRow = wkOMaxRow + 1
                                                    wkAMaxCol = 0
                                                    sw = True
                                                End If
                                                ' Three spare rows separate one block from the next,
                                                ' so a block at r is followed by one at r+15.
                                                wkAMRow = wkAMRow + 3
                                            End If

                                            If OutputFlg = "Index" Then
                                                If shpsO IsNot Nothing Then ReleaseComObject(shpsO)
                                                ' Same embed-and-restore-size step as for the album.
                                                ' For the index the height is fixed at 100 with a
                                                ' proportional width and no width cap.
                                                shpsO = objShapesO.AddPicture(wkFilePath, Microsoft.Office.Core.MsoTriState.msoFalse, Microsoft.Office.Core.MsoTriState.msoTrue, 20, 20, 0, 0)
                                                shpsO.ScaleHeight(1, Microsoft.Office.Core.MsoTriState.msoTrue)
                                                shpsO.ScaleWidth(1, Microsoft.Office.Core.MsoTriState.msoTrue)

                                                '幅・高さ取得
                                                Dim sngWidth As Integer = CInt(shpsO.Width)
                                                Dim sngHeight As Integer = CInt(shpsO.Height)
                                                '調整幅(高さ+20)
                                                Dim C_HEIGHT As Integer = 100
                                                '高さ,幅を変更
                                                shpsO.Height = C_HEIGHT                      '高さ
                                                shpsO.Width = C_HEIGHT * sngWidth / sngHeight   '元の高さの割り合いから幅を算出

                                                If sw Then
                                                    wkAMRow = wkAMRow + wkAddRow
                                                    sw = False
                                                End If


                                                Dim TopX As Object
                                                TopX = oSheetO.Range(oSheetO.Cells(wkAMRow, 1), oSheetO.Cells(wkAMRow, 1))

                                                ' Three pictures share one band, at left 20, 170 and
                                                ' 320 points for wkAMaxCol 0, 1 and 2. Each picture
                                                ' sits 10 points below the top of the band, and its
                                                ' ShaTitle goes 8 rows down in column wkAMaxCol + 1.
                                                shpsO.Left = 20 + (wkAMaxCol * 150)  'Location.X
                                                shpsO.Top = TopX.Top + 10            'Location.Y

                                                oSheetO.cells(wkAMRow + 8, wkAMaxCol + 1).Value = row.Item("ShaTitle")

                                                If TopX IsNot Nothing Then
                                                    ReleaseComObject(TopX)
                                                End If

                                                ' A full band of three moves the next band 9 rows
                                                ' down, so bands start at rows 3, 12, 21, 30 and 39.
                                                wkAMaxCol = wkAMaxCol + 1
                                                'セル数セット
                                                If wkAMaxCol >= 3 Then
                                                    wkOMaxRow = wkOMaxRow + 1
                                                    wkAMRow = wkAMRow + 9
                                                    wkAMaxCol = 0
                                                End If

                                                ' wkOMaxRow only reaches 5 when a band has just been
                                                ' completed, so a page break comes after every 15
                                                ' pictures. With bands starting at row 3, the break
                                                ' goes before row 48, and the reset to 0 stops it
                                                ' from firing again on the next picture.
                                                If wkOMaxRow Mod 5 = 0 And wkOMaxRow <> 0 Then
                                                    'ページブレーク追加
                                                    wkPageCnt = wkPageCnt + 1
                                                    wkOMaxRow = 0

                                                    oSheetO.HPageBreaks.Add(Before:=oSheetO.cells(wkAMRow, 1))

                                                    ' wkAMaxCol is 0 whenever a band has just been
                                                    ' completed, so the 2-row gap is requested for the
                                                    ' first band of the new page.
                                                    If wkAMaxCol = 0 Then
                                                        sw = True
                                                    End If


                                                End If
                                            End If

                                        End If
                                    End If
                                Next

                                ' Alerts are turned off so that deleting the unused sheet does not
                                ' stop on a confirmation prompt. The outer Finally turns them back
                                ' on.
                                oExcel.DisplayAlerts = False
                                Select Case OutputFlg
                                    Case "Album"
                                        oSheetO.Delete()
                                    Case "Index"
                                        oSheetA.Delete()
                                End Select
                                ' Excel was hidden while pictures were placed. Here it is shown
                                ' again on success, and the outer Finally shows it again on every
                                ' path.
                                oExcel.Visible = True
                            Catch ex As Exception
                                ' Errors during layout are reported in a message box and not
                                ' rethrown, so the Finally blocks still release everything and the
                                ' partly built book stays open.
                                MsgBox("アルバム出力中にエラーが発生しました(" & ex.Message & ")。", MsgBoxStyle.Critical)
                            Finally
                                If shpsO IsNot Nothing Then
                                    ReleaseComObject(shpsO)
                                End If
                                If shpsA IsNot Nothing Then
                                    ReleaseComObject(shpsA)
                                End If
                            End Try

                        Finally
                            ' Released from the innermost objects outward: shapes, then sheets,
                            ' then book, then application.
                            If objShapesO IsNot Nothing Then
                                ReleaseComObject(objShapesO)
                            End If
                            If objShapesA IsNot Nothing Then
                                ReleaseComObject(objShapesA)
                            End If
                        End Try

                    Finally
                        If oSheetO IsNot Nothing Then
                            ReleaseComObject(oSheetO)
                        End If
                        If oSheetA IsNot Nothing Then
                            ReleaseComObject(oSheetA)
                        End If
                        If oSheetI IsNot Nothing Then
                            ReleaseComObject(oSheetI)
                        End If
                    End Try

                Finally
                    If Not oBook Is Nothing Then
                        ReleaseComObject(oBook)
                    End If
                End Try

            Finally
                ' DisplayAlerts and Visible are restored before the last application reference is
                ' dropped. Excel keeps running with the new book open.
                If Not oExcel Is Nothing Then
                    oExcel.DisplayAlerts = True
                    oExcel.Visible = True
                    ReleaseComObject(oExcel)
                End If
            End Try
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Merges the rectangle from (row1, col1) to (row2, col2) on the given sheet, writes str into
    ''' it and aligns it to the top. The album uses it for two-row label and value cells.
    ''' </summary>
    Private Sub setMergeRange(ByRef xlsheets As Object, ByVal row1 As Integer, ByVal col1 As Integer, _
                            ByVal row2 As Integer, ByVal col2 As Integer, _
                                        ByVal str As Object)

        Dim oCells As Excel.Range
        oCells = xlsheets.cells

        Dim oRange1 As Object = Nothing
        Dim oRange2 As Object = Nothing
        Dim oRange3 As Object = Nothing

        Try
            oRange1 = oCells(row1, col1)
            oRange2 = oCells(row2, col2)

            ' The range is built from two single-cell ranges taken from the sheet's Cells
            ' collection. Each intermediate object is released in the Finally, including when the
            ' merge or the write throws.
            oRange3 = xlsheets.range(oRange1, oRange2)
            '連結
            oRange3.MergeCells = True

            oRange3.Value = str
            oRange3.VerticalAlignment = Excel.XlVAlign.xlVAlignTop

        Finally
            If oRange3 IsNot Nothing Then
                ReleaseComObject(oRange3)
            End If
            If oRange1 IsNot Nothing Then
                ReleaseComObject(oRange1)
            End If

            If oRange2 IsNot Nothing Then
                ReleaseComObject(oRange2)
            End If

            If oCells IsNot Nothing Then
                ReleaseComObject(oCells)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Draws thin continuous lines on the rectangle from (row1, col1) to (row2, col2) for each
    ''' border index in xlBorders. The order of the indexes does not matter, and an empty array
    ''' draws nothing.
    ''' </summary>
    Private Sub setBorder(ByRef xlsheets As Object, ByVal row1 As Integer, ByVal col1 As Integer, _
                            ByVal row2 As Integer, ByVal col2 As Integer, _
                                        ByVal xlBorders() As Integer)

        Dim oCells As Excel.Range
        oCells = xlsheets.cells

        Dim oRange1 As Object = Nothing
        Dim oRange2 As Object = Nothing
        Dim oRange3 As Object = Nothing

        Try
            oRange1 = oCells(row1, col1)
            oRange2 = oCells(row2, col2)

            oRange3 = xlsheets.range(oRange1, oRange2)

            For Each p_xlBorder As Integer In xlBorders
                ' Each Borders item is a separate COM object, so it is released inside the loop
                ' instead of once at the end.
                Dim oBorder As Object = oRange3.Borders(p_xlBorder)
                oBorder.LineStyle = Excel.XlLineStyle.xlContinuous
                oBorder.Weight = Excel.XlBorderWeight.xlThin
                If oBorder IsNot Nothing Then
                    ReleaseComObject(oBorder)
                End If
            Next
        Finally
            If oRange3 IsNot Nothing Then
                ReleaseComObject(oRange3)
            End If
            If oRange1 IsNot Nothing Then
                ReleaseComObject(oRange1)
            End If

            If oRange2 IsNot Nothing Then
                ReleaseComObject(oRange2)
            End If

            If oCells IsNot Nothing Then
                ReleaseComObject(oCells)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Fills the CD label template with the contract number, a disc count, the name, the completion
    ''' era year and month, both parties, and the antivirus details. It reads only the completion
    ''' date, not the start.
    ''' </summary>
    Public Sub OutputExcel_CDLabel()

        Dim oExcel As Object = Nothing
        Dim oBook As Object = Nothing
        Dim oSheetI As Object = Nothing

        '日付型へ変換用
        Dim work As Date

        Dim TemplatePath As String
        TemplatePath = My.Application.Info.DirectoryPath + "\Template_CDLabel.xlt"

        '和暦セット用
        Dim c As New System.Globalization.CultureInfo("ja-JP", True)
        '和暦設定 "ggyy年M月d日(dddd)"  
        c.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()
        Dim elm As Xml.XmlElement = xmlDoc.DocumentElement

        '基本情報
        Dim Keiyaku_No As String = ""
        Dim Gyo_Name As String = ""
        Dim Kousi_End As String = ""
        Dim Order_Name As String = ""
        Dim Contractor_Name As String = ""


        'インデックスデータ取得
        ''''''''''''''
        If MODE_Index_D Then
            Gyo_Name = elm.GetElementsByTagName("業務名称").Item(0).InnerText
            Keiyaku_No = elm.GetElementsByTagName("契約番号").Item(0).InnerText
            Kousi_End = elm.GetElementsByTagName("履行期間-完了").Item(0).InnerText
            Order_Name = elm.GetElementsByTagName("発注部署名").Item(0).InnerText
            Contractor_Name = elm.GetElementsByTagName("受注者名").Item(0).InnerText
        End If

        If MODE_Index_C Then
            Gyo_Name = elm.GetElementsByTagName("工事名称").Item(0).InnerText
            Keiyaku_No = elm.GetElementsByTagName("契約番号").Item(0).InnerText
            Kousi_End = elm.GetElementsByTagName("工期終了日").Item(0).InnerText
            Order_Name = elm.GetElementsByTagName("発注部署名").Item(0).InnerText
            Contractor_Name = elm.GetElementsByTagName("請負者名").Item(0).InnerText
        End If

        Try
            'Excel起動
            oExcel = GetExcel()
            ' Unlike the album, Excel stays visible while the cells are filled.
            oExcel.Visible = True

            Try
                'テンプレートより新規Bookを登録
                oBook = oExcel.Workbooks.Add(TemplatePath)

                Try
                    oSheetI = oBook.Worksheets(1)

                    ' The leading apostrophe makes Excel store the contract number as text, so
                    ' leading zeros and number-like strings are kept as typed.
                    oSheetI.cells(17, 6).Value = "'" & Keiyaku_No           '契約番号
                    ' Written as "printed / total 枚" from OutputExcel_PrintNumber and
                    ' OutputExcel_TotalNumber, separated by full-width spaces.
                    oSheetI.cells(19, 10).Value = OutputExcel_PrintNumber & "　/　" & OutputExcel_TotalNumber & " 枚"   'CDデータ枚数
                    oSheetI.cells(20, 3).Value = "　　　" & Gyo_Name        '工事/業務名称
                    If IsDate(Kousi_End) Then
                        work = CDate(Kousi_End)
                        ' Only the era year and month of the end date are printed. An end date
                        ' that cannot be parsed leaves the cell as the template has it.
                        oSheetI.cells(22, 6).Value = work.ToString("ggyy年M月", c)   '工期/業務期間
                    End If
                    oSheetI.cells(32, 4).Value = "発注者：" & Order_Name    '発注者
                    oSheetI.cells(34, 4).Value = "受注者：" & Contractor_Name '受注者
                    oSheetI.cells(37, 8).Value = OutputExcel_VirusSoft      'ウィルス対策ソフト
                    oSheetI.cells(38, 8).Value = OutputExcel_VirusDate      '定義書更新日

                Finally
                    If oSheetI IsNot Nothing Then
                        ReleaseComObject(oSheetI)
                    End If
                End Try

            Finally

                If oBook IsNot Nothing Then
                    ReleaseComObject(oBook)
                End If

            End Try
        Finally
            ' Only the reference is released. The workbook stays open in Excel for the user.
            If oExcel IsNot Nothing Then
                ReleaseComObject(oExcel)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Fills the delivery template with the name, the contract number and the antivirus details,
    ''' reading only those two tags from the XML.
    ''' </summary>
    Public Sub OutputExcel_Nouhin()
        Dim oExcel As Object = Nothing
        Dim oBook As Object = Nothing
        Dim oSheetI As Object = Nothing

        Dim TemplatePath As String
        TemplatePath = My.Application.Info.DirectoryPath + "\Template_Nouhin.xlt"


        '和暦セット用
        Dim c As New System.Globalization.CultureInfo("ja-JP", True)
        '和暦設定 "ggyy年M月d日(dddd)"  
        c.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()
        Dim elm As Xml.XmlElement = xmlDoc.DocumentElement

        '基本情報
        Dim Keiyaku_No As String = ""
        Dim Gyo_Name As String = ""

        'インデックスデータ取得
        ''''''''''''''
        If MODE_Index_D Then
            Gyo_Name = elm.GetElementsByTagName("業務名称").Item(0).InnerText
            Keiyaku_No = elm.GetElementsByTagName("契約番号").Item(0).InnerText
        End If

        If MODE_Index_C Then
            Gyo_Name = elm.GetElementsByTagName("工事名称").Item(0).InnerText
            Keiyaku_No = elm.GetElementsByTagName("契約番号").Item(0).InnerText
        End If

        Try
            'Excel起動
            oExcel = GetExcel()
            oExcel.Visible = True

            Try
                'テンプレートより新規Bookを登録
                oBook = oExcel.Workbooks.Add(TemplatePath)

                Try
                    oSheetI = oBook.Worksheets(1)

                    ' The contract number goes in without the apostrophe used on the other sheets,
                    ' so Excel may turn a numeric-looking value into a number.
                    oSheetI.cells(18, 10).Value = Gyo_Name        '業務名称
                    oSheetI.cells(18, 26).Value = Keiyaku_No           '契約番号

                    oSheetI.cells(27, 10).Value = OutputExcel_VirusSoft      'ウィルス対策ソフト
                    oSheetI.cells(29, 10).Value = OutputExcel_VirusDate      '定義書更新日

                Finally
                    If oSheetI IsNot Nothing Then
                        ReleaseComObject(oSheetI)
                    End If
                End Try

            Finally

                If oBook IsNot Nothing Then
                    ReleaseComObject(oBook)
                End If

            End Try
        Finally
            If oExcel IsNot Nothing Then
                ReleaseComObject(oExcel)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Lists the contents of a DataGridView under a header on the data-check template. It writes a
    ''' 1-based row number in column A and the grid's columns from column B on, starting at sheet
    ''' row 9 below the header row 8.
    ''' </summary>
    Public Sub OutputExcel_DataCheck(ByVal MyDgv As DataGridView)

        Dim oExcel As Object = Nothing
        Dim oBook As Object = Nothing
        Dim oSheetI As Object = Nothing
        Dim oRange As Object = Nothing
        Dim Borders As Object = Nothing

        Dim TemplatePath As String
        TemplatePath = My.Application.Info.DirectoryPath + "\Template_DataCheck.xlt"


        '和暦セット用
        Dim c As New System.Globalization.CultureInfo("ja-JP", True)
        '和暦設定 "ggyy年M月d日(dddd)"  
        c.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()
        Dim elm As Xml.XmlElement = xmlDoc.DocumentElement

        '基本情報
        Dim Keiyaku_No As String = ""
        Dim Gyo_Name As String = ""
        ' The output time is taken once, before Excel starts, and written as the timestamp on the
        ' sheet.
        Dim Nowtime As String = Now.ToString("yyyy/MM/dd HH:mm")

        'インデックスデータ取得
        ''''''''''''''
        If MODE_Index_D Then
            Gyo_Name = elm.GetElementsByTagName("業務名称").Item(0).InnerText
            Keiyaku_No = elm.GetElementsByTagName("契約番号").Item(0).InnerText
        End If

        If MODE_Index_C Then
            Gyo_Name = elm.GetElementsByTagName("工事名称").Item(0).InnerText
            Keiyaku_No = elm.GetElementsByTagName("契約番号").Item(0).InnerText
        End If

        Try
            'Excel起動
            oExcel = GetExcel()
            oExcel.Visible = True

            Try
                'テンプレートより新規Bookを登録
                oBook = oExcel.Workbooks.Add(TemplatePath)

                Try
                    oSheetI = oBook.Worksheets(1)

                    oSheetI.cells(3, 3).Value = "'" & Keiyaku_No         '契約番号
                    oSheetI.cells(4, 3).Value = Gyo_Name          '工事名称
                    oSheetI.cells(5, 3).Value = Nowtime          '出力日時
                    ' The version comes from the running application's assembly information.
                    oSheetI.cells(6, 3).Value = String.Format("バージョン {0}", My.Application.Info.Version.ToString)



                    'データ出力
                    If MyDgv.Rows.Count = 0 Then
                        ' With an empty grid only the message "エラー無し" is written, in B9, and the
                        ' border step below covers just row 8.
                        oSheetI.cells(9, 2).Value = "エラー無し"
                    Else
                        For i As Integer = 0 To MyDgv.Rows.Count - 1
                            oSheetI.cells(8 + i + 1, 1).Value = i + 1
                            For j As Integer = 0 To MyDgv.Columns.Count - 1
                                ' Cell values are copied as they are. For example, grid row 0,
                                ' column 2 lands in sheet row 9, column 4 (D9).
                                oSheetI.cells(8 + i + 1, 1 + j + 1).Value = MyDgv.Rows(i).Cells(j).Value
                            Next

                        Next
                    End If

                    ' The border rectangle runs from A8 to the last data row and last grid column
                    ' plus one. For example, 2 rows × 3 columns gives A8:D10.
                    oRange = oSheetI.Range(oSheetI.Cells(8, 1), oSheetI.Cells(8 + MyDgv.Rows.Count, MyDgv.Columns.Count + 1))
                    Borders = oRange.Borders

                    Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                    Borders.Weight = Excel.XlBorderWeight.xlThin

                    ' MRComObject sets Borders and oRange to Nothing, so the checks in the Finally
                    ' below release them only when an exception stopped execution before this
                    ' point.
                    MRComObject(Borders, False)
                    MRComObject(oRange, False)

                Finally
                    If Borders IsNot Nothing Then
                        ReleaseComObject(Borders)
                    End If
                    If oRange IsNot Nothing Then
                        ReleaseComObject(oRange)
                    End If
                    If oSheetI IsNot Nothing Then
                        ReleaseComObject(oSheetI)
                    End If
                End Try

            Finally

                If oBook IsNot Nothing Then
                    ReleaseComObject(oBook)
                End If

            End Try
        Finally
            If oExcel IsNot Nothing Then
                ReleaseComObject(oExcel)
            End If
        End Try

    End Sub


End Module
