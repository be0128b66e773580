''' <summary>
''' The main window: FrmTreeView on the left and one right-hand screen at a time (ChildR).
''' </summary>
Public Class MDIParent

    ''' <summary>
    ''' The children hold the state of one index, so every opening disposes the old ones and makes
    ''' them anew. FrmPhotoPIC is the default instance that Module1 and FrmPhotoPicErr reach.
    ''' </summary>
    Private Sub MDIParent_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub

        For Each frm As Form In MdiChildren
            frm.Dispose()
        Next
        MODE_NEW = False

        ChildL1 = New FrmTreeView()
        ChildR_D01 = New FrmMakeIndexXML()
        ChildR_D02 = New FrmReport()
        ChildR_D03 = New FrmReportOri()
        ChildR_D05 = New FrmDrawing()
        ChildR_D07 = FrmPhotoPIC
        ChildR_D09 = New FrmBoringBED()
        ChildR_D10 = New FrmBoringBRG()
        ChildR_D11 = New FrmBoringOTHRS()
        ChildR_D12 = New FrmOTHRS()
        ChildR_D13 = New FrmSTB()
        For Each frm As Form In New Form() {ChildL1, ChildR_D01, ChildR_D02, ChildR_D03, ChildR_D05, ChildR_D07,
                                            ChildR_D09, ChildR_D10, ChildR_D11, ChildR_D12, ChildR_D13}
            frm.MdiParent = Me
        Next

        ChildL1.Dock = DockStyle.Left
        ChildL1.Show()
        ChildR = ChildR_D01
        ChildR.Show()
    End Sub

    ''' <summary>
    ''' 初期画面 sets IsCloseMDI before closing; any other close runs the program's end instead.
    ''' </summary>
    Private Sub MDIParent_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If IsCloseMDI Then
            IsCloseMDI = False
        Else
            e.Cancel = True
            SystemEnd()
        End If
    End Sub
End Class
