''' <summary>
''' Loads an index XML file into the shared xmlDoc and turns byte counts into readable size strings.
''' MODE_Index_D and MODE_Index_C are the shared flags that other modules read to choose between the
''' two index kinds.
''' </summary>
Module M_IndexXML
    Public MODE_Index_D As Boolean
    Public MODE_Index_C As Boolean

    Public Sub ReadIndexXML(ByVal strXMLFilePath)
        Try
            ' Whitespace has to be preserved before Load, so that the whitespace nodes survive and
            ' a later save keeps the file's layout.
            xmlDoc.PreserveWhitespace = True

            'ＸＭＬファイルを読み込む
            xmlDoc.Load(strXMLFilePath)

        Catch ex As Exception
            ErrorLog.WriteErrorLog(ex.ToString(), Nothing)
            MessageBox.Show(ex.Message & "エラーの詳細はLogフォルダに保存されました。", "エラー")
            ' The method returns normally after reporting, so a caller cannot tell from the call
            ' itself whether the load succeeded.
            Return
        End Try
    End Sub

    Public Function ChangeFileSize(ByVal FileSize)
        Dim FileSizeNumber As Double = FileSize
        Select Case FileSizeNumber
            ' Sizes from 0 up to 1024 all show as "1 KB". For example, 1536 bytes falls in the
            ' next case: 1536 / 1024 = 1.5, which rounds to 2 and gives "2 KB".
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
                ' Negative or fractional values that fall between the ranges reach this case and
                ' come back as the raw number, not as a unit string.
                Return FileSizeNumber
        End Select
    End Function
End Module
