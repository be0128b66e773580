Public NotInheritable Class AboutBox1

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' タイトル、バージョン、著作権はアセンブリ情報から設定します。
        Me.Text = String.Format("{0} のバージョン情報", My.Application.Info.Title)
        Me.LabelProductName.Text = My.Application.Info.Title
        ' Version.ToString prints every part of the assembly version, such as 1.0.0.0.
        Me.LabelVersion.Text = String.Format("バージョン {0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub
End Class
