''' <summary>
''' Adapts FrmCommonFolder to borehole logs (柱状図): the overrides return a fixed window title, column
''' header text and the BORING_BRG subfolder.
''' </summary>
Public Class FrmBoringBRG
    Inherits FrmCommonFolder

    Protected Overrides Function GetWindowTitle() As String
        Return "柱状図"
    End Function

    Protected Overrides Function GetColHeaderText() As String
        Return "柱状図ファイル名"
    End Function

    Protected Overrides Function GetSubFolder() As M_Path.SubFolder
        Return M_Path.SubFolder.BORING_BRG
    End Function
End Class
