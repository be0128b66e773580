''' <summary>
''' 項目毎の並べ替え: sorts dTable_Photo by up to three item columns, then renumbers the photos as
''' FrmPhotoPicSort's 確定 does. Rows equal in every chosen item keep their current order.
''' </summary>
Public Class FrmPhotoPicSortOrder

    ''' <summary>
    ''' Display names of the sortable items and their dTable_Photo columns, in the same order.
    ''' </summary>
    Private ReadOnly ItemNames() As String = {"大分類", "写真区分", "工種", "種別", "細別", "写真タイトル", "撮影箇所", "撮影年月日"}
    Private ReadOnly ItemColumns() As String = {"Daibunrui", "ShaKubun", "KoShu", "Shubetu", "Saibetu", "ShaTitle", "Place", "Date"}

    Private Sub FrmPhotoPicSortOrder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        For Each cbo As ComboBox In New ComboBox() {cboKey1, cboKey2, cboKey3}
            cbo.Items.Add("(なし)")
            cbo.Items.AddRange(ItemNames)
            cbo.SelectedIndex = 0
        Next
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim sortKeys As New List(Of String)
        For Each cbo As ComboBox In New ComboBox() {cboKey1, cboKey2, cboKey3}
            If cbo.SelectedIndex > 0 Then
                sortKeys.Add("[" & ItemColumns(cbo.SelectedIndex - 1) & "] ASC")
            End If
        Next
        sortKeys.Add("Num ASC")

        ' The shared table is reordered in place, so every grid bound to it follows.
        Dim sortedItems = Array.ConvertAll(Module1.dTable_Photo.Select(Nothing, String.Join(", ", sortKeys)), Function(dr) dr.ItemArray)
        For i As Integer = 0 To sortedItems.Length - 1
            Module1.dTable_Photo.Rows(i).ItemArray = sortedItems(i)
        Next

        RenameFileName_Photo(Me, Module1.dTable_Photo)

        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
