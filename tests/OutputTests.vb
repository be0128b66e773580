Imports System.Text

''' <summary>
''' The outputs to Excel, read from what the Excel stand-in prints.
''' </summary>
Public Class OutputTests

    ''' <summary>What the Excel stand-in prints while the action runs.</summary>
    Friend Shared Function Printed(ByVal action As Action) As String
        ' Console.Out is swapped for the run and put back in Finally, so a failing action still
        ' restores it.
        Dim out As New StringWriter()
        Dim old As TextWriter = Console.Out
        Console.SetOut(out)
        Try
            action()
        Finally
            Console.SetOut(old)
        End Try
        Return out.ToString()
    End Function

    ''' <summary>An index made from the shipped template with the values the outputs read, opened as the program opens it.</summary>
    Friend Shared Sub OpenIndex(ByVal root As String)
        Dim doc As New Xml.XmlDocument()
        ' The template shipped beside the program, named after the root with .XML, is loaded and
        ' filled.
        doc.Load(My.Application.Info.DirectoryPath & "/" & root & ".XML")
        For Each pair In {"業務名称=市道改良設計", "工事名称=市道改良設計", "契約番号=1234567890", "発注部署名=道路課", "受注者名=測量社", "請負者名=建設社",
                          "履行期間-着手=2026-04-01", "履行期間-完了=2027-03-31", "工期開始日=2026-04-01", "工期終了日=2027-03-31", "住所=川崎市",
                          "西側境界座標経度=1393000", "東側境界座標経度=1394000", "北側境界座標緯度=353000", "南側境界座標緯度=352000",
                          "主な業務の内容=1", "業務分野コード=0400000", "業務概要=設計", "事業種別=1", "発注年度=2026", "工事分野=道路", "工事業種=舗装工事", "工事内容=舗装"}
            ' DocumentElement(name) finds a direct child by tag. Names absent from this root's
            ' template are skipped, so one list serves both 業務管理 and 工事管理.
            Dim node As Xml.XmlNode = doc.DocumentElement(pair.Split("="c)(0))
            If node IsNot Nothing Then node.InnerText = pair.Split("="c)(1)
        Next
        ' The file is saved in Shift_JIS under a new work folder, with its DTD copied beside it.
        Dim path As String = IndexTests.NewWorkFolder() & "\" & root & ".xml"
        Using writer As New Xml.XmlTextWriter(path.Replace("\", "/"), Encoding.GetEncoding("Shift_JIS"))
            doc.Save(writer)
        End Using
        Dim folder As String = IO.Path.GetDirectoryName(path.Replace("\", "/"))
        File.Copy(My.Application.Info.DirectoryPath & "/" & root & "03.dtd", folder & "/" & root & "03.dtd")
        ' Direct mode on the new folder, with the version fixed to K2020-04.
        M_Path.RealIndexFilePath = path
        MODE_Index_D = root = "業務管理"
        MODE_Index_C = Not MODE_Index_D
        IS_MODE_COPY = False
        VersionStr = "K2020-04"
        ' Empty drawing and photo index files with a bare data root are written before
        ' ReadIndexXML.
        For Each target In {M_Path.GetDrawingXMLPath(), M_Path.GetPhotoXMLPath()}
            Directory.CreateDirectory(IO.Path.GetDirectoryName(target.Replace("\", "/")))
            File.WriteAllText(target.Replace("\", "/"), "<?xml version=""1.0"" encoding=""shift_jis""?><data></data>", Encoding.GetEncoding("Shift_JIS"))
        Next
        ReadIndexXML(path)
    End Sub

    <Fact>
    Public Sub TheCDLabelHoldsTheIndexAndTheTypedValues()
        OpenIndex("業務管理")
        OutputExcel_VirusSoft = "ウイルスバスター"
        OutputExcel_VirusDate = "2027/03/01"
        OutputExcel_PrintNumber = "1"
        OutputExcel_TotalNumber = "2"
        Dim text As String = Printed(AddressOf OutputExcel_CDLabel)
        ' The contract number is written with a leading apostrophe, as text.
        Assert.Contains("F17: '1234567890", text)
        ' Print number 1 and total 2 fill the sheet count.
        Assert.Contains("J19: 1　/　2 枚", text)
        Assert.Contains("C20: 　　　市道改良設計", text)
        ' The completion date 2027-03-31 appears as Reiwa 9 (2027 − 2018), padded to 09, with its
        ' month.
        Assert.Contains("F22: 令和09年3月", text)
        Assert.Contains("D32: 発注者：道路課", text)
        Assert.Contains("D34: 受注者：測量社", text)
        Assert.Contains("H37: ウイルスバスター", text)
        Assert.Contains("H38: 2027/03/01", text)
    End Sub

    <Fact>
    Public Sub TheDeliverySlipHoldsTheNameNumberAndVirusCheck()
        OpenIndex("工事管理")
        OutputExcel_VirusSoft = "ウイルスバスター"
        OutputExcel_VirusDate = "2027/03/01"
        Dim text As String = Printed(AddressOf OutputExcel_Nouhin)
        Assert.Contains("J18: 市道改良設計", text)
        Assert.Contains("Z18: 1234567890", text)
        Assert.Contains("J27: ウイルスバスター", text)
        Assert.Contains("J29: 2027/03/01", text)
    End Sub

    ''' <summary>Four photos selected and shown in the album view, whose output button is pressed.</summary>
    Private Shared Function AlbumOutput(ByVal button As Func(Of FrmPicAlbum, Button), Optional ByVal broken As String = "") As String
        OpenIndex("業務管理")
        Dim text As String = Nothing
        Using dialogs As New Dialogs(DialogResult.Yes)
            Dim frm As FrmPhotoPIC = PhotoTests.OpenPhotos(Path.GetDirectoryName(getRealIndexXmlPath().Replace("\", "/")))
            FolderTests.Drop(frm.DataGridView1, PhotoTests.Photos("a.jpg", "b.jpg", "c.jpg", "d.jpg"))
            frm.cmdSelectAll.PerformClick()
            dialogs.OnAppDialog = Sub(album)
                                      ' When broken is given, that photo file is overwritten with
                                      ' an empty file just before output, so inserting it fails.
                                      If broken <> "" Then File.WriteAllText(M_Path.GetFolderPath(SubFolder.PHOTO_PIC) & "\" & broken, "")
                                      text = Printed(Sub() button(CType(album, FrmPicAlbum)).PerformClick())
                                      album.Close()
                                  End Sub
            ' cmdShow opens the album; the handler prints, closes it, and the photo form is closed
            ' after.
            frm.cmdShow.PerformClick()
            frm.Close()
        End Using
        Return text
    End Function

    <Fact>
    Public Sub TheAlbumPutsThreePhotosAPageAfterTheCover()
        Dim text As String = AlbumOutput(Function(album) album.cmdPrint)
        Assert.Contains("D12: 1234567890", text)
        Assert.Contains("D15: 市道改良設計", text)
        ' 2026-04-01 to 2027-03-31 appears as Reiwa 8 (2026 − 2018) to Reiwa 9.
        Assert.Contains("D18: 令和08年4月1日～令和09年3月31日", text)
        Assert.Contains("D46: 測量社", text)
        Assert.Contains("LeftHeader: &14 市道改良設計", text)
        Assert.Contains("C3: a.jpg", text)
        Assert.Contains("C12: a", text)
        Assert.Contains("Merged: C6:C7", text)
        ' The first picture is placed at (20, 27) at 240 × 180, and a page break comes before row
        ' 48.
        Assert.Contains("at (20, 27) size 240 x 180", text)
        Assert.Contains("PageBreak before row 48", text)
        Assert.DoesNotContain("Sheet: インデックス", text)
    End Sub

    <Fact>
    Public Sub APictureThatFailsToInsertLeavesExcelShown()
        ' With 002b.jpg emptied, the output still holds the cover and the first photo.
        Dim text As String = AlbumOutput(Function(album) album.cmdPrint, broken:="002b.jpg")
        Assert.Contains("D15: 市道改良設計", text)
        Assert.Contains("C3: a.jpg", text)
    End Sub

    <Fact>
    Public Sub AnAlbumPageWithAPhotoMissingInCopyModeShowsTheRest()
        OpenIndex("業務管理")
        Dim tag As String = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim shown As New List(Of String)
        Using dialogs As New Dialogs()
            Dim frm As FrmPhotoPIC = PhotoTests.OpenPhotos(Path.GetDirectoryName(getRealIndexXmlPath().Replace("\", "/")))
            FolderTests.Drop(frm.DataGridView1, PhotoTests.Photos("a" & tag & ".jpg", "b" & tag & ".jpg", "c" & tag & ".jpg"))
            frm.cmdSelectAll.PerformClick()
            ' Photo 002 loses its file after being listed, and copy mode is set only while the
            ' album is shown.
            File.Delete(M_Path.GetFolderPath(SubFolder.PHOTO_PIC) & "\002b" & tag & ".jpg")
            IS_MODE_COPY = True
            dialogs.OnAppDialog = Sub(album)
                                      shown.Add(CType(album, FrmPicAlbum).Label1.Text)
                                      For Each box In {"PicMain1", "PicMain2", "PicMain3"}
                                          shown.Add(CStr(CType(album.Controls.Find(box, True)(0), PictureBox).Image IsNot Nothing))
                                      Next
                                      album.Close()
                                  End Sub
            frm.cmdShow.PerformClick()
            IS_MODE_COPY = False
            frm.Close()
        End Using
        ' All three photos fit on one page, and only the middle box, whose file is gone, has no
        ' image.
        Assert.Equal({"／1 ページ", "True", "False", "True"}, shown)
    End Sub

    <Fact>
    Public Sub TheIndexPutsThreePhotosARow()
        Dim text As String = AlbumOutput(Function(album) album.cmdPrintIndex)
        ' The first and third photos sit at x 20 and 320. The fourth wraps to x 20 on the next
        ' row, 121.5 lower at y 158.5.
        Assert.Contains("001a.jpg at (20, 37) size", text)
        Assert.Contains("003c.jpg at (320, 37) size", text)
        Assert.Contains("004d.jpg at (20, 158.5) size", text)
        Assert.Contains("x 100", text)
        Assert.Contains("C11: c", text)
        ' Names appear without their number: c in C11, and d in A20 on the second row.
        Assert.Contains("A20: d", text)
        Assert.DoesNotContain("Sheet: アルバム", text)
    End Sub
End Class
