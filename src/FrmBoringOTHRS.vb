''' <summary>
''' Specializes the shared subfolder form for the BORING_OTHRS subfolder by supplying its own window
''' title, file-name column header and subfolder value.
''' </summary>
Public Class FrmBoringOTHRS
    Inherits FrmCommonSubFolder


    Protected Overrides Function GetWindowTitle() As String
        Return "その他"
    End Function

    Protected Overrides Function GetColHeaderText() As String
        Return "その他ファイル名"
    End Function

    Protected Overrides Function GetSubFolder() As M_Path.SubFolder
        Return M_Path.SubFolder.BORING_OTHRS
    End Function

End Class
