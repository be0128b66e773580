''' <summary>
''' Specializes FrmCommonFolder with a soil test results title, column header and the BORING_STB
''' subfolder, each returned by an overridden function.
''' </summary>
Public Class FrmSTB
    Inherits FrmCommonFolder

    Protected Overrides Function GetWindowTitle() As String
        Return "土質試験結果"
    End Function

    ''' <summary>
    ''' Returns the same text as the window title.
    ''' </summary>
    Protected Overrides Function GetColHeaderText() As String
        Return "土質試験結果"
    End Function

    Protected Overrides Function GetSubFolder() As M_Path.SubFolder
        Return M_Path.SubFolder.BORING_STB
    End Function
End Class
