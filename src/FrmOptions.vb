''' <summary>
''' Options dialog for the default working folder. On load it stays on top and shows the folder
''' stored through M_IniInfo. The browse button lets the user pick a new folder, and the update
''' button writes a non-empty value back and confirms. Closing without updating discards any edit.
''' </summary>
Public Class FrmOptions

    Private Sub FrmOptions_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        TopMost = True
        SetOptions()
    End Sub

    Private Sub FrmOptions_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

    End Sub

    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
        Close()

    End Sub
    Private Sub SetOptions()

        '作業フォルダ
        txtDefaultFolder.Text = M_IniInfo.GetDefaultFolder

    End Sub

    Private Sub cmdDefaultFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDefaultFolder.Click
        With FolderBrowserDialog1
            .ShowNewFolderButton = True '新しいフォルダーボタンを有効
            .RootFolder = System.Environment.SpecialFolder.MyComputer
            .Description = "既定の作業フォルダ"
        End With
        If (FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            txtDefaultFolder.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        PutOptions()
    End Sub

#Region "設定"
    ''' <summary>
    ''' An empty box is skipped, so the stored folder is left unchanged, yet the saved message
    ''' appears either way.
    ''' </summary>
    Private Sub PutOptions()
        '作業フォルダ
        If txtDefaultFolder.Text <> "" Then
            M_IniInfo.SetDefaultFolder(txtDefaultFolder.Text)
        End If
        MessageBox.Show("設定を保存しました", "設定の保存", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
#End Region

End Class
