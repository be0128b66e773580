''' <summary>
''' Runs the output action picked by the option buttons when Output is clicked: opening the root
''' data folder in Explorer, showing the data-check dialog, saving before the disc-divide dialog, or
''' exporting a CD label or delivery note to Excel. The two Excel exports share state through
''' OutputExcel_ fields, filled from the form's text boxes just before each export call.
''' </summary>
Public Class FrmOutputSelect

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOutput_Click(sender As Object, e As EventArgs) Handles cmdOutput.Click
        If optFolder.Checked Then
            ' When the root folder is missing, the click does nothing and shows no message.
            If System.IO.Directory.Exists(M_Path.GetRealFolderPath(M_Path.SubFolder.ROOT)) Then
                ' The "/e," switch opens Explorer with its folder tree pane, rooted at the data
                ' folder.
                System.Diagnostics.Process.Start("EXPLORER.EXE", "/e," & M_Path.GetRealFolderPath(M_Path.SubFolder.ROOT))
            End If
        Else
            ' Only the first checked option is handled; if none of these is checked, the click
            ' does nothing.
            If optDataCheck.Checked Then
                FrmDataCheck.ShowDialog()
            ElseIf optDiscDivide.Checked Then
                'データが保存されていない場合、保存を促す（保存しなかったら終了）
                ' The divide form opens only on this path: a closed XML folder (always so in direct
                ' mode) and a Yes answer. Only copy mode writes the working copy back.
                If IsXMLfolderOpen() = False Then
                    Dim msgres = MessageBox.Show("データ分割出力の前に現在のデータを保存する必要があります。" & vbCrLf & _
                                                 "保存しますか？", _
                                                 "データの保存", _
                                                 MessageBoxButtons.YesNo, _
                                                 MessageBoxIcon.Warning)
                    ' Answering No skips both the save and the divide dialog.
                    If msgres = Windows.Forms.DialogResult.Yes Then
                        'データを保存してから一時フォルダにコピー
                        SaveDataAll()
                        If IS_MODE_COPY Then CopyFromTemporaryFolder()
                        MessageBox.Show("データを保存しました。", _
                                                 "データの保存", _
                                                 MessageBoxButtons.OK, _
                                                 MessageBoxIcon.Information)

                        FrmDiscDivide.ShowDialog()
                    End If
                End If
            ElseIf optCDLabel.Checked Then
                Dim msgres = MessageBox.Show("CDラベルを出力しますか？" & vbCrLf & _
                                             "(この印刷用のＥＸＣＥＬシートは、印刷用の元データとして作成しました。" & vbCrLf & _
                                             "印刷するプリンタに合せて、フォーマット調整を行ってから印刷してください。" & vbCrLf & _
                                             "なお、プリンタに付属している印刷ソフトウエアがある場合は、それを利用して" & vbCrLf & _
                                             "ＣＤの表面を印刷しても構いません。)", _
                                             "CDラベルの出力", _
                                             MessageBoxButtons.YesNo, _
                                             MessageBoxIcon.Warning)
                If msgres = DialogResult.Yes Then
                    ' The text box values are copied as typed, without validation, and the same
                    ' four fields are set in the delivery note branch.
                    OutputExcel_VirusSoft = txtVirusSoft.Text
                    OutputExcel_VirusDate = txtVirusDate.Text
                    OutputExcel_PrintNumber = txtCDprint.Text
                    OutputExcel_TotalNumber = txtCDTotal.Text

                    OutputExcel_CDLabel()
                End If
            ElseIf optNouhin.Checked Then
                Dim msgres = MessageBox.Show("電子媒体納品書を出力しますか？", "電子媒体納品書の出力", _
                                             MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

                If msgres = DialogResult.Yes Then
                    OutputExcel_VirusSoft = txtVirusSoft.Text
                    OutputExcel_VirusDate = txtVirusDate.Text
                    OutputExcel_PrintNumber = txtCDprint.Text
                    OutputExcel_TotalNumber = txtCDTotal.Text

                    ' Runs only after the user confirms with Yes.
                    OutputExcel_Nouhin()
                End If
            End If

        End If
    End Sub
End Class
