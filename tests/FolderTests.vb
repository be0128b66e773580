Imports System.Drawing

''' <summary>
''' The main window's navigation and the folder screens, with the file checks they rest on.
''' </summary>
Public Class FolderTests
    ''' <summary>
    ''' The colour expected at pixel (5, 5) of a menu button's image while that button's screen is
    ''' the one shown.
    ''' </summary>
    Private Shared ReadOnly OnColor As Color = Color.FromArgb(240, 192, 96)

    ''' <summary>
    ''' Calls the protected OnDragDrop by reflection with a FileDrop of the given paths, Copy being
    ''' both allowed and chosen, as if the paths were dropped on the grid.
    ''' </summary>
    Friend Shared Sub Drop(ByVal grid As DataGridView, ByVal ParamArray paths() As String)
        Dim data As New DataObject(DataFormats.FileDrop, paths)
        GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(grid, {New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)})
    End Sub

    ''' <summary>
    ''' Raises CellContentClick by reflection. In these tests, column 0 opens the file and column 1
    ''' deletes the row.
    ''' </summary>
    Friend Shared Sub ClickCell(ByVal grid As DataGridView, ByVal column As Integer, ByVal row As Integer)
        GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(grid, {New DataGridViewCellEventArgs(column, row)})
    End Sub

    ''' <summary>
    ''' On the report and other-files grids, column 2 holds the file or folder name.
    ''' </summary>
    Private Shared Function Names(ByVal grid As DataGridView) As String()
        Return Linq.Enumerable.ToArray(Linq.Enumerable.Select(Linq.Enumerable.Cast(Of DataGridViewRow)(grid.Rows), Function(r) CStr(r.Cells(2).Value)))
    End Function

    ''' <summary>A delivery folder opened in direct mode, without the main window.</summary>
    Private Shared Function OpenDirect(ByVal root As String) As String
        ' NewWorkFolder turns copy mode on, so the flags are set after it. The root 業務管理 picks
        ' 業務管理 mode and any other root picks 工事管理 mode. Copy mode is cleared so screens work
        ' directly in the folder.
        Dim folder As String = IndexTests.NewWorkFolder()
        M_Path.RealIndexFilePath = folder & "\" & root & ".xml"
        MODE_Index_D = root = "業務管理"
        MODE_Index_C = Not MODE_Index_D
        IS_MODE_COPY = False
        Return folder
    End Function

    ''' <summary>Files of the given names, each holding its name, in a new folder outside the delivery folder.</summary>
    Friend Shared Function Sources(ByVal ParamArray names() As String) As String()
        ' Each call makes its own folder, so names may repeat across calls. Files are written in
        ' the order given, and their paths come back in that order.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "src" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(folder)
        Return Linq.Enumerable.ToArray(Linq.Enumerable.Select(names, Function(n)
                                                                          File.WriteAllText(Path.Combine(folder, n), n)
                                                                          Return Path.Combine(folder, n)
                                                                      End Function))
    End Function

    <Fact>
    Public Sub EveryButtonShowsItsScreen()
        Dim index As String = IndexTests.WriteIndex("業務管理", "市道改良設計", "K2020-04")
        ' The index path keeps the program's backslash. It is turned into slashes to find its
        ' folder, and the photo folder is made there.
        Directory.CreateDirectory(Path.GetDirectoryName(index.Replace("\", "/")) & "/写真/写真ファイル")
        Dim seen As New List(Of String)
        Dim dialogs As New Dialogs(DialogResult.OK)
        dialogs.OnMainWindow =
            Sub()
                ' Nine buttons, each paired with the form it should put in the right pane. The
                ' form must be the one shown and visible, and the button image must carry OnColor;
                ' otherwise the entry is marked wrong.
                For Each pair In New Object()() {
                        New Object() {ChildL1.cmdReport, ChildR_D02}, New Object() {ChildL1.cmdReport_Ori, ChildR_D03},
                        New Object() {ChildL1.cmdDrawingXML, ChildR_D05}, New Object() {ChildL1.cmdPhotoXML, ChildR_D07},
                        New Object() {ChildL1.cmdBED, ChildR_D09}, New Object() {ChildL1.cmdBRG, ChildR_D10},
                        New Object() {ChildL1.cmdSTB, ChildR_D13}, New Object() {ChildL1.cmdOTHRS, ChildR_D11},
                        New Object() {ChildL1.cmdIndexXML, ChildR_D01}}
                    Dim button As Button = pair(0)
                    button.PerformClick()
                    seen.Add(ChildR.GetType().Name & If(ChildR Is pair(1) AndAlso ChildR.Visible AndAlso CType(button.Image, Bitmap).GetPixel(5, 5) = OnColor, "", " wrong"))
                Next
                ' After the nine screens, the photo mode button is pressed. The expected list
                ' shows the photo form in sort mode.
                ChildL1.cmdPhotoMODE.PerformClick()
                seen.Add(ChildR.GetType().Name & If(IS_MODE_PHOTO_VIEW, " view", " sort"))
            End Sub
        ' The main window callback runs once the index is opened from the recent list in copy
        ' mode.
        IndexTests.OpenFromRecentList(dialogs)

        Assert.Equal({"FrmReport", "FrmReportOri", "FrmDrawing", "FrmPhotoPIC", "FrmBoringBED", "FrmBoringBRG", "FrmSTB", "FrmBoringOTHRS", "FrmMakeIndexXML", "FrmPhotoPIC sort"}, seen)
        ' Reaching the photo screen in copy mode has made its temporary folder.
        Assert.True(Directory.Exists(M_Path.GetTempFolderPath(SubFolder.PHOTO_PIC)))
    End Sub

    <Fact>
    Public Sub ConstructionIndexShowsOtherFilesUnderTheReportButton()
        IndexTests.WriteIndex("工事管理", "橋梁補修工事", "K2010-04")
        Dim shown As Form = Nothing
        ' Starts as True so that the assertion fails if the callback never ran.
        Dim soilTests As Boolean = True
        ' For a 工事管理 index, the report button opens the other-files form and the soil-test button
        ' is hidden.
        IndexTests.OpenFromRecentList(New Dialogs() With {.OnMainWindow = Sub()
                                                                               ChildL1.cmdReport.PerformClick()
                                                                               shown = ChildR
                                                                               soilTests = ChildL1.cmdSTB.Visible
                                                                           End Sub})
        Assert.IsType(Of FrmOTHRS)(shown)
        Assert.False(soilTests)
    End Sub

    <Fact>
    Public Sub FilesAreAddedCheckedAndDeletedToTheTrash()
        Dim folder As String = OpenDirect("業務管理")
        Dim report As String = Sources("r" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".pdf")(0)
        ' Four answers for the four messages in order: OK for each of the three refusals and Yes
        ' for the delete question.
        Using dialogs As New Dialogs(DialogResult.OK, DialogResult.OK, DialogResult.OK, DialogResult.Yes), frm As New FrmReport()
            frm.Show()
            Drop(frm.DataGridView1, report)
            ' The second drop of the same file is refused as a duplicate. The ㈱ name is refused
            ' for its character, and the folder because this screen takes files only.
            Drop(frm.DataGridView1, report)
            Drop(frm.DataGridView1, Sources("㈱見積.txt"))
            Drop(frm.DataGridView1, Path.GetDirectoryName(report))
            Assert.Equal({Path.GetFileName(report)}, Names(frm.DataGridView1))
            Assert.True(File.Exists(folder & "/報告書/" & Path.GetFileName(report)))
            ' Only the first drop reached the 報告書 folder.
            Assert.Equal(1, Directory.GetFileSystemEntries(folder & "/報告書").Length)

            ClickCell(frm.DataGridView1, 1, 0)
            Assert.Empty(Names(frm.DataGridView1))
            Assert.True(File.Exists(M_Path.GetAppTrashFolderPath() & "\" & Path.GetFileName(report)))
            Assert.Equal({"同名ファイルがすでに存在します。(" & Path.GetFileName(report) & ")", "ファイル名に使用できない文字 ㈱ が含まれています。",
                          "フォルダを登録することは出来ません。", Path.GetFileName(report) & "を削除しますか？"}, dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ViewOpensTheFileWithTheDesktopsOpener()
        ' The stubs folder, four levels above the test binaries, is put first on PATH. The desktop
        ' opener started by the view cell is then found there before any other.
        Dim stubs As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs"))
        Environment.SetEnvironmentVariable("PATH", stubs & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        OpenDirect("業務管理")
        Using dialogs As New Dialogs(), frm As New FrmReport()
            frm.Show()
            ' Column 0 opens the file. An empty message list means the open raised no error
            ' dialog.
            Drop(frm.DataGridView1, Sources("見積 1.pdf"))
            ClickCell(frm.DataGridView1, 0, 0)
            Assert.Empty(dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub FoldersAreAddedAndDeletedOnTheOtherFilesScreen()
        Dim folder As String = OpenDirect("工事管理")
        ' The source is a folder holding 図.txt and a subfolder with b.txt, dropped as a whole.
        Dim source As String = Path.GetDirectoryName(Sources("図.txt")(0))
        Directory.CreateDirectory(source & "/sub")
        File.WriteAllText(source & "/sub/b.txt", "b")
        Using dialogs As New Dialogs(DialogResult.Yes), frm As New FrmOTHRS()
            frm.Show()
            Drop(frm.DataGridView1, source)
            ' The folder keeps its own name under その他, and its subfolder is copied too.
            Dim copied As String = folder & "/その他/" & Path.GetFileName(source)
            Assert.Equal({Path.GetFileName(source)}, Names(frm.DataGridView1))
            Assert.True(File.Exists(copied & "/図.txt"))
            Assert.True(File.Exists(copied & "/sub/b.txt"))

            ' Deleting the row moves the whole tree into the trash under the same folder name.
            ClickCell(frm.DataGridView1, 1, 0)
            Assert.False(Directory.Exists(copied))
            Assert.True(File.Exists(M_Path.GetAppTrashFolderPath() & "\" & Path.GetFileName(source) & "\sub\b.txt"))
        End Using
    End Sub

    ''' <summary>The effect a drag gets over a grid once it has entered it and moved on it, from a source that also allows Move.</summary>
    Private Shared Function DragEffect(ByVal grid As DataGridView, ByVal data As DataObject) As DragDropEffects
        ' Allowed effects include Move as well as Copy, and the effect starts as None. The
        ' returned effect is therefore whatever the enter and over handlers set.
        Dim args As New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.None)
        For Each handler In {"OnDragEnter", "OnDragOver"}
            GetType(Control).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {args})
        Next
        Return args.Effect
    End Function

    ''' <summary>Folders are offered as copies only where the subfolder form takes them (その他).</summary>
    <Fact>
    Public Sub DragsOfFilesAreCopiesAndOtherDragsAreRefused()
        Dim folder As String = OpenDirect("業務管理")
        Dim file As String = Sources("a.pdf")(0)
        Directory.CreateDirectory(folder & "/図面")
        Using dialogs As New Dialogs(), report As New FrmReport(), other As New FrmOTHRS(), drawing As New FrmDrawing()
            Dim photos As FrmPhotoPIC = PhotoTests.OpenPhotos(folder)
            ' Each of the five grids takes a single file as a copy, not a move, although Move is
            ' allowed. A file together with a folder is taken only on the other-files grid, and
            ' text on none.
            For Each grid In {report.DataGridView1, other.DataGridView1, drawing.DataGridView1, photos.DataGridView1, photos.DataGridView2}
                Assert.Equal(DragDropEffects.Copy, DragEffect(grid, New DataObject(DataFormats.FileDrop, {file})))
                Assert.Equal(If(grid Is other.DataGridView1, DragDropEffects.Copy, DragDropEffects.None), DragEffect(grid, New DataObject(DataFormats.FileDrop, {file, Path.GetDirectoryName(file)})))
                Assert.Equal(DragDropEffects.None, DragEffect(grid, New DataObject(DataFormats.Text, "a.pdf")))
            Next
            ' The photo form is not part of the Using block, so it is closed here.
            photos.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AFolderThatFailsToCopyIsReportedAndNotListed()
        Dim others As String = OpenDirect("工事管理") & "/その他"
        Dim source As String = Path.GetDirectoryName(Sources("図.txt")(0))
        Directory.CreateDirectory(others)
        ' chattr +i makes その他 immutable, so copying into it fails. The flag is cleared right after
        ' the drop, before any assertion can fail and leave the folder immutable.
        Diagnostics.Process.Start("chattr", "+i " & others).WaitForExit()
        Using dialogs As New Dialogs(), frm As New FrmOTHRS()
            frm.Show()
            Drop(frm.DataGridView1, source)
            Diagnostics.Process.Start("chattr", "-i " & others).WaitForExit()
            Assert.Empty(Names(frm.DataGridView1))
            Assert.Equal({"フォルダの登録に失敗しました。"}, dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub SizesAreShownInTheirOwnUnit()
        ' 0 bytes shows as 1 KB, and 1536 bytes (1.5 KB) rounds up to 2 KB. 1572864 = 1.5 × 1024²
        ' shows 1.5 MB, 2147483648 = 2 × 1024³ shows 2 GB, and 3298534883328 = 3 × 1024⁴ shows 3
        ' TB.
        Assert.Equal({"1 KB", "2 KB", "1.5 MB", "2 GB", "3 TB"}, {ChangeFileSize(0), ChangeFileSize(1536), ChangeFileSize(1572864), ChangeFileSize(2147483648L), ChangeFileSize(3298534883328L)})
    End Sub

    <Fact>
    Public Sub PhotoNamesAreComparedWithoutTheirPrefixAndMustBeJpeg()
        Dim folder As String = OpenDirect("業務管理")
        Directory.CreateDirectory(folder & "/写真/写真ファイル")
        ' An existing photo numbered 001; the names checked below carry no number.
        File.WriteAllText(folder & "/写真/写真ファイル/001現場.JPG", "")
        Using dialogs As New Dialogs()
            ' True means refused. 現場.JPG matches 001現場.JPG once the number is ignored, and 現場.png
            ' fails for its extension. 全景.jpeg is new and its extension is accepted.
            Assert.True(IsExistFile_Common("/tmp/in/現場.JPG", SubFolder.PHOTO_PIC))
            Assert.True(IsExistFile_Common("/tmp/in/現場.png", SubFolder.PHOTO_PIC))
            Assert.False(IsExistFile_Common("/tmp/in/全景.jpeg", SubFolder.PHOTO_PIC))
            ' The name check covers the path's folders too, with its own message for a character
            ' found there.
            Assert.False(IsValidFileName("/tmp/in/[1].pdf"))
            Assert.False(IsValidFileName("/tmp/①/a.pdf"))
            Assert.Equal({"同名ファイルがすでに存在します。(現場.JPG)", "ファイル名称(拡張子)が正しくありません。(現場.png)",
                          "ファイル名に使用できない文字 [ が含まれています。", "パス名に使用できない文字 ① が含まれています。"}, dialogs.Messages)
        End Using
    End Sub
End Class
