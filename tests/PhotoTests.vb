Imports System.Text

''' <summary>
''' The photo screen and the numbering it rests on.
''' </summary>
Public Class PhotoTests
    ''' <summary>
    ''' The photo XML is written and read back as Shift_JIS, which matches the encoding named in the
    ''' prolog that OpenPhotos writes.
    ''' </summary>
    Private Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding("Shift_JIS")

    ''' <summary>The photo screen on a new delivery folder in direct mode, as FrmPhotoPIC's default instance.</summary>
    Friend Shared Function OpenPhotos(ByVal folder As String, Optional ByVal photoXml As String = "", Optional ByVal version As String = "K2020-04") As FrmPhotoPIC
        ' OpenPhotos works only through shared state that the form reads, so these assignments
        ' must come before the form is created.
        M_Path.RealIndexFilePath = folder & "\業務管理.xml"
        MODE_Index_D = True
        MODE_Index_C = False
        VersionStr = version
        IS_MODE_COPY = False
        Directory.CreateDirectory(folder & "/写真/写真ファイル")
        Directory.CreateDirectory(folder & "/写真/参考図ファイル")
        ' The given records are wrapped in a photodata root. With the default empty string, the
        ' screen starts on a delivery folder with no photos.
        File.WriteAllText(folder & "/写真/写真管理.xml", "<?xml version=""1.0"" encoding=""shift_jis""?><photodata>" & photoXml & "</photodata>", SJIS)
        ' The slot is emptied before Show so that the next access builds a form that loads this
        ' folder, not a form left over from an earlier test.
        IndexTests.AppForms.FrmPhotoPIC = Nothing
        IndexTests.AppForms.FrmPhotoPIC.Show()
        Return IndexTests.AppForms.FrmPhotoPIC
    End Function

    ''' <summary>Photos named as given, each a copy of the test JPEG (whose EXIF date is 2025-06-30) unless it is a PNG.</summary>
    Friend Shared Function Photos(ByVal ParamArray names() As String) As String()
        ' Eight hex characters of a new GUID give each call its own temp folder, so two calls can
        ' use the same file names without clashing.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "pic" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(folder)
        ' ToArray forces the lazy Select to run here, so every copy exists before the paths are
        ' returned. Every name gets the bytes of data/exif.jpg whatever its extension, so only the
        ' extension tells a .png name apart.
        Return Linq.Enumerable.ToArray(Linq.Enumerable.Select(names, Function(n)
                                                                          File.Copy("data/exif.jpg", Path.Combine(folder, n))
                                                                          Return Path.Combine(folder, n)
                                                                      End Function))
    End Function

    ''' <summary>A new work folder holding a copy of the test JPEG at each path given below it.</summary>
    Private Shared Function FolderWith(ByVal ParamArray pictures() As String) As String
        Dim folder As String = IndexTests.NewWorkFolder()
        For Each picture In pictures
            ' Each picture path may be nested, for example 写真/写真ファイル/001代表.jpg, so its parent
            ' folders are created before the copy.
            Directory.CreateDirectory(Path.GetDirectoryName(folder & "/" & picture))
            File.Copy("data/exif.jpg", folder & "/" & picture)
        Next
        Return folder
    End Function

    ''' <summary>One 写真情報 as the program writes it, with a reference drawing when one is named.</summary>
    Private Shared Function Record(ByVal fileName As String, Optional ByVal drawing As String = "") As String
        ' The 日本語名 is the file name minus its first three characters, for example 001欠落.jpg gives
        ' 欠落.jpg. The name must therefore have at least three characters: "xxx" gives an empty
        ' name. Every record has the title 欠落, the date 2025-06-30 and 代表写真 0.
        Return "<写真情報><写真ファイル情報><写真ファイル名>" & fileName & "</写真ファイル名><写真ファイル日本語名>" & fileName.Substring(3) &
               "</写真ファイル日本語名></写真ファイル情報><撮影工種区分><写真-大分類>工事</写真-大分類><写真区分/><工種/><種別/><細別/><写真タイトル>欠落</写真タイトル>" &
               "</撮影工種区分>" & If(drawing = "", "", "<付加情報><参考図ファイル名>" & drawing & "</参考図ファイル名><参考図ファイル日本語名>" & drawing &
               "</参考図ファイル日本語名><参考図タイトル>図</参考図タイトル></付加情報>") & "<撮影情報><撮影箇所/><撮影年月日>2025-06-30</撮影年月日></撮影情報><代表写真>0</代表写真></写真情報>"
    End Function

    ''' <summary>
    ''' Column reads one column of the shared dTable_Photo in ascending Num order, as strings.
    ''' Assertions then compare table order, not grid order.
    ''' </summary>
    Private Shared Function Column(ByVal name As String) As String()
        Return Linq.Enumerable.ToArray(Linq.Enumerable.Select(Linq.Enumerable.Cast(Of DataRow)(dTable_Photo.Select(Nothing, "Num ASC")), Function(r) CStr(r(name))))
    End Function

    Friend Shared Function FilesIn(ByVal folder As String) As String()
        ' Only bare file names are kept, sorted ordinally, so the expected arrays compare the same
        ' under any culture.
        Return Linq.Enumerable.ToArray(Linq.Enumerable.OrderBy(Linq.Enumerable.Select(Directory.GetFiles(folder), Function(f) Path.GetFileName(f)), Function(n) n, StringComparer.Ordinal))
    End Function

    <Fact>
    Public Sub PhotosAreAddedDeletedWithRenumberingAndSaved()
        Dim folder As String = IndexTests.NewWorkFolder()
        ' The tag keeps the names unique between runs, because the trash folder checked below is
        ' per application rather than per test.
        Dim tag As String = Guid.NewGuid().ToString("N").Substring(0, 6)
        ' The queued answers are used one per message box in order: the two warnings, then the
        ' delete confirmation.
        Using dialogs As New Dialogs(DialogResult.OK, DialogResult.OK, DialogResult.Yes)
            Dim frm As FrmPhotoPIC = OpenPhotos(folder)
            Dim added = Photos("全景" & tag & ".jpg", "近景" & tag & ".JPG", "図" & tag & ".png")
            FolderTests.Drop(frm.DataGridView1, added)
            ' Dropping the first photo a second time produces the duplicate-name message instead
            ' of a third row.
            FolderTests.Drop(frm.DataGridView1, added(0))
            ' The PNG name is refused by its extension, so only two rows exist. The numbers 001
            ' and 002 follow drop order.
            Assert.Equal({"001全景" & tag & ".jpg", "002近景" & tag & ".JPG"}, Column("FileNameE"))
            ' The dates come from the EXIF date of the copied JPEG, not from the file times.
            Assert.Equal({"2025-06-30", "2025-06-30"}, Column("Date"))

            frm.DataGridView1.CurrentCell = frm.DataGridView1.Item(0, 0)
            ' Ticking the column-0 check box of the first row marks that row for cmdDel.
            frm.DataGridView1.Item(0, 0).Value = True
            frm.cmdDel.PerformClick()
            frm.MakeXML_D_Photo_Save()
            frm.Close()
            Assert.Equal({"ファイル名称(拡張子)が正しくありません。(図" & tag & ".png)", "同名ファイルがすでに存在します。(全景" & tag & ".jpg)", "選択された写真を削除しますか？"}, dialogs.Messages)
        End Using

        ' After the delete, the remaining 近景 file is renumbered on disk from 002 to 001.
        Assert.Equal({"001近景" & tag & ".JPG"}, FilesIn(folder & "/写真/写真ファイル"))
        ' The deleted file goes to the trash under the name it had before the delete.
        Assert.True(File.Exists(M_Path.GetAppTrashFolderPath() & "\001全景" & tag & ".jpg"))
        Dim xml As String = File.ReadAllText(folder & "/写真/写真管理.xml", SJIS)
        Assert.Contains("<写真ファイル名>001近景" & tag & ".JPG</写真ファイル名>", xml)
        Assert.Contains("<撮影年月日>2025-06-30</撮影年月日>", xml)
        ' No trace of the deleted photo may remain in the saved XML.
        Assert.DoesNotContain("全景", xml)
    End Sub

    ''' <summary>項目毎の並べ替え from the photo screen, or from inside 写真並べ替え, which is then closed.</summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub SortingByAnItemRenumbersTheFilesAndTheGridFollows(ByVal insideDragSort As Boolean)
        Dim folder As String = IndexTests.NewWorkFolder()
        Dim shown As String() = Nothing
        Using dialogs As New Dialogs()
            Dim frm As FrmPhotoPIC = OpenPhotos(folder)
            FolderTests.Drop(frm.DataGridView1, Photos("c.jpg", "a.jpg", "b.jpg"))
            ' One handler serves both dialogs. The drag-sort screen opens the sort-order dialog
            ' through its own button and is then closed. The sort-order dialog, whether opened
            ' from there or from the photo screen, picks the key and confirms.
            dialogs.OnAppDialog = Sub(dialog)
                                      If TypeOf dialog Is FrmPhotoPicSort Then
                                          CType(dialog, FrmPhotoPicSort).cmdSortOrder.PerformClick()
                                          CType(dialog, FrmPhotoPicSort).cmdClose.PerformClick()
                                          Return
                                      End If
                                      With CType(dialog, FrmPhotoPicSortOrder)
                                          ' Sorting by title orders the rows a, b, c, because the
                                          ' titles here come from the file stems (the album test
                                          ' shows titles a and b).
                                          .cboKey1.SelectedItem = "写真タイトル"
                                          .cmdOK.PerformClick()
                                      End With
                                  End Sub
            If insideDragSort Then frm.cmdSort.PerformClick() Else frm.cmdSortOrder.PerformClick()
            ' Grid column 3 holds the numbered file name, so this reads what the screen shows
            ' after the sort.
            shown = Linq.Enumerable.ToArray(Linq.Enumerable.Select(Linq.Enumerable.Cast(Of DataGridViewRow)(frm.DataGridView1.Rows), Function(r) CStr(r.Cells(3).Value)))
            frm.Close()
        End Using
        ' The grid, the table and the files on disk must all agree on the renumbered order,
        ' whichever route started the sort.
        Assert.Equal({"001a.jpg", "002b.jpg", "003c.jpg"}, shown)
        Assert.Equal({"001a.jpg", "002b.jpg", "003c.jpg"}, Column("FileNameE"))
        Assert.Equal({"001a.jpg", "002b.jpg", "003c.jpg"}, FilesIn(folder & "/写真/写真ファイル"))
    End Sub

    <Fact>
    Public Sub ARowDraggedBelowTheLastRowGoesToTheEnd()
        Dim folder As String = IndexTests.NewWorkFolder()
        Dim order As New List(Of String)
        Using dialogs As New Dialogs()
            Dim frm As FrmPhotoPIC = OpenPhotos(folder)
            FolderTests.Drop(frm.DataGridView1, Photos("a.jpg", "b.jpg", "c.jpg"))
            dialogs.OnAppDialog = Sub(dialog)
                                      With CType(dialog, FrmPhotoPicSort).DataGridView1
                                          ' The protected Control.On* handlers cannot be called
                                          ' from outside, so they are invoked by reflection on the
                                          ' grid found by name. Reflection wraps any throw in
                                          ' TargetInvocationException.
                                          Dim raise = Sub(handler As String, args As EventArgs) GetType(Control).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dialog.Controls.Find("DataGridView1", True)(0), {args})
                                          .ClearSelection()
                                          .Rows(0).Selected = True
                                          ' A left-button press 2 pixels inside row 0's displayed
                                          ' rectangle starts the drag from that row.
                                          raise("OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, .GetRowDisplayRectangle(0, True).Y + 2, 0))
                                          ' The drop point is 5 pixels above the grid's bottom
                                          ' edge, below the last row. It is converted to screen
                                          ' coordinates because DragEventArgs carries screen
                                          ' coordinates.
                                          Dim below As Drawing.Point = .PointToScreen(New Drawing.Point(10, .Height - 5))
                                          Dim drag As New DragEventArgs(New DataObject(.Rows(0)), 0, below.X, below.Y, DragDropEffects.Move, DragDropEffects.Move)
                                          Try
                                              raise("OnDragOver", drag)
                                              raise("OnDragDrop", drag)
                                          Catch ex As Reflection.TargetInvocationException
                                              ' An exception from a handler is recorded by its
                                              ' type name, so a throw shows up in the list and
                                              ' fails the equality check below.
                                              order.Add(ex.InnerException.GetType().Name)
                                          End Try
                                          ' The order is read from the dialog's bound DataTable,
                                          ' which shows where the dropped row landed.
                                          For Each row As DataRow In CType(.DataSource, DataTable).Rows
                                              order.Add(CStr(row("FileNameE")))
                                          Next
                                      End With
                                      CType(dialog, FrmPhotoPicSort).cmdClose.PerformClick()
                                  End Sub
            frm.cmdSort.PerformClick()
            frm.Close()
        End Using
        ' Row a moves to the end while keeping its name 001a.jpg. The names are not renumbered
        ' within the dialog at this point.
        Assert.Equal({"002b.jpg", "003c.jpg", "001a.jpg"}, order)
    End Sub

    <Fact>
    Public Sub SwitchingOnSortingSavesThePhotosIntoTheDeliveryFolder()
        ' WriteIndex returns the index file path. Its directory, with forward slashes, becomes the
        ' delivery folder, which already holds one photo with a matching record.
        Dim folder As String = Path.GetDirectoryName(IndexTests.WriteIndex("業務管理", "市道改良設計", "K2020-04").Replace("\", "/"))
        Directory.CreateDirectory(folder & "/写真/写真ファイル")
        File.Copy("data/exif.jpg", folder & "/写真/写真ファイル/001既存.jpg")
        File.WriteAllText(folder & "/写真/写真管理.xml", "<?xml version=""1.0"" encoding=""shift_jis""?><photodata>" & Record("001既存.jpg") & "</photodata>", SJIS)
        ' The main window is opened from the recent list with one OK answer queued. The callback
        ' opens the photo screen, drops two photos, then switches the photo mode, which must save
        ' them.
        IndexTests.OpenFromRecentList(New Dialogs(DialogResult.OK) With {.OnMainWindow = Sub()
                                                                                            ChildL1.cmdPhotoXML.PerformClick()
                                                                                            FolderTests.Drop(IndexTests.AppForms.FrmPhotoPIC.DataGridView1, Photos("a.jpg", "b.jpg"))
                                                                                            ChildL1.cmdPhotoMODE.PerformClick()
                                                                                        End Sub})
        ' IS_MODE_PHOTO_VIEW is shared between tests, so it is set here, after the window run, to
        ' leave it True for later tests.
        IS_MODE_PHOTO_VIEW = True
        ' The new photos are numbered after the existing one, as 002 and 003, and written into the
        ' delivery folder.
        Assert.Equal({"001既存.jpg", "002a.jpg", "003b.jpg"}, FilesIn(folder & "/写真/写真ファイル"))
        Dim xml As String = File.ReadAllText(folder & "/写真/写真管理.xml", SJIS)
        Assert.Contains("<写真ファイル名>001既存.jpg</写真ファイル名>", xml)
        Assert.Contains("<写真ファイル名>003b.jpg</写真ファイル名>", xml)
    End Sub

    <Fact>
    Public Sub RepresentativeTicksAreDrawnAndSaved()
        Dim folder As String = FolderWith("写真/写真ファイル/001代表.jpg", "写真/写真ファイル/002他.jpg")
        Dim cells As New List(Of String)
        Using dialogs As New Dialogs()
            ' Only the first record is marked representative, so exactly one check box should show
            ' a tick.
            Dim frm As FrmPhotoPIC = OpenPhotos(folder, Record("001代表.jpg").Replace("<代表写真>0", "<代表写真>1") & Record("002他.jpg"))
            ' The form is widened so that column 14 is on screen. GetCellDisplayRectangle gives an
            ' empty rectangle for a cell that is not displayed.
            frm.Width = 1300
            With frm.DataGridView1
                .CurrentCell = .Item(4, 0)
                Using whole As New Drawing.Bitmap(.Width, .Height)
                    ' The whole grid is drawn once, and each check box is sampled from that one
                    ' bitmap.
                    .DrawToBitmap(whole, New Drawing.Rectangle(0, 0, .Width, .Height))
                    For row = 0 To 1
                        ' The middle of the check box, where a tick is drawn.
                        Dim box As Drawing.Rectangle = .GetCellDisplayRectangle(14, row, True)
                        ' Thirty-six pixels form a 6 by 6 block centred on the box: i Mod 6 is the
                        ' x step and i \ 6 is the y step, both shifted by -3. For example, i = 7
                        ' samples the pixel at (centre-2, centre-2).
                        cells.Add(String.Join(",", Linq.Enumerable.Select(Linq.Enumerable.Range(0, 36),
                                                                        Function(i) whole.GetPixel(box.X + box.Width \ 2 - 3 + i Mod 6, box.Y + box.Height \ 2 - 3 + i \ 6).ToArgb())))
                    Next
                End Using
            End With
            frm.MakeXML_D_Photo_Save()
            frm.Close()
        End Using
        ' The ticked cell and the unticked cell must render differently.
        Assert.NotEqual(cells(0), cells(1))
        Dim xml As String = File.ReadAllText(folder & "/写真/写真管理.xml", SJIS)
        ' (?s) lets .* run across line breaks, so the pattern checks both the record order and
        ' each 代表写真 value.
        Assert.Matches("(?s)001代表\.jpg<.*<代表写真>1</代表写真>.*002他\.jpg<.*<代表写真>0</代表写真>", xml)
    End Sub

    <Fact>
    Public Sub AFileWithoutARowAndARowWithoutAFileAreReported()
        ' The disk holds 002余分 while the XML lists only 001欠落, so each side has an entry the other
        ' lacks.
        Dim folder As String = FolderWith("写真/写真ファイル/002余分.jpg")
        Dim errors As New List(Of String)
        Using dialogs As New Dialogs() With {.OnAppDialog = Sub(err)
                                                                 For Each row As DataRow In CType(err, FrmPhotoPicErr).MyTableErr.Rows
                                                                     ' Each error row is recorded as Serial:FileNameJ.
                                                                     errors.Add(row("Serial") & ":" & row("FileNameJ"))
                                                                 Next
                                                                 err.Close()
                                                             End Sub}
            ' Opening the screen is enough to bring up the error list. The handler closes it and
            ' the form is then closed.
            OpenPhotos(folder, Record("001欠落.jpg")).Close()
        End Using
        ' The file without a record has no serial, and the record without a file has serial 001
        ' and no name.
        Assert.Equal({":002余分.jpg", "001:"}, errors)
    End Sub

    <Theory>
    <InlineData("写真/写真管理.xml", "写真/写真ファイル", "001p1.jpg", "002p1.jpg")>
    <InlineData("PHOTO.XML", "PIC", "P0000001.JPG", "002P0000001.JPG")>
    Public Sub PhotosAreImportedFromAnotherPhotoXml(ByVal xmlName As String, ByVal picFolder As String, ByVal source As String, ByVal imported As String)
        Dim folder As String = IndexTests.NewWorkFolder()
        Dim other As String = FolderWith(picFolder & "/" & source)
        Directory.CreateDirectory(Path.GetDirectoryName(other & "/" & xmlName))
        ' The source record holds only a file name, a major category and a title.
        File.WriteAllText(other & "/" & xmlName, "<?xml version=""1.0"" encoding=""shift_jis""?><photodata><写真情報><写真ファイル情報><写真ファイル名>" & source &
            "</写真ファイル名></写真ファイル情報><撮影工種区分><写真-大分類>工事</写真-大分類><写真タイトル>一</写真タイトル></撮影工種区分></写真情報></photodata>", SJIS)
        ' After the list is loaded, a pick of a file of another name is refused and leaves it as it was, and 実行 loads it again.
        File.WriteAllText(other & "/other.xml", "")
        ' The queued answers are the file pick for the first cmdOpen, the pick for the second
        ' cmdOpen, and then OK.
        Using dialogs As New Dialogs(other & "/" & xmlName, other & "/other.xml", DialogResult.OK)
            Dim frm As FrmPhotoPIC = OpenPhotos(folder)
            FolderTests.Drop(frm.DataGridView1, Photos("既存.jpg"))
            dialogs.OnAppDialog = Sub(import)
                                      With CType(import, FrmPhotoPicImport)
                                          .cmdOpen.PerformClick()
                                          .cmdLoad.PerformClick()
                                          .cmdOpen.PerformClick()
                                          .cmdLoad.PerformClick()
                                          .cmdImport.PerformClick()
                                      End With
                                  End Sub
            frm.cmdImportPic.PerformClick()
            frm.Close()
            Assert.Contains("写真を取り込みました。", dialogs.Messages)
        End Using
        ' The imported photo follows the photo already on screen, in both the table and the
        ' folder.
        Assert.Equal({"001既存.jpg", imported}, Column("FileNameE"))
        Assert.Equal({"001既存.jpg", imported}, FilesIn(folder & "/写真/写真ファイル"))
    End Sub

    <Fact>
    Public Sub AnImportWithAReferenceDrawingOfARegisteredNameStops()
        ' The target already registers 位置図.jpg as a reference drawing, and the import source names
        ' the same drawing.
        Dim folder As String = FolderWith("写真/写真ファイル/001現場.jpg", "写真/参考図ファイル/位置図.jpg")
        Dim other As String = FolderWith("写真/参考図ファイル/位置図.jpg")
        File.WriteAllText(other & "/写真/写真管理.xml", "<?xml version=""1.0"" encoding=""shift_jis""?><photodata>" & Record("001別.jpg", "位置図.jpg") & "</photodata>", SJIS)
        Using dialogs As New Dialogs(other & "/写真/写真管理.xml")
            Dim frm As FrmPhotoPIC = OpenPhotos(folder, Record("001現場.jpg", "位置図.jpg"))
            dialogs.OnAppDialog = Sub(import)
                                      With CType(import, FrmPhotoPicImport)
                                          .cmdOpen.PerformClick()
                                          .cmdLoad.PerformClick()
                                          .cmdImport.PerformClick()
                                          .Close()
                                      End With
                                  End Sub
            frm.cmdImportPic.PerformClick()
            frm.Close()
            ' The import stops on the duplicate drawing name with this message.
            Assert.Contains("参考図ファイル名に重複があるため、処理を中止します(位置図.jpg）。", dialogs.Messages)
        End Using
        ' The stopped import adds no row.
        Assert.Equal({"001現場.jpg"}, Column("FileNameE"))
    End Sub

    <Fact>
    Public Sub TheAlbumShowsTheSelectedPhotos()
        Dim folder As String = IndexTests.NewWorkFolder()
        Dim shown As New List(Of String)
        Using dialogs As New Dialogs()
            Dim frm As FrmPhotoPIC = OpenPhotos(folder)
            FolderTests.Drop(frm.DataGridView1, Photos("a.jpg", "b.jpg", "c.jpg"))
            ' All rows are selected, then row 1 (b) is unticked, leaving a and c for the album.
            frm.cmdSelectAll.PerformClick()
            frm.DataGridView1.Item(0, 1).Value = False
            dialogs.OnAppDialog = Sub(album)
                                      With CType(album, FrmPicAlbum)
                                          ' The dialog is kept in a local so the lambda can search
                                          ' its controls by name.
                                          Dim pictures = album
                                          ' Only two photos are selected, so the first two picture
                                          ' boxes hold images and the third is empty.
                                          shown.Add(String.Join(" ", Linq.Enumerable.Select({"PicMain1", "PicMain2", "PicMain3"},
                                                    Function(n) CType(pictures.Controls.Find(n, True)(0), PictureBox).Image IsNot Nothing)))
                                          shown.Add(CStr(.DataGridView1.Item(1, 0).Value) & " " & CStr(.DataGridView2.Item(1, 0).Value))
                                          ' Row 7 of DataGridView2 edits the title of the second
                                          ' album photo. CmdInf2 writes it back, so c's ShaTitle
                                          ' becomes 新タイトル.
                                          .DataGridView2.Item(1, 7).Value = "新タイトル"
                                          .CmdInf2.PerformClick()
                                          .Close()
                                      End With
                                  End Sub
            frm.cmdShow.PerformClick()
            frm.Close()
        End Using
        Assert.Equal({"True True False", "001a.jpg 003c.jpg"}, shown)
        Assert.Equal({"a", "b", "新タイトル"}, Column("ShaTitle"))
    End Sub

    <Theory>
    <InlineData("K2020-04", 13, True)>
    <InlineData("K2010-04", 12, False)>
    Public Sub TheDateColumnFollowsTheVersionLayout(ByVal version As String, ByVal dateColumn As Integer, ByVal hasPlace As Boolean)
        Dim folder As String = IndexTests.NewWorkFolder()
        Using dialogs As New Dialogs()
            Dim frm As FrmPhotoPIC = OpenPhotos(folder, version:=version)
            FolderTests.Drop(frm.DataGridView1, Photos("a.jpg"))
            frm.DataGridView1.CurrentCell = frm.DataGridView1.Item(dateColumn, 0)
            frm.DataGridView1.BeginEdit(True)
            ' The eleven-character value exceeds the ten-character limit. Moving the current cell
            ' validates it and brings up the length message, after which the edit is cancelled.
            frm.DataGridView1.EditingControl.Text = "2025-06-300"
            frm.DataGridView1.CurrentCell = frm.DataGridView1.Item(4, 0)
            frm.DataGridView1.CancelEdit()
            frm.MakeXML_D_Photo_Save()
            frm.Close()
            Assert.Equal({"文字数が制限を超えています(10文字以内)。"}, dialogs.Messages)
        End Using
        ' The saved XML has 撮影箇所 only for the layout that has that item.
        Assert.Equal(hasPlace, File.ReadAllText(folder & "/写真/写真管理.xml", SJIS).Contains("<撮影箇所"))
    End Sub

    <Fact>
    Public Sub MissingPhotosAreRelinkedOneAfterAnotherInTheSortedErrorListAndSaved()
        Dim folder As String = IndexTests.NewWorkFolder()
        Dim replacements As String() = Photos("差替.jpg", "差替2.jpg")
        ' The queued answers are the first replacement file, then OK, then the second replacement
        ' file.
        Using dialogs As New Dialogs(replacements(0), DialogResult.OK, replacements(1))
            dialogs.OnAppDialog = Sub(err)
                                      With CType(err, FrmPhotoPicErr)
                                          ' The error list is sorted descending on column 1, so
                                          ' its top row is 002欠落.
                                          .DataGridView1.Sort(.DataGridView1.Columns(1), ComponentModel.ListSortDirection.Descending)
                                          ' The first click on row 0 links 差替.jpg to record 002.
                                          ' The second click on row 0 links 差替2.jpg to 001, which
                                          ' shows that the relinked row leaves the sorted list.
                                          FolderTests.ClickCell(.DataGridView1, 3, 0)
                                          FolderTests.ClickCell(.DataGridView1, 3, 0)
                                          .cmdEnd.PerformClick()
                                      End With
                                  End Sub
            OpenPhotos(folder, Record("001欠落.jpg") & Record("002欠落.jpg")).Close()
            Assert.Equal(2, Linq.Enumerable.Count(dialogs.Messages, Function(m) m = "選択したファイルを登録しました。"))
        End Using
        ' Each replacement takes the number of the record it was linked to.
        Assert.Equal({"001差替2.jpg", "002差替.jpg"}, FilesIn(folder & "/写真/写真ファイル"))
        Assert.Contains("<写真ファイル名>001差替2.jpg</写真ファイル名>", File.ReadAllText(folder & "/写真/写真管理.xml", SJIS))
    End Sub

    <Fact>
    Public Sub ARecordWithoutMajorCategoryAndAQuotedNameKeepTheirItems()
        ' The first name contains a ’ character, and the second record has no 写真-大分類.
        Dim folder As String = FolderWith("写真/写真ファイル/001a’b.jpg", "写真/写真ファイル/002c.jpg", "写真/参考図ファイル/図.jpg")
        Using dialogs As New Dialogs()
            Dim frm As FrmPhotoPIC = OpenPhotos(folder, Record("001a’b.jpg", "図.jpg") & Record("002c.jpg").Replace("<写真-大分類>工事</写真-大分類>", ""))
            ' The record without a major category is given 工事.
            Assert.Equal({"工事", "工事"}, Column("Daibunrui"))
            ' The screen must be usable after loading these records.
            Assert.True(frm.Enabled)
            frm.MakeXML_D_Photo_Save()
            frm.Close()
        End Using
        ' The quoted-name record keeps its reference drawing when saved.
        Assert.Contains("<参考図ファイル名>図.jpg</参考図ファイル名>", File.ReadAllText(folder & "/写真/写真管理.xml", SJIS))
    End Sub

    <Fact>
    Public Sub DeleteAndPasteLeaveTheFileNameAndTheRepresentativeColumn()
        Dim folder As String = IndexTests.NewWorkFolder()
        Using dialogs As New Dialogs()
            Dim frm As FrmPhotoPIC = OpenPhotos(folder)
            FolderTests.Drop(frm.DataGridView1, Photos("a.jpg"))
            ' OnKeyDown is protected, so keys are sent to the grid by reflection.
            Dim keyDown = Sub(key As Keys) GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                               Invoke(frm.DataGridView1, {New KeyEventArgs(key)})
            With frm.DataGridView1
                .CurrentCell = .Item(4, 0)
                ' Column 3 is selected while the current cell is column 4, so Delete acts on the
                ' selected file-name cell.
                .Item(3, 0).Selected = True
                keyDown(Keys.Delete)
                .ClearSelection()
                .CurrentCell = .Item(12, 0)
                ' Three tab-separated values are pasted from column 12. The first two land in
                ' columns 12 and 13, and the third, which would reach column 14, is not applied.
                Clipboard.SetText("橋" & vbTab & "2025-07-01" & vbTab & "x")
                keyDown(Keys.Control Or Keys.V)
                ' The file name survives the Delete, and the representative column stays empty
                ' despite the pasted x.
                Assert.Equal({"001a.jpg", "橋", "2025-07-01", ""}, {CStr(.Item(3, 0).Value), CStr(.Item(12, 0).Value), CStr(.Item(13, 0).Value), .Item(14, 0).Value.ToString()})
            End With
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DeletingBesideARecordWithoutAFileNameRenumbersTheRest()
        Dim tag As String = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim folder As String = FolderWith("写真/写真ファイル/001" & tag & ".jpg", "写真/写真ファイル/003c.jpg")
        Using dialogs As New Dialogs(DialogResult.Yes) With {.OnAppDialog = Sub(err) err.Close()}
            ' The middle record's file name is emptied. Substring(3) of "xxx" already gives an
            ' empty 日本語名.
            Dim frm As FrmPhotoPIC = OpenPhotos(folder, Record("001" & tag & ".jpg") & Record("xxx").Replace(">xxx<", "><") & Record("003c.jpg"))
            frm.DataGridView1.CurrentCell = frm.DataGridView1.Item(0, 0)
            ' The first row is ticked, so the delete removes 001 and the rest must be renumbered
            ' around the record that has no name.
            frm.DataGridView1.Item(0, 0).Value = True
            frm.cmdDel.PerformClick()
            ' The screen must be enabled again after the delete.
            Assert.True(frm.Enabled)
            frm.Close()
        End Using
        ' After the delete, 003c.jpg is renumbered to 002c.jpg.
        Assert.Equal({"002c.jpg"}, FilesIn(folder & "/写真/写真ファイル"))
    End Sub

    <Fact>
    Public Sub AFailingRenumberingIsReportedAndGivesTheScreenBack()
        ' This table has only FileNameE and no Num column, unlike the one in NumbersPast999.
        Dim table As New DataTable()
        table.Columns.Add("FileNameE")
        table.Rows.Add("001a.jpg")
        Using dialogs As New Dialogs(), frm As New Form()
            RenameFileName_Photo(frm, table)
            ' After the renumbering, the form is enabled again and exactly one message was shown.
            Assert.True(frm.Enabled)
            Assert.Single(dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AnImportWhoseCopyFailsIsReportedAndNotTakenAsDone()
        Dim folder As String = IndexTests.NewWorkFolder()
        Dim other As String = FolderWith("写真/写真ファイル/001p1.jpg")
        File.WriteAllText(other & "/写真/写真管理.xml", "<?xml version=""1.0"" encoding=""shift_jis""?><photodata>" & Record("001p1.jpg") & "</photodata>", SJIS)
        Using dialogs As New Dialogs(other & "/写真/写真管理.xml")
            Dim frm As FrmPhotoPIC = OpenPhotos(folder)
            ' chattr +i makes the photo folder immutable, so copying the import into it fails. The
            ' flag is lifted before Close so the folder can be written and removed afterwards.
            Diagnostics.Process.Start("chattr", "+i " & folder & "/写真/写真ファイル").WaitForExit()
            dialogs.OnAppDialog = Sub(import)
                                      With CType(import, FrmPhotoPicImport)
                                          .cmdOpen.PerformClick()
                                          .cmdLoad.PerformClick()
                                          .cmdImport.PerformClick()
                                          ' The import dialog is usable again after the failed
                                          ' copy.
                                          Assert.True(.Enabled)
                                          .Close()
                                      End With
                                  End Sub
            frm.cmdImportPic.PerformClick()
            Diagnostics.Process.Start("chattr", "-i " & folder & "/写真/写真ファイル").WaitForExit()
            frm.Close()
            Assert.DoesNotContain("写真を取り込みました。", dialogs.Messages)
            ' The failure is reported with a message that ends with the note about the Log folder.
            Assert.Contains(dialogs.Messages, Function(m) m.EndsWith("エラーの詳細はLogフォルダに保存されました。"))
        End Using
    End Sub

    <Fact>
    Public Sub NumbersPast999TakeALetterPrefix()
        Dim table As New DataTable()
        table.Columns.Add("FileNameE")
        table.Columns.Add("Num", GetType(Integer))
        ' There are 1001 rows, so numbering passes 999 by two. Each name starts with three
        ' characters that the renumbering replaces.
        For i = 1 To 1001
            table.Rows.Add("xxx" & i & ".jpg", 0)
        Next
        Using frm As New Form()
            RenameFileName_Photo(frm, table)
        End Using
        ' Number 999 gives 999 + 999.jpg. Number 1000 gives A00 + 1000.jpg. Number 1001 gives A01
        ' + 1001.jpg. Past 999, the three-character prefix becomes a letter followed by two
        ' digits.
        Assert.Equal({"999999.jpg", "A001000.jpg", "A011001.jpg"}, {table.Rows(998)("FileNameE"), table.Rows(999)("FileNameE"), table.Rows(1000)("FileNameE")})
        ' Num takes the plain count, 1001, and not the prefix.
        Assert.Equal(1001, table.Rows(1000)("Num"))
    End Sub
End Class
