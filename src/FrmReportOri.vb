''' <summary>
''' Adapts FrmCommonFolder to the reports' source data: the overrides return a fixed window title,
''' column header text and the REPORT_ORI subfolder.
''' </summary>
Public Class FrmReportOri
    Inherits FrmCommonFolder

    Protected Overrides Function GetWindowTitle() As String
        Return "報告書元データ"
    End Function

    Protected Overrides Function GetColHeaderText() As String
        Return "元データファイル名"
    End Function

    Protected Overrides Function GetSubFolder() As M_Path.SubFolder
        Return M_Path.SubFolder.REPORT_ORI
    End Function
End Class
