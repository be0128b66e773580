''' <summary>
''' Adapts FrmCommonFolder to reports: the overrides return a fixed window title, a column header
''' text and the REPORT subfolder.
''' </summary>
Public Class FrmReport
    Inherits FrmCommonFolder

    Protected Overrides Function GetWindowTitle() As String
        Return "報告書"
    End Function

    Protected Overrides Function GetColHeaderText() As String
        Return "報告書ファイル名"
    End Function

    Protected Overrides Function GetSubFolder() As M_Path.SubFolder
        Return M_Path.SubFolder.REPORT
    End Function
End Class
