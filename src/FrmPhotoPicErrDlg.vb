''' <summary>
''' Acts on the rows ticked in the "Sel" column of FrmPhotoPicErr.MyTableErr, whose files live in
''' the photo or drawing folder chosen by FrmPhotoPicErr.DelFlag_Str. One button copies the ticked
''' files to a folder the user picks. Another deletes the ticked files and records, removes the
''' matching MyTable_Ori rows by their dsRow index, and keeps the remaining dsRow values in step.
''' After a delete that was not aborted, ReOrderPhoto calls RenameFileName to renumber every
''' MyTable_Ori row and its file from 1. The long loops show a WaitDialog, disable the owning form
''' while they run, and call DoEvents so progress can be shown and an abort can be taken.
''' </summary>
Public Class FrmPhotoPicErrDlg
    Private Sub cmdFileCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFileCopy.Click
        With FolderBrowserDialog1
            .Description = "選択したファイルを退避するフォルダを選択してください。"
            .ShowNewFolderButton = True
            If .ShowDialog() = DialogResult.OK Then
                SaveFile(.SelectedPath)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Works in two passes over MyTableErr, both from the last index down, so a row that Delete
    ''' removes outright does not shift the rows still to visit. The first pass handles ticked rows
    ''' that name a file; the second handles ticked rows without one, whose dsRow points at a
    ''' MyTable_Ori row. Count adds up both kinds for the final message.
    ''' </summary>
    Private Sub cmdDel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDel.Click
        Dim DelFileName As String = ""
        Dim Count As Integer = 0

        '待機ダイアログの設定
        Dim waitDlg As New WaitDialog
        Dim ProgressMax As Integer

        waitDlg.Owner = Me
        waitDlg.MainMsg = "処理中"
        waitDlg.SubMsg = "データ整合処理中……"

        ' The progress range is the full error table size, even though only ticked rows are acted
        ' on.
        ProgressMax = FrmPhotoPicErr.MyTableErr.Rows.Count
        waitDlg.ProgressMax = ProgressMax
        waitDlg.ProgressMin = 0
        waitDlg.ProgressStep = 1
        waitDlg.ProgressValue = 0

        ' The form stays disabled until the wait dialog is closed, so DoEvents below cannot let a
        ' button start a second run.
        Me.Enabled = False

        waitDlg.Show()

        'Table_Sanko2の削除
        For i As Integer = FrmPhotoPicErr.MyTableErr.Rows.Count - 1 To 0 Step -1
            If FrmPhotoPicErr.MyTableErr.Rows(i)("Sel") = True AndAlso FrmPhotoPicErr.MyTableErr.Rows(i)("FileNameJ") <> "" Then
                Count = Count + 1
                ' Photo files are looked up in the folder from GetDelPhotoFolderPath and drawings
                ' in the DRAWING folder; any other flag gives no usable path, so only the row is
                ' deleted.
                Select Case FrmPhotoPicErr.DelFlag_Str
                    Case "Photo"
                        DelFileName = M_Path.GetDelPhotoFolderPath(M_Path.SubFolder.PHOTO_PIC) & "\" & FrmPhotoPicErr.MyTableErr.Rows(i)("FileNameJ")
                    Case "Drawing"
                        DelFileName = M_Path.GetFolderPath(M_Path.SubFolder.DRAWING) & "\" & FrmPhotoPicErr.MyTableErr.Rows(i)("FileNameJ")
                    Case Else
                        DelFileName = ""
                End Select

                ' A missing file is not an error; the error row is still deleted.
                If System.IO.File.Exists(DelFileName) Then
                    Module1.DeleteFile(DelFileName)
                End If

                FrmPhotoPicErr.MyTableErr.Rows(i).Delete()
            End If

            ' Abort is checked after each row, so the row in hand is finished before the loop
            ' stops.
            If waitDlg.IsAborting Then
                Exit For
            End If
            If ProgressMax = 0 Then
            Else
                waitDlg.ProgressMsg = CInt(i * 100 / ProgressMax).ToString & "%　（" & i.ToString & " / " & ProgressMax & " 件）"
            End If
            System.Windows.Forms.Application.DoEvents()
            waitDlg.PerformStep()
        Next

        ' Only DefaultView is re-sorted; Rows(i) in the loop below still follows the table's own
        ' row order.
        FrmPhotoPicErr.MyTableErr.DefaultView.Sort = "dsRow ASC"
        Dim myRows() As Integer = {}

        'Table_Oriの削除
        For i As Integer = FrmPhotoPicErr.MyTableErr.Rows.Count - 1 To 0 Step -1
            ' 中断されたら記録は削除しない
            If waitDlg.IsAborting Then
                Exit For
            End If
            ' Every ticked row is deleted here. Those without a file name and with a numeric dsRow
            ' also have that index collected for removal from MyTable_Ori.
            If FrmPhotoPicErr.MyTableErr.Rows(i)("Sel") = True Then
                If FrmPhotoPicErr.MyTableErr.Rows(i)("FileNameJ") = "" Then
                    If IsNumeric(FrmPhotoPicErr.MyTableErr.Rows(i)("dsRow")) = True Then
                        Count = Count + 1
                        ' ReDim Preserve grows the array by one slot and keeps its contents, so
                        ' the new index goes into the last slot.
                        ReDim Preserve myRows(myRows.Length)
                        myRows(myRows.Length - 1) = Integer.Parse(CStr(FrmPhotoPicErr.MyTableErr.Rows(i)("dsRow")))
                    End If
                End If

                FrmPhotoPicErr.MyTableErr.Rows(i).Delete()
            End If
        Next

        If Not myRows Is Nothing Then
            ' Sorting and then reversing gives descending order, so each MyTable_Ori row is
            ' removed before any row with a lower index. For example, {3, 7} becomes {7, 3}; an
            ' error row at dsRow 9 drops to 8 after row 7 goes, then to 7 after row 3 goes.
            Call Array.Sort(myRows)
            Call Array.Reverse(myRows)

            For i As Integer = 0 To myRows.Length - 1
                FrmPhotoPicErr.MyTable_Ori.Rows(myRows(i)).Delete()
                ' The records after the removed one move up by one, so the dsRow of the error
                ' rows left that point past it is lowered to match.
                For Each x As DataRow In FrmPhotoPicErr.MyTableErr.Rows
                    If x("dsRow") > myRows(i) Then
                        x("dsRow") = x("dsRow") - 1
                    End If
                Next
            Next
        End If

        ' The error view goes back to ErrRow order.
        FrmPhotoPicErr.MyTableErr.DefaultView.Sort = "ErrRow ASC"

        If waitDlg.DialogResult = System.Windows.Forms.DialogResult.Abort Then
            waitDlg.SubMsg = "処理を中断しました。"
        Else
            waitDlg.SubMsg = "処理を完了しました。"
            waitDlg.ProgressMsg = "100%　（" & ProgressMax & " / " & ProgressMax & " 件）"
        End If

        System.Windows.Forms.Application.DoEvents()

        System.Threading.Thread.Sleep(100)

        Call Activate()
        ' The abort flag is read before Close, and it alone decides below whether renumbering
        ' runs.
        Dim Aborted As Boolean = waitDlg.IsAborting

        '待機ダイアログを閉じる
        waitDlg.Close()

        Me.Enabled = True

        ' After an abort the numbers are left as they are.
        If Not Aborted AndAlso MessageBox.Show("選択したファイルを削除しました(" & Count & "ファイル)。" & vbCrLf & "番号を詰める処理を実施します。", "ファイルの削除", MessageBoxButtons.OK, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.OK Then
            ' Renumbering works on MyTable_Ori, which the deletions above have just shortened.
            ReOrderPhoto()
        End If

        ' The dialog closes whether the run finished or was aborted.
        Call Close()
    End Sub

    ''' <summary>
    ''' Copies each ticked file that exists into SavePath under the same name, overwriting any file
    ''' already there; rows without a file name, or whose file is missing, are skipped. Count
    ''' includes only files actually copied, and the summary shows even when it is zero. If
    ''' MyTableErr is Nothing, nothing happens at all.
    ''' </summary>
    Private Sub SaveFile(ByVal SavePath As String)
        Dim strNewFile As String = ""
        Dim DelFileName As String = ""
        Dim Count As Integer = 0

        If Not FrmPhotoPicErr.MyTableErr Is Nothing Then
            For i As Integer = 0 To FrmPhotoPicErr.MyTableErr.Rows.Count - 1
                If FrmPhotoPicErr.MyTableErr.Rows(i)("Sel") = True AndAlso FrmPhotoPicErr.MyTableErr.Rows(i)("FileNameJ") <> "" Then
                    Select Case FrmPhotoPicErr.DelFlag_Str
                        Case "Photo"
                            DelFileName = M_Path.GetDelPhotoFolderPath(M_Path.SubFolder.PHOTO_PIC) & "\" & FrmPhotoPicErr.MyTableErr.Rows(i)("FileNameJ")
                        Case "Drawing"
                            DelFileName = M_Path.GetFolderPath(M_Path.SubFolder.DRAWING) & "\" & FrmPhotoPicErr.MyTableErr.Rows(i)("FileNameJ")
                        Case Else
                            DelFileName = ""
                    End Select

                    If System.IO.File.Exists(DelFileName) Then
                        strNewFile = SavePath & "\" & FrmPhotoPicErr.MyTableErr.Rows(i)("FileNameJ")

                        ' A file whose target path equals its own path is not copied or counted.
                        If DelFileName <> strNewFile Then
                            Call System.IO.File.Copy(DelFileName, strNewFile, True)
                            Count = Count + 1
                        End If
                    End If
                End If
            Next

            MessageBox.Show("選択したファイルを退避しました(" & Count & "ファイル)。", "ファイルの退避", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub cmdEnd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEnd.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Photos are renumbered by the FileNameE column in the PHOTO_PIC folder, and drawings by the
    ''' DrawingFileName column in the DRAWING folder. Any other flag leaves everything unchanged.
    ''' </summary>
    Private Sub ReOrderPhoto()
        Select Case FrmPhotoPicErr.DelFlag_Str
            Case "Photo"
                Call RenameFileName(Me, FrmPhotoPicErr.MyTable_Ori, "FileNameE", M_Path.SubFolder.PHOTO_PIC)
            Case "Drawing"
                Call RenameFileName(Me, FrmPhotoPicErr.MyTable_Ori, "DrawingFileName", M_Path.SubFolder.DRAWING)
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Renumbers every row of the table from 1 in row order, renaming the files on disk to match
    ''' and updating Num, DrawingNumber and parent references. Any exception ends the work with a
    ''' message, and the form is given back.
    ''' </summary>
    Private Sub RenameFileName(ByVal MyParentFrm As System.Windows.Forms.Form, ByRef sortTargetTable As DataTable, Optional ByVal colName As String = "FileNameE", Optional ByVal type As M_Path.SubFolder = M_Path.SubFolder.PHOTO)
        '待機ダイアログの設定
        Dim waitDlg As New WaitDialog
        Try
            Dim LoopCount As Integer = 0
            Dim strLoopCounter As String
            Dim OldFileName As String = ""
            Dim NewFileName As String = ""

            Dim ProgressMax As Integer = sortTargetTable.Rows.Count
            waitDlg.Owner = MyParentFrm
            waitDlg.MainMsg = "処理中"
            waitDlg.SubMsg = "データセット中……"
            waitDlg.ProgressMax = ProgressMax
            waitDlg.ProgressMin = 0
            waitDlg.ProgressStep = 1
            waitDlg.ProgressValue = 0

            ' Both the normal end and the Catch re-enable the parent.
            MyParentFrm.Enabled = False

            waitDlg.Show()

            For i As Integer = 0 To sortTargetTable.Rows.Count - 1
                'ファイル番号の再採番
                LoopCount = LoopCount + 1

                ' Counters up to 999 are three digits. From 1000 on, a letter stands for the
                ' hundreds: 1000 gives Chr(10 + 55) = "A" plus "00", making "A00", and 1234 gives
                ' "C34". The prefix stays three characters.
                If LoopCount >= 1000 Then
                    strLoopCounter = Chr(Fix(LoopCount / 100) + 55)
                    strLoopCounter = strLoopCounter & Format(LoopCount, "0000").Substring(2, 2)
                Else
                    strLoopCounter = Format(LoopCount, "000")
                End If

                'ファイル名の書き換え
                OldFileName = sortTargetTable.Rows(i)(colName).ToString()
                ' The first three characters of the name are treated as its number and replaced by
                ' the counter, so row 2 named "005_a.jpg" becomes "002_a.jpg". A name of three
                ' characters or fewer keeps them all after the new prefix.
                If sortTargetTable.Rows(i)(colName).ToString().Length > 3 Then
                    sortTargetTable.Rows(i)(colName) = strLoopCounter & sortTargetTable.Rows(i)(colName).ToString().Substring(3)
                Else
                    sortTargetTable.Rows(i)(colName) = strLoopCounter & sortTargetTable.Rows(i)(colName).ToString()
                End If
                NewFileName = sortTargetTable.Rows(i)(colName).ToString()

                If sortTargetTable.Columns.Contains("Num") = True Then
                    sortTargetTable.Rows(i)("Num") = LoopCount
                End If

                If sortTargetTable.Columns.Contains("DrawingNumber") = True Then
                    ' DrawingNumber uses plain digits, so 1000 gives "1000", unlike the lettered
                    ' file prefix.
                    sortTargetTable.Rows(i)("DrawingNumber") = Format(LoopCount, "000")
                End If

                Dim OldPath As String = M_Path.GetDelPhotoFolderPath(type) & "\" & OldFileName
                Dim NewPath As String = M_Path.GetDelPhotoFolderPath(type) & "\" & NewFileName

                ' A row whose number is already right needs no move. A file not on disk is skipped
                ' without error, and the row keeps its new name.
                If OldPath <> NewPath Then
                    Try
                        If (System.IO.File.Exists(OldPath) = True) Then
                            System.IO.File.Move(OldPath, NewPath)
                        End If
                    Catch ex As System.IO.IOException
                        ' 名前を変えられなかったファイルの行は元の名前のまま
                        MessageBox.Show(ex.Message)
                        ' Setting NewPath back to OldPath also skips the ParentFileName update
                        ' below, since the file kept its old name.
                        sortTargetTable.Rows(i)(colName) = OldFileName
                        NewPath = OldPath
                    End Try
                End If

                ' For PHOTO_PIC only, every dTable_Sanko row whose ParentFileName equals the old
                ' name is pointed at the new one.
                If (type = M_Path.SubFolder.PHOTO_PIC) Then
                    If OldPath <> NewPath Then
                        For x As Integer = 0 To dTable_Sanko.Rows.Count - 1
                            If dTable_Sanko.Rows(x)("ParentFileName").ToString() = OldFileName Then
                                dTable_Sanko.Rows(x)("ParentFileName") = NewFileName
                            End If
                        Next
                    End If
                End If

                ' An abort stops after the current row: earlier rows are already renumbered and
                ' renamed, while later ones keep their old numbers.
                If waitDlg.IsAborting Then
                    Exit For
                End If

                If ProgressMax <> 0 Then
                    waitDlg.ProgressMsg = CInt(i * 100 / ProgressMax).ToString & "%　（" & i.ToString & " / " & ProgressMax & " 件）"
                End If

                System.Windows.Forms.Application.DoEvents()
                waitDlg.PerformStep()
            Next

            If waitDlg.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                waitDlg.SubMsg = "処理を中断しました。"
            Else
                waitDlg.SubMsg = "処理を完了しました。"
                waitDlg.ProgressMsg = "100%　（" & ProgressMax & " / " & ProgressMax & " 件）"
            End If

            System.Windows.Forms.Application.DoEvents()

            MyParentFrm.Activate()

            '待機ダイアログを閉じる
            waitDlg.Close()

            MyParentFrm.Enabled = True
        Catch ex As Exception
            ErrorLog.WriteErrorLog(ex.ToString, Nothing)
            MessageBox.Show(ex.Message + "エラーの詳細はLogフォルダに保存されました。", "エラー")
            waitDlg.Close()
            MyParentFrm.Enabled = True
        End Try
    End Sub
End Class
