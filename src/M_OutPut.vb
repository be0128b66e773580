''' <summary>
''' Measures the total size of a folder through the scripting runtime's FileSystemObject. It formats
''' the result with the same KB/MB/GB/TB thresholds and rounding as ChangeFileSize.
''' </summary>
Module M_OutPut

    Public Function CalcFileSizeALL(ByVal MyFolder) As String  '変数に、対象フォルダを取得させる
        Dim fso As Scripting.FileSystemObject
        fso = New Scripting.FileSystemObject               'ファイルシステムオブジェクト
        Dim fol As Scripting.Folder
        ' GetFolder fails on a path that does not exist. Folder.Size counts every file in the
        ' folder, including those in its subfolders.
        fol = fso.GetFolder(MyFolder)                     'フォルダの場所を抽出する

        'ファイルサイズを小数点を含んで四捨五入する
        Dim FileSizeNumber As Double = fol.Size  'ファイルサイズの数を取得
        Select Case FileSizeNumber
            Case 0 To 1024 '0～1024
                Return "1 KB"
            Case 1025 To 1048576  '1025～1048576
                Return Math.Round(FileSizeNumber / 1024, 0) & " KB"
            Case 1048577 To 1073741824  '1048577～1073741824
                Return Math.Round(FileSizeNumber / 1048576, 2) & " MB"
            Case 1073741825 To 1099511627776  '1073741825～1099511627776
                Return Math.Round(FileSizeNumber / 1073741824, 2) & " GB"
            Case 1099511627777 To 1.2089258196146292E+24  '1099511627777～1.2089258196146292E+24
                Return Math.Round(FileSizeNumber / 1099511627776, 2) & " TB"
            Case Else
                ' Unlike ChangeFileSize, out-of-range values are returned as a string here.
                Return FileSizeNumber.ToString
        End Select

    End Function
End Module
