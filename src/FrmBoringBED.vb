''' <summary>
''' Adapts FrmCommonFolder to boring exchange data: its three overrides return a fixed window title,
''' a column header text and the BORING_BED subfolder.
''' </summary>
Public Class FrmBoringBED
    Inherits FrmCommonFolder

    Protected Overrides Function GetWindowTitle() As String
        Return "ボーリング交換用データ"
    End Function

    Protected Overrides Function GetColHeaderText() As String
        Return "ボーリング交換用データファイル名"
    End Function

    Protected Overrides Function GetSubFolder() As M_Path.SubFolder
        Return M_Path.SubFolder.BORING_BED
    End Function
End Class
