Imports System.Text

''' <summary>
''' The data check with its result sheet, and the disc split.
''' </summary>
Public Class DataCheckTests

    ''' <summary>
    ''' Picks the output on FrmOutputSelect, shown as データ出力 shows it, and hands the form that its 出力 opens to the action.
    ''' </summary>
    Private Shared Function OnOutputSelect(ByVal choice As Func(Of FrmOutputSelect, RadioButton), ByVal opened As Action(Of Form)) As Action(Of Form)
        ' Dialogs routes every modal form of the program to this one action, so it tells
        ' FrmOutputSelect apart from the form that 出力 then opens and passes only the latter to
        ' opened.
        Return Sub(frm)
                   If TypeOf frm Is FrmOutputSelect Then
                       ' The radio button checked before the click decides which output 出力 starts.
                       choice(CType(frm, FrmOutputSelect)).Checked = True
                       CType(frm, FrmOutputSelect).cmdOutput.PerformClick()
                       ' Closing the form ends the ShowDialog that opened FrmOutputSelect, so the
                       ' caller can go on.
                       frm.Close()
                   Else
                       opened(frm)
                   End If
               End Sub
    End Function

    ''' <summary>Runs the data check through FrmOutputSelect and returns each error row as code and message.</summary>
    Private Shared Function Check(Optional ByVal withSheet As Boolean = False) As String()
        Dim found As New List(Of String)
        ' The first message box or file dialog is answered Yes and every later one OK; disposing
        ' stops the timer that answers them.
        Using dialogs As New Dialogs(DialogResult.Yes) With {.OnAppDialog = OnOutputSelect(Function(output) output.optDataCheck,
                                                             Sub(frm)
                                                                 For Each row As DataGridViewRow In CType(frm, FrmDataCheck).DataGridView1.Rows
                                                                     ' Code column and message are joined by one space,
                                                                     ' the form the expected strings take, as in DX120
                                                                     ' 住所が入力されていません。
                                                                     found.Add(row.Cells(0).Value & " " & row.Cells(1).Value)
                                                                 Next
                                                                 ' The printed sheet is added after every grid row,
                                                                 ' so it is always the last entry.
                                                                 If withSheet Then found.Add(OutputTests.Printed(Sub() CType(frm, FrmDataCheck).cmdExcel.PerformClick()))
                                                                 frm.Close()
                                                             End Sub)}
            IndexTests.AppForms.FrmOutputSelect.ShowDialog()
        End Using
        Return found.ToArray()
    End Function

    <Fact>
    Public Sub ACleanIndexReportsNoError()
        OutputTests.OpenIndex("業務管理")
        Directory.CreateDirectory(M_Path.GetFolderPath(SubFolder.REPORT))
        File.WriteAllText(M_Path.GetFolderPath(SubFolder.REPORT) & "/report.pdf", "")
        ' A PDF in the report folder and an unchanged index give no row at all.
        Assert.Empty(Check())
    End Sub

    <Fact>
    Public Sub FaultsAreReportedAndPutOnTheSheet()
        OutputTests.OpenIndex("業務管理")
        ' Each change here has its row below: empty 住所 gives DX120, memo.docx gives DR01, the
        ' photo file a gives DCP11 twice, and 図面番号 01, two characters long, gives RX021; removing
        ' 数値1 adds no expected row.
        xmlDoc.DocumentElement("住所").InnerText = ""
        xmlDoc.DocumentElement.RemoveChild(xmlDoc.DocumentElement("数値1"))
        Directory.CreateDirectory(M_Path.GetFolderPath(SubFolder.REPORT))
        File.WriteAllText(M_Path.GetFolderPath(SubFolder.REPORT) & "/report.pdf", "")
        File.WriteAllText(M_Path.GetFolderPath(SubFolder.REPORT) & "/memo.docx", "")
        Directory.CreateDirectory(M_Path.GetFolderPath(SubFolder.PHOTO_PIC))
        File.WriteAllText(M_Path.GetFolderPath(SubFolder.PHOTO_PIC) & "/a", "")
        File.WriteAllText(M_Path.GetDrawingXMLPath(), "<?xml version=""1.0"" encoding=""shift_jis""?><drawingdata><図面情報><図面名>平面図</図面名>" &
                          "<図面ファイル名>01平面図.pdf</図面ファイル名><図面番号>01</図面番号><予備/></図面情報><ソフトメーカ用TAG>Ver1.0</ソフトメーカ用TAG></drawingdata>", Encoding.GetEncoding("Shift_JIS"))
        Dim found As String() = Check(withSheet:=True)
        Dim sheet As String = found(found.Length - 1)
        Dim shortName As String = "DCP11 ファイル名称が正しくありません：a。写真ファイルフォルダにJPG形式以外のファイルが格納されていないか、ファイル名称の先頭部分が数値になっているか確認してください。"
        ' The sheet entry is left out and the rows are sorted ordinally, so the grid's order does
        ' not matter; shortName is listed twice because the check reports the file a twice.
        Assert.Equal({shortName, shortName, "DR01 報告書フォルダにPDF形式以外のファイルは格納できません。PDF形式以外のファイルは元データフォルダに格納してください。",
                      "DX120 住所が入力されていません。", "RX021 図面番号は3文字固定です。(1行目)"},
                     Linq.Enumerable.ToArray(Linq.Enumerable.OrderBy(Linq.Enumerable.Take(found, found.Length - 1), Function(f) f, StringComparer.Ordinal)))
        ' The sheet text lists each cell as its address, a colon and its value, so these lines
        ' check what was put in particular cells.
        Assert.Contains("C3: '1234567890", sheet)
        Assert.Contains("C4: 市道改良設計", sheet)
        Assert.Contains("A9: 1", sheet)
        Assert.Contains("B11:", sheet)
        Assert.Contains("DX120", sheet)
    End Sub

    ''' <summary>データ分割出力 in direct mode, from the main window's データ出力.</summary>
    <Fact>
    Public Sub TheDeliveryFolderIsSplitIntoDiscsWithTheirOwnIndex()
        OutputTests.OpenIndex("業務管理")
        Directory.CreateDirectory(M_Path.GetFolderPath(SubFolder.PHOTO_PIC))
        File.Copy("data/exif.jpg", M_Path.GetFolderPath(SubFolder.PHOTO_PIC) & "/001a.jpg")
        Directory.CreateDirectory(M_Path.GetFolderPath(SubFolder.REPORT))
        File.WriteAllText(M_Path.GetFolderPath(SubFolder.REPORT) & "/report.pdf", "pdf")
        Dim output As String = IndexTests.NewWorkFolder()
        ' A file left in the output folder makes the program ask whether to output into a folder
        ' that is not empty.
        File.WriteAllText(output & "/old.txt", "")
        ' The recent-files entry lets OpenFromRecentList open this index from the list.
        File.AppendAllText(M_Path.GetAppIniFilePath().Replace("\", "/"), "[RecentFiles]" & vbCrLf & "File1=" & getRealIndexXmlPath() & vbCrLf)
        ' Answers go to the dialogs in the order they open; the fourth, Yes, agrees to output into
        ' the non-empty folder, as Messages(3) shows.
        Dim dialogs As New Dialogs(DialogResult.Yes, DialogResult.OK, DialogResult.OK, DialogResult.Yes) With {
            .OnMainWindow = Sub() ChildL1.cmdDataOutput.PerformClick(),
            .OnAppDialog = OnOutputSelect(Function(outputs) outputs.optDiscDivide,
                                          Sub(frm)
                                              With CType(frm, FrmDiscDivide)
                                                  .cmdOpen.PerformClick()
                                                  ' With one photo and one small PDF, the CD size
                                                  ' holds everything, so only disc1 is written.
                                                  .optCD.Checked = True
                                                  .cmdOutput.PerformClick()
                                                  .Close()
                                              End With
                                          End Sub)}
        IndexTests.OpenFromRecentList(dialogs, direct:=True)
        Assert.Equal({"データを保存しました。", "指定したフォルダは空ではありません。出力しますか？", output & "に出力しました。"}, {dialogs.Messages(1), dialogs.Messages(3), dialogs.Messages(4)})
        ' Each disc gets its own index, written in Shift_JIS and numbered as disc 1 of 1.
        Dim index As String = File.ReadAllText(output & "/disc1/業務管理.xml", Encoding.GetEncoding("Shift_JIS"))
        Assert.Contains("<メディア番号>1</メディア番号>", index)
        Assert.Contains("<メディア総枚数>1</メディア総枚数>", index)
        Assert.True(File.Exists(output & "/disc1/業務管理03.dtd"))
        Assert.True(File.Exists(output & "/disc1/写真/写真ファイル/001a.jpg"))
        Assert.True(File.Exists(output & "/disc1/写真/写真管理.xml"))
        Assert.True(File.Exists(output & "/disc1/図面/図面管理.xml"))
        Assert.True(File.Exists(output & "/disc1/報告書/report.pdf"))
        Assert.False(Directory.Exists(output & "/disc2"))
    End Sub
End Class
