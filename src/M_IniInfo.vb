''' <summary>
''' Keeps application settings in the application's INI file through GetPrivateProfileString and
''' WritePrivateProfileString. The settings are a default folder, a list of five recently used files
''' stored as keys File1 to File5, and a data check switch. Every public member finds the file
''' through GetAppIniFilePath, and the lists are read first and then rewritten.
''' </summary>
Module M_IniInfo
    Private Const RECENT_FILE_NUM As Integer = 5
    Public Function GetDefaultFolder() As String
        Dim defFolder As String = GetINIValue("DefaultFolder", "Folder", GetAppIniFilePath())
        Dim appFolder As String = My.Application.Info.DirectoryPath + "\Data"
        ' When no folder is configured, the Data folder under the application directory is created
        ' if needed and used.
        If defFolder = "" Then
            ' iniにデフォルトフォルダの指定がない場合、[アプリケーション\data]フォルダをデフォルトフォルダに設定する。（フォルダがない場合は作成する）
            If Not System.IO.Directory.Exists(appFolder) Then
                System.IO.Directory.CreateDirectory(appFolder)
            End If
            Return appFolder
        Else
            If System.IO.Directory.Exists(defFolder) Then
                Return defFolder
            Else
                ' A configured folder that no longer exists falls back to the Data folder, which
                ' is returned here without being created.
                Return appFolder
            End If
        End If
    End Function
    Public Sub SetDefaultFolder(folderPath As String)
        ' A path that does not exist is ignored without notice, so the stored default is always a
        ' folder that existed at save time.
        If System.IO.Directory.Exists(folderPath) Then
            SetINIValue("DefaultFolder", "Folder", folderPath, GetAppIniFilePath())
        End If
    End Sub

    Public Function GetRecentFiles() As String()
        ' This array has six slots, 0 to 5. Slot 0 stays unused so that index i matches key "File"
        ' & i.
        Dim ret(RECENT_FILE_NUM) As String
        For i = 1 To RECENT_FILE_NUM
            ret(i) = GetINIValue("File" & i, "RecentFiles", GetAppIniFilePath())
        Next
        Return ret
    End Function
    Public Sub AddRecentFile(filePath As String)

        Dim recentFiles() As String = GetRecentFiles()
        Dim iniFilePath As String = GetAppIniFilePath()

        ' 既存データがあれば削除しておく
        For i = 1 To RECENT_FILE_NUM - 1
            ' A match removes that entry and shifts the later entries up one place. For example,
            ' with A,B,C,D,E and C added, the array becomes A,B,D,E,E, and the writes below store
            ' C,A,B,D,E.
            If filePath = recentFiles(i) Then
                recentFiles(i) = ""
                For j = i + 1 To RECENT_FILE_NUM
                    recentFiles(j - 1) = recentFiles(j)
                Next
            End If
        Next

        ' 現状の最近使ったみたいな一覧を1ずつ下にずらす
        For i = 1 To RECENT_FILE_NUM - 1
            ' Entries 1 to 4 move to keys 2 to 5, so entry 5 is dropped. This also removes a
            ' duplicate that the loop above did not check, because that loop stops before entry 5.
            SetINIValue("File" & RECENT_FILE_NUM + 1 - i, "RecentFiles", recentFiles(RECENT_FILE_NUM - i), iniFilePath)
        Next

        ' 開いた一覧の1番目に新しい情報を入れる
        SetINIValue("File1", "RecentFiles", filePath, iniFilePath)
    End Sub
    Public Sub ClearRecentFiles()
        Dim iniFile As String = GetAppIniFilePath()

        ' Writing an empty string clears a key, and GetRecentFiles then returns "" for it.
        For i = RECENT_FILE_NUM To 1 Step -1
            SetINIValue("File" & i, "RecentFiles", "", iniFile)
        Next
    End Sub

    Public Function IsDataNoCheck() As Boolean
        ' The switch is on only when the value is exactly "1"; an empty or missing value means
        ' off.
        Return "1".Equals(GetINIValue("DataNoCheck_SW", "DataCheck", GetAppIniFilePath()))
    End Function

    ' INIファイルの読込関数
    Private Function GetINIValue(ByVal KEY As String,
                        ByVal Section As String,
                        ByVal ININame As String
                        ) As String

        Dim strBuffer As String
        Dim lngBufSize As Long
        Dim APIret As Long

        Dim rtnStr As String = Nothing

        Try
            ' The buffer is 255 characters, so the API truncates longer values.
            strBuffer = Space(255)
            lngBufSize = Len(strBuffer)
            APIret = GetPrivateProfileString(Section, KEY, "", strBuffer, lngBufSize, ININame)
            ' The API ends the value with a null character. InStr gives its 1-based position, so
            ' subtracting one keeps just the value.
            rtnStr = Left(strBuffer, InStr(strBuffer, vbNullChar) - 1)

        Catch ex As Exception
            Throw ex
        End Try

        Return rtnStr

    End Function

    ' INIファイルの書込関数
    Private Sub SetINIValue(ByVal KEY As String,
                        ByVal Section As String,
                        ByVal iniValue As String,
                        ByVal ININame As String
                        )
        Dim strBuffer As String
        Dim lngBufSize As Long
        Dim APIret As Long

        Try
            strBuffer = Space(255)
            lngBufSize = Len(strBuffer)
            APIret = WritePrivateProfileString(Section, KEY, iniValue, ININame)

        Catch ex As Exception
            Throw ex
        End Try


    End Sub
End Module
