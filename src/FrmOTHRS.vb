''' <summary>
''' Configures the shared subfolder grid form with its window title, name-column header and the
''' OTHRS subfolder it lists and fills.
''' </summary>
Public Class FrmOTHRS
    Inherits FrmCommonSubFolder

    Protected Overrides Function GetWindowTitle() As String
        Return "その他ファイル一覧"
    End Function

    Protected Overrides Function GetColHeaderText() As String
        Return "その他ファイル名"
    End Function

    Protected Overrides Function GetSubFolder() As SubFolder
        Return SubFolder.OTHRS
    End Function
End Class
