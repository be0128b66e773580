Imports System.Text

''' <summary>
''' The drawing screen: add, raster list, move, delete with renumbering, edit checks, the
''' consistency check and 図面管理.xml.
''' </summary>
Public Class DrawingTests

    ''' <summary>
    ''' Sets up direct mode on a new work folder. NewWorkFolder turns copy mode on, so the flags are
    ''' set after it and IS_MODE_COPY is cleared. The 図面 folder must exist before the form is shown.
    ''' The folder comes back through the ByRef argument because the function returns the form.
    ''' </summary>
    Private Shared Function OpenDrawings(ByRef folder As String) As FrmDrawing
        folder = IndexTests.NewWorkFolder()
        M_Path.RealIndexFilePath = folder & "\業務管理.xml"
        MODE_Index_D = True
        MODE_Index_C = False
        IS_MODE_COPY = False
        Directory.CreateDirectory(folder & "/図面")
        Dim frm As New FrmDrawing()
        frm.Show()
        Return frm
    End Function

    ''' <summary>
    ''' Returns the text of one column for every grid row, from top to bottom. In the assertions,
    ''' column 3 holds the numbered file name and column 4 the number.
    ''' </summary>
    Private Shared Function Listed(ByVal grid As DataGridView, ByVal column As Integer) As String()
        Return Linq.Enumerable.ToArray(Linq.Enumerable.Select(Linq.Enumerable.Cast(Of DataGridViewRow)(grid.Rows), Function(r) CStr(r.Cells(column).Value)))
    End Function

    ''' <summary>Returning to the screen, as when a dialog over it closes.</summary>
    Private Shared Sub Activate(ByVal frm As Form)
        ' Form.OnActivated is protected, so it is reached by reflection. Raising Activated is what
        ' makes the drawing screen run its check of files against rows.
        GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {EventArgs.Empty})
    End Sub

    ''' <summary>Ticks the error rows of the serial and deletes them with the error list's 削除, adding the dsRow of the rows left.</summary>
    Private Shared Function DeleteFromErrorList(ByVal serial As String, ByVal left As List(Of Integer)) As Action(Of Form)
        ' The handler meets two kinds of dialog. The error list's 削除 can bring up a
        ' FrmPhotoPicErrDlg, which is answered with its own cmdDel. The error list itself is
        ' ticked, deleted from, read and closed.
        Return Sub(dialog)
                   If TypeOf dialog Is FrmPhotoPicErrDlg Then
                       CType(dialog, FrmPhotoPicErrDlg).cmdDel.PerformClick()
                       Return
                   End If
                   With CType(dialog, FrmPhotoPicErr)
                       For Each row As DataRow In .MyTableErr.Rows
                           ' A row is ticked only when its Serial equals the given one; every
                           ' other row gets Sel set to False.
                           row("Sel") = CStr(row("Serial")) = serial
                       Next
                       .cmdDel.PerformClick()
                       ' Read after the deletion, so left holds the dsRow of each error row the
                       ' deletion kept.
                       For Each row As DataRow In .MyTableErr.Rows
                           left.Add(CInt(row("dsRow")))
                       Next
                   End With
                   dialog.Close()
               End Sub
    End Function

    <Fact>
    Public Sub DrawingsAreNumberedMovedDeletedAndSaved()
        Dim folder As String = Nothing
        Dim tag As String = Guid.NewGuid().ToString("N").Substring(0, 6)
        ' Dialogs gets one Yes, for the delete question below. The trash path takes no folder
        ' argument, so the random tag keeps this run's trashed file from matching one left by an
        ' earlier run.
        Using dialogs As New Dialogs(DialogResult.Yes), frm As FrmDrawing = OpenDrawings(folder)
            ' Dropped files get a three-digit number before their name, in drop order. The .tif
            ' goes to the second grid instead of the drawing list.
            FolderTests.Drop(frm.DataGridView1, FolderTests.Sources("平面図" & tag & ".pdf", "縦断図" & tag & ".dwg", "横断図" & tag & ".pdf", "scan.tif"))
            Assert.Equal({"001平面図" & tag & ".pdf", "002縦断図" & tag & ".dwg", "003横断図" & tag & ".pdf"}, Listed(frm.DataGridView1, 3))
            Assert.Equal({"scan.tif"}, Listed(frm.DataGridView2, 2))

            ' Row 1 (002縦断図) is moved up, which swaps it with row 0. Both files are renamed: 002
            ' becomes 001 and 001 becomes 002.
            frm.DataGridView1.CurrentCell = frm.DataGridView1.Item(2, 1)
            frm.cmdUp1.PerformClick()
            Assert.Equal({"001縦断図" & tag & ".dwg", "002平面図" & tag & ".pdf", "003横断図" & tag & ".pdf"}, Listed(frm.DataGridView1, 3))

            ' Column 1 is the delete cell. Deleting row 0 (001縦断図) sends its file to the trash and
            ' renumbers the rest: 002平面図 becomes 001 and 003横断図 becomes 002.
            FolderTests.ClickCell(frm.DataGridView1, 1, 0)
            ' After the deletion row 0 is 平面図, so 改訂1 lands in its column 5, which the saved XML
            ' holds as 予備.
            frm.DataGridView1.Item(5, 0).Value = "改訂1"
            frm.MakeXML_D_Drawing()
        End Using

        ' Checked after the form is disposed. The folder holds the two renumbered drawings, the
        ' untouched scan and the XML written by MakeXML_D_Drawing.
        Assert.Equal({"001平面図" & tag & ".pdf", "002横断図" & tag & ".pdf", "scan.tif", "図面管理.xml"},
                     PhotoTests.FilesIn(folder & "/図面"))
        Assert.True(File.Exists(M_Path.GetAppTrashFolderPath() & "\001縦断図" & tag & ".dwg"))
        Dim xml As String = File.ReadAllText(folder & "/図面/図面管理.xml", Encoding.GetEncoding("Shift_JIS"))
        ' 図面名 keeps the name as dropped, without its number, while 図面ファイル名 and 図面番号 carry the
        ' number.
        Assert.Contains("<図面名>平面図" & tag & ".pdf</図面名>", xml)
        Assert.Contains("<図面ファイル名>002横断図" & tag & ".pdf</図面ファイル名>", xml)
        Assert.Contains("<図面番号>002</図面番号>", xml)
        Assert.Contains("<予備>改訂1</予備>", xml)
    End Sub

    <Fact>
    Public Sub ReturningToTheScreenReportsFilesAndRowsThatDoNotMatch()
        Dim folder As String = Nothing
        Dim errors As New List(Of String)
        Using dialogs As New Dialogs(), frm As FrmDrawing = OpenDrawings(folder)
            FolderTests.Drop(frm.DataGridView1, FolderTests.Sources("a.pdf", "b.pdf"))
            ' Makes two mismatches: row 002 loses its file, and stray.pdf is a file with no row.
            File.Delete(folder & "/図面/002b.pdf")
            File.WriteAllText(folder & "/図面/stray.pdf", "")
            dialogs.OnAppDialog = Sub(err)
                                      For Each row As DataGridViewRow In CType(err, FrmPhotoPicErr).DataGridView1.Rows
                                          errors.Add(row.Cells(1).Value & ":" & row.Cells(2).Value)
                                      Next
                                      err.Close()
                                  End Sub
            ' The error list is one form, shown again: its grid lists the second check too.
            For Each activation In {1, 2}
                Activate(frm)
            Next
        End Using
        ' Each of the two activations reports both mismatches, as serial and file name. The stray
        ' file has no serial, and row 002 has no file.
        Assert.Equal({":stray.pdf", "002:", ":stray.pdf", "002:"}, errors)
    End Sub

    <Fact>
    Public Sub DeletingARecordFromTheErrorListKeepsTheOthersOnTheirRecords()
        Dim folder As String = Nothing
        Dim tag As String = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim left As New List(Of Integer)
        Using dialogs As New Dialogs(), frm As FrmDrawing = OpenDrawings(folder)
            FolderTests.Drop(frm.DataGridView1, FolderTests.Sources("a" & tag & ".pdf", "b" & tag & ".pdf", "c" & tag & ".pdf"))
            ' Rows 001 and 003 both lose their files. Deleting 003 from the error list must leave
            ' the remaining error on dsRow 0, the 001a record, and the drawing list keeps 001a and
            ' 002b.
            File.Delete(folder & "/図面/001a" & tag & ".pdf")
            File.Delete(folder & "/図面/003c" & tag & ".pdf")
            dialogs.OnAppDialog = DeleteFromErrorList("003", left)
            Activate(frm)
            Assert.Equal({"001a" & tag & ".pdf", "002b" & tag & ".pdf"}, Listed(frm.DataGridView1, 3))
        End Using
        Assert.Equal({0}, left)
    End Sub

    <Fact>
    Public Sub ARenumberingMoveThatFailsLeavesTheRowOnItsFile()
        Dim folder As String = Nothing
        Dim tag As String = Guid.NewGuid().ToString("N").Substring(0, 6)
        Using dialogs As New Dialogs(), frm As FrmDrawing = OpenDrawings(folder)
            FolderTests.Drop(frm.DataGridView1, FolderTests.Sources("a" & tag & ".pdf", "b" & tag & ".pdf"))
            ' Row 001 loses its file while a file named 001b already exists. When row 001 is
            ' deleted, renumbering 002b to 001b cannot move its file, so the row stays 002b and
            ' two messages are recorded.
            File.Delete(folder & "/図面/001a" & tag & ".pdf")
            File.WriteAllText(folder & "/図面/001b" & tag & ".pdf", "")
            dialogs.OnAppDialog = DeleteFromErrorList("001", New List(Of Integer))
            Activate(frm)
            Assert.Equal({"002b" & tag & ".pdf"}, Listed(frm.DataGridView1, 3))
            Assert.Equal(2, dialogs.Messages.Count)
        End Using
    End Sub

    <Fact>
    Public Sub PastRow999TheFirstTwoDigitsBecomeALetter()
        Dim folder As String = Nothing
        Using dialogs As New Dialogs(), frm As FrmDrawing = OpenDrawings(folder)
            Dim table As DataTable = dSet_Drawing.Tables("t_Drawing")
            ' The table is filled directly to 1233 rows, so the dropped file becomes row 1234. Its
            ' first two digits, 12, become C, giving the number C34 and the file name C34a.pdf.
            For i = 1 To 1233
                table.Rows.Add("x", "xxx" & i & ".pdf", "xxx", "")
            Next
            FolderTests.Drop(frm.DataGridView1, FolderTests.Sources("a.pdf"))
            Assert.Equal({"C34a.pdf", "C34"}, {table.Rows(1233)("DrawingFileName"), table.Rows(1233)("DrawingNumber")})
        End Using
    End Sub

    <Fact>
    Public Sub ARenameThatFailsKeepsTheRowOnItsFile()
        Dim folder As String = Nothing
        Dim tag As String = Guid.NewGuid().ToString("N").Substring(0, 6)
        Using dialogs As New Dialogs(DialogResult.Yes), frm As FrmDrawing = OpenDrawings(folder)
            ' The drop gives 001a.pdf, 002<tag>.pdf and 003c.pdf. The empty 002c.pdf written next
            ' blocks renaming 003c.pdf once row 002 is deleted, so that row keeps both its number
            ' and its file.
            FolderTests.Drop(frm.DataGridView1, FolderTests.Sources("a.pdf", tag & ".pdf", "c.pdf"))
            File.WriteAllText(folder & "/図面/002c.pdf", "")
            FolderTests.ClickCell(frm.DataGridView1, 1, 1)
            Assert.Equal({"001a.pdf", "003c.pdf"}, Listed(frm.DataGridView1, 3))
            Assert.Equal({"001", "003"}, Listed(frm.DataGridView1, 4))
            Assert.True(File.Exists(folder & "/図面/003c.pdf"))
        End Using
    End Sub

    <Fact>
    Public Sub ForbiddenCharactersAndLongNamesAreRefused()
        Dim folder As String = Nothing
        Using dialogs As New Dialogs(), frm As FrmDrawing = OpenDrawings(folder)
            FolderTests.Drop(frm.DataGridView1, FolderTests.Sources("a.pdf"))
            frm.DataGridView1.CurrentCell = frm.DataGridView1.Item(5, 0)
            frm.DataGridView1.BeginEdit(True)
            ' One forbidden character followed by 254 letters makes 255 characters, so both the
            ' character check and the 254-character limit report.
            frm.DataGridView1.EditingControl.Text = "①" & New String("x"c, 254)
            frm.DataGridView1.NotifyCurrentCellDirty(True)
            ' Moving the current cell away ends the edit, and that is when the checks run.
            frm.DataGridView1.CurrentCell = frm.DataGridView1.Item(3, 0)
            Assert.Equal({"禁止文字が入力されています。", "文字数が制限を超えています(254文字以内)。"}, dialogs.Messages)
        End Using
    End Sub
End Class
