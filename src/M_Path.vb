''' <summary>
''' Builds the folder and file paths used across the application. The real location comes from the
''' index XML path given through RealIndexFilePath, the working copy sits under the system temp
''' folder in FenleDex, and fixed files sit beside the executable. IS_MODE_COPY chooses between the
''' temp copy and the real location. MODE_Index_D and MODE_Index_C choose the drawing folder name,
''' the index XML name and the DTD name, so RealIndexFilePath and those flags must be set before
''' paths are requested.
''' </summary>
Public Module M_Path
    ''' <summary>
    ''' The trailing separator lets GetIndexXMLPath append a file name directly; GetTempFolderPath
    ''' strips it again.
    ''' </summary>
    Private tempFolderPath As String = IO.Path.GetTempPath + "FenleDex\"
    Private _RealIndexFilePath As String


    ''' <summary>
    ''' This is the only way to set the real index path, and getRealIndexXmlPath reads it back.
    ''' </summary>
    Public WriteOnly Property RealIndexFilePath() As String
        Set(ByVal value As String)
            _RealIndexFilePath = value
        End Set
    End Property

    Public Enum SubFolder
        ROOT
        PHOTO
        PHOTO_PIC
        PHOTO_DRA
        DRAWING
        REPORT
        REPORT_ORI
        BORING
        BORING_BED
        BORING_BRG
        BORING_STB
        BORING_OTHRS
        OTHRS
    End Enum

    ''' <summary>
    ''' The result is "" for ROOT, and also for DRAWING when neither mode flag is set. If both flags
    ''' are set, MODE_Index_D wins.
    ''' </summary>
    Private Function GetSubFolderName(ByVal targetFolder As SubFolder) As String
        Dim subFolderName As String = ""
        If SubFolder.PHOTO.Equals(targetFolder) Then
            subFolderName = "写真"
        ElseIf SubFolder.PHOTO_PIC.Equals(targetFolder) Then
            subFolderName = "写真\写真ファイル"
        ElseIf SubFolder.PHOTO_DRA.Equals(targetFolder) Then
            subFolderName = "写真\参考図ファイル"
        ElseIf SubFolder.REPORT.Equals(targetFolder) Then
            subFolderName = "報告書"
        ElseIf SubFolder.REPORT_ORI.Equals(targetFolder) Then
            subFolderName = "報告書\元データ"
        ElseIf SubFolder.BORING.Equals(targetFolder) Then
            subFolderName = "地質"
        ElseIf SubFolder.BORING_BED.Equals(targetFolder) Then
            subFolderName = "地質\ボーリング交換用データ"
        ElseIf SubFolder.BORING_BRG.Equals(targetFolder) Then
            subFolderName = "地質\柱状図"
        ElseIf SubFolder.BORING_STB.Equals(targetFolder) Then
            subFolderName = "地質\土質試験結果"
        ElseIf SubFolder.BORING_OTHRS.Equals(targetFolder) Then
            subFolderName = "地質\その他"
        ElseIf SubFolder.DRAWING.Equals(targetFolder) Then
            If M_IndexXML.MODE_Index_D Then
                subFolderName = "図面"
            ElseIf M_IndexXML.MODE_Index_C Then
                subFolderName = "完成図面"
            End If
        ElseIf SubFolder.OTHRS.Equals(targetFolder) Then
            subFolderName = "その他"
        End If
        Return subFolderName
    End Function


    Public Function GetFolderPath(Optional ByVal targetFolder As SubFolder = SubFolder.ROOT) As String
        If IS_MODE_COPY Then
            Return GetTempFolderPath(targetFolder)
        Else
            Return GetRealFolderPath(targetFolder)
        End If
    End Function

    Public Function GetDelPhotoFolderPath(Optional ByVal targetFolder As SubFolder = SubFolder.ROOT) As String
        If IS_MODE_COPY Then
            ' In copy mode while photo viewing is on, the three photo folders resolve to the real
            ' location and every other folder stays in the temp copy.
            If IS_MODE_PHOTO_VIEW AndAlso (targetFolder = SubFolder.PHOTO Or targetFolder = SubFolder.PHOTO_DRA Or targetFolder = SubFolder.PHOTO_PIC) Then
                Return GetRealFolderPath(targetFolder)
            Else
                Return GetTempFolderPath(targetFolder)
            End If
        Else
            Return GetRealFolderPath(targetFolder)
        End If
    End Function

    Public Function GetRealFolderPath(Optional ByVal targetFolder As SubFolder = SubFolder.ROOT) As String
        ' For example, an index at C:\Work\業務管理.xml with REPORT_ORI gives C:\Work\報告書\元データ.
        Dim folderPath As String = IO.Path.GetDirectoryName(_RealIndexFilePath)

        If Not (SubFolder.ROOT.Equals(targetFolder)) Then
            folderPath = folderPath + "\" + GetSubFolderName(targetFolder)
        End If
        Return folderPath
    End Function

    Public Function GetTempFolderPath(Optional ByVal targetFolder As SubFolder = SubFolder.ROOT) As String
        ' For example, ...\Temp\FenleDex\ becomes ...\Temp\FenleDex, and then "\写真" is appended
        ' for PHOTO.
        Dim folderPath As String = tempFolderPath.Substring(0, tempFolderPath.Length - 1) ' 終端の区切り文字を削除
        If Not (SubFolder.ROOT.Equals(targetFolder)) Then
            folderPath = folderPath + "\" + GetSubFolderName(targetFolder)
        End If
        Return folderPath
    End Function

    Public Function GetDivideFolderPath(ByVal divOutFolder As String, Optional ByVal targetFolder As SubFolder = SubFolder.ROOT) As String
        Dim folderPath As String = divOutFolder
        If Not (SubFolder.ROOT.Equals(targetFolder)) Then
            ' divOutFolder should have no trailing separator, because one is always added before
            ' the subfolder name.
            folderPath = divOutFolder + "\" + GetSubFolderName(targetFolder)
        End If
        Return folderPath
    End Function

    Public Function getRealIndexXmlPath() As String
        Return _RealIndexFilePath
    End Function

    Public Function GetIndexXMLPath() As String
        Dim indexFilePath As String = ""
        ' In copy mode the name depends on the index kind, and the result is "" if neither flag is
        ' set.
        If IS_MODE_COPY Then
            If M_IndexXML.MODE_Index_D Then
                indexFilePath = tempFolderPath + "業務管理.xml"
            ElseIf M_IndexXML.MODE_Index_C Then
                indexFilePath = tempFolderPath + "工事管理.xml"
            End If
        Else
            indexFilePath = getRealIndexXmlPath()
        End If
        Return indexFilePath
    End Function

    Public Function GetPhotoXMLPath() As String
        ' GetFolderPath is used here, so the photo XML follows copy mode just as the folders do.
        Return GetFolderPath(SubFolder.PHOTO) + "\写真管理.xml"
    End Function

    Public Function GetDrawingXMLPath() As String
        Return GetFolderPath(SubFolder.DRAWING) + "\図面管理.xml"
    End Function

    Public Function GetAppIniFilePath() As String
        Return My.Application.Info.DirectoryPath + "\FenleDex.ini"
    End Function

    Public Function GetAppTrashFolderPath() As String
        Return My.Application.Info.DirectoryPath + "\ゴミ箱"
    End Function

    Public Function GetAppBackupFolderPath() As String
        ' The backup folder is nested inside the trash folder beside the executable.
        Return GetAppTrashFolderPath() + "\退避"
    End Function

    Public Function GetAppDtdFilePath() As String
        Return My.Application.Info.DirectoryPath + "\" + GetDtdFileName()
    End Function

    Public Function GetRealDtdFilePath() As String
        ' The DTD is always looked up next to the real index XML, even in copy mode.
        Dim folderPath As String = IO.Path.GetDirectoryName(_RealIndexFilePath)
        Return folderPath + "\" + GetDtdFileName()
    End Function

    Public Function GetDtdFileName() As String
        Dim dtdFileName As String = ""
        If M_IndexXML.MODE_Index_D Then
            ' VersionStr is compared exactly. Any other value, including an empty one, selects the
            ' 01 DTD, and if neither mode flag is set the name is "".
            If VersionStr = "K2020-04" Then
                dtdFileName = "業務管理03.dtd"
            ElseIf VersionStr = "K2016-02" Then
                dtdFileName = "業務管理02.dtd"
            Else
                dtdFileName = "業務管理01.dtd"
            End If
        ElseIf M_IndexXML.MODE_Index_C Then
            If VersionStr = "K2020-04" Then
                dtdFileName = "工事管理03.dtd"
            ElseIf VersionStr = "K2016-02" Then
                dtdFileName = "工事管理02.dtd"
            Else
                dtdFileName = "工事管理01.dtd"
            End If
        End If
        Return dtdFileName
    End Function

End Module
