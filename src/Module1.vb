' Shared state and helpers for an MDI forms application that keeps photo, drawing and index XML
' data in a project folder tree. The module holds the global forms, datasets and mode flags that
' other code reads. It also holds file helpers that move deleted items into an application trash
' folder, refuse duplicate names, wrong extensions and prohibited characters, read photo dates
' from EXIF, and renumber photo rows while renaming their files. In copy mode the data is edited
' in a temporary copy: CopyToTemporaryFolder fills it at start, and at exit SystemEnd calls
' SaveDataAll and then MODE_Copy_End. MODE_Copy_End's CopyFromTemporaryFolder moves the real
' folder to a backup, copies the temporary tree back, and restores the backup if that fails.
' CopyToTemporaryFolder ends by leaving the empty backup folder that the copy-back step moves data
' into.
Option Explicit On

Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml
Imports WindowsApplication1.M_Excel
Imports WindowsApplication1.M_Path

Imports SHDocVw

Module Module1
    Public MDIParentForm As New MDIParent()
    Public ChildL1 As New FrmTreeView()
    Public ChildR As New Form()
    Public ChildR_D01 As New Form()
    Public ChildR_D02 As New Form()
    Public ChildR_D03 As New Form()
    Public ChildR_D05 As New Form()
    Public ChildR_D07 As New Form()
    Public ChildR_D09 As New Form()
    Public ChildR_D10 As New Form()
    Public ChildR_D11 As New Form()
    Public ChildR_D12 As New Form()
    Public ChildR_D13 As New Form()
    Public ChildAlbum As New Form()
    ''' <summary>
    ''' Not created here; SaveDataAll uses it without a Nothing check, so it has to be assigned
    ''' before SaveDataAll or SystemEnd's save path runs.
    ''' </summary>
    Public SaveForm As FrmMakeIndexXML
    ''' <summary>
    ''' Optional: SaveDataAll writes the drawing XML only when this has been assigned.
    ''' </summary>
    Public SaveForm2 As FrmDrawing
    Public IsCloseMDI As Boolean = False
    Public xmlDoc As New XmlDocument()
    Public dSet_Photo As New DataSet()
    Public dTable_Photo As New DataTable()
    Public dTable_Sanko As New DataTable()
    Public dSet_Drawing As New DataSet()
    Public MODE_NEW As Boolean = False
    ''' <summary>
    ''' Set by CheckKinsoku to the first prohibited character it finds, or to an empty string when
    ''' it finds none.
    ''' </summary>
    Public ErrChar As String = ""
    ''' <summary>
    ''' The brackets make this a regex character class for CheckKinsoku, but IsValidFileName and
    ''' CheckKinsoku's own loop walk the string character by character, so '[' and ']' are in that
    ''' list too: a file name with a bracket is refused, and text with a bracket gets ErrChar set to
    ''' "[" while CheckKinsoku still returns True.
    ''' </summary>
    Private Const CheckStr As String =
            "[①②③④⑤⑥⑦⑧⑨⑩⑪⑫⑬⑭⑮⑯⑰⑱⑲⑳ⅠⅡⅢⅣⅤⅥⅦⅧⅨⅩ㍉㌔㌢㍍㌘㌧㌃㌶㍑㍗㌍㌦㌣㌫㍊㌻㎜㎝㎞㎎㎏㏄㎡㍻〝〟№㏍℡㊤㊥㊦㊧㊨㈱㈲㈹㍾㍽㍼≒≡∫∮∑√⊥∠∟⊿∵∩∪]"
    Public OutputExcel_VirusSoft As String
    Public OutputExcel_VirusDate As String
    Public OutputExcel_PrintNumber As String
    Public OutputExcel_TotalNumber As String
    ''' <summary>
    ''' ReadOnly only stops the field from pointing at another array; callers can still overwrite
    ''' the seven elements themselves.
    ''' </summary>
    Public ReadOnly Daibunrui_Str() As String = {"工事", "測量", "調査", "地質", "広報", "設計", "その他"}


    ''' <summary>
    ''' The End statement stops the process at once and pending Finally blocks do not run, so any
    ''' saving must be finished before this is called.
    ''' </summary>
    Public Sub Sys_End()
        End 'プログラムの完全終了
    End Sub

    ''' <summary>
    ''' Declare without Ansi or Unicode marshals strings as ANSI, matching the "A" entry point;
    ''' lpReturnedString must already hold nSize characters because the API writes into that buffer,
    ''' and the return value is the number of characters copied.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" _
    Alias "GetPrivateProfileStringA" _
(ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpDefault As String, _
    ByVal lpReturnedString As String, _
    ByVal nSize As Integer, _
    ByVal lpFileName As String) As Integer


    ''' <summary>
    ''' Returns the key's value read as an integer, or nDefault when the key is missing.
    ''' </summary>
    Public Declare Function GetPrivateProfileInt Lib "KERNEL32.DLL" _
    Alias "GetPrivateProfileIntA" _
(ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal nDefault As Integer, _
    ByVal lpFileName As String) As Integer


    ''' <summary>
    ''' Returns nonzero on success and zero on failure.
    ''' </summary>
    Public Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" _
    Alias "WritePrivateProfileStringA" _
(ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpString As String, _
    ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' When True, work happens on a temporary copy. This widens IsExistFile_Common's duplicate
    ''' search to the real folders, enables IsXMLfolderOpen, and turns on the second confirmation
    ''' and copy-back in SystemEnd, MODE_Copy_End, and the temporary-folder cleanup in
    ''' CopyToTemporaryFolder's error path.
    ''' </summary>
    Public IS_MODE_COPY As Boolean = True
    ''' <summary>
    ''' Read by CopyFromTemporaryFolder: when True, top-level folders whose names contain 写真 stay in
    ''' the real folder instead of going to the backup.
    ''' </summary>
    Public IS_MODE_PHOTO_VIEW As Boolean = True
    Public VersionStr As String = "K2010-04"

    ''' <summary>
    ''' Arrays used here are 1-based with slot 0 left unused, and the array is ByRef so the caller
    ''' sees it grow. For example, {"", "A", "B"} searched for "C" becomes {"", "A", "B", "C"} and 3
    ''' is returned, while a search for "B" returns 2 and leaves the array unchanged.
    ''' </summary>
    Public Function GetIndex(ByRef MyArry As String(), MyStr As String) As Integer
        '--------------------------------------
        '機能：配列内から指定した文字列の配列上の位置を戻す
        '　　　配列上にない場合は追加する
        '引数：配列,比較文字列
        '　　　MyArry 配列
        '　　　MyStr  　比較文字列
        '戻値：文字列の配列位置
        '--------------------------------------
        Dim breakFlg As Boolean = False
        Dim MyCnt As Integer
        Dim myAredNum As Integer
        GetIndex = 0

        ' An upper bound of 0 is treated as empty: the array is rebuilt without Preserve to two
        ' slots, so anything in slot 0 is dropped, and MyStr lands in slot 1.
        If UBound(MyArry) = 0 Then
            myAredNum = 1
            ReDim MyArry(1)
            MyArry(1) = MyStr
            GetIndex = 1
            Exit Function
        Else
            myAredNum = UBound(MyArry)
            '文字列を戻す
            For MyCnt = 1 To myAredNum
                If MyArry(MyCnt) = MyStr Then
                    breakFlg = True
                    GetIndex = MyCnt
                    Exit For
                End If
            Next
            If (breakFlg = False) Then
                '配列上にないため追加
                ReDim Preserve MyArry(myAredNum + 1)
                MyArry(UBound(MyArry)) = MyStr
                GetIndex = UBound(MyArry)
            End If
        End If
        Exit Function
    End Function

    ''' <summary>
    ''' Collects descendants depth-first in pre-order, where each control is followed by all of its
    ''' own children before its next sibling; top itself is not included. A panel holding a button,
    ''' followed by a label, yields panel, button, label.
    ''' </summary>
    Public Function GetAllControls(ByVal top As Control) As Control()
        Dim arrControls As New ArrayList()
        Dim ctl As Control
        For Each ctl In top.Controls
            'コントロールを配列に追加
            arrControls.Add(ctl)
            'サブコントロールの配列を再帰的に追加
            arrControls.AddRange(GetAllControls(ctl))
        Next
        'ArrayListを配列にして返す
        Return DirectCast( _
            arrControls.ToArray(GetType(Control)), Control())
    End Function

    ''' <summary>
    ''' ファイルまたはフォルダーをゴミ箱フォルダへ移動する
    ''' </summary>
    ''' <param name="stFilePath">削除するファイルまたはフォルダーのパス</param>
    ''' <returns>移動できた場合はTrue</returns>
    Public Function DeleteFile(ByVal stFilePath As String) As Boolean
        ' Nothing is erased; items are moved into GetAppTrashFolderPath under their own name. A
        ' name already there aborts with a message and False. The result stays True when the path
        ' is neither an existing file nor an existing folder, so a missing path counts as deleted.
        DeleteFile = True
        Try
            Dim hFileInfo As New FileInfo(stFilePath)
            Dim hDirInfo As New DirectoryInfo(stFilePath)
            If hFileInfo.Exists Then
                ' Setting Normal replaces all attributes, so hidden or archive flags are lost
                ' along with read-only.
                If ((hFileInfo.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly) Then
                    hFileInfo.Attributes = FileAttributes.Normal
                End If
                If Not File.Exists(GetAppTrashFolderPath() & "\" & hFileInfo.Name) Then
                    hFileInfo.MoveTo(GetAppTrashFolderPath() & "\" & hFileInfo.Name)
                Else
                    MessageBox.Show("同名ファイルがゴミ箱フォルダにあるため削除できません。",
                                    "ファイルの削除", MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation)
                    DeleteFile = False
                    Exit Function
                End If
                hFileInfo = Nothing
                Exit Function
            End If
            ' Reached only when the path is not a file, because every path through the file branch
            ' leaves the function.
            If hDirInfo.Exists Then
                If ((hDirInfo.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly) Then
                    hFileInfo.Attributes = FileAttributes.Normal
                End If
                If Not Directory.Exists(GetAppTrashFolderPath() & "\" & hDirInfo.Name) Then
                    hDirInfo.MoveTo(GetAppTrashFolderPath() & "\" & hDirInfo.Name)
                Else
                    MessageBox.Show("同名フォルダがゴミ箱フォルダにあるため削除できません。",
                                    "フォルダの削除", MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation)
                    DeleteFile = False
                    Exit Function
                End If
                hDirInfo = Nothing
            End If
        Catch ex As Exception
            ' Any exception in either branch, such as a file held open by another process, ends up
            ' here and is reported as a failed deletion.
            MessageBox.Show("ファイルの削除に失敗しました。ファイルを表示中の場合は閉じてから削除を実行してください。",
                            "ファイルの削除", MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            DeleteFile = False
        End Try
    End Function

    ''' <summary>
    ''' フォルダーを再帰的に削除するメソッド
    ''' </summary>
    ''' <param name="stDirPath">削除するフォルダーのパス</param>
    Public Sub DeleteDirectory(ByVal stDirPath As String)
        DeleteDirectory(New DirectoryInfo(stDirPath))
    End Sub

    ''' <summary>
    ''' フォルダーを再帰的に削除するメソッド
    ''' </summary>
    ''' <param name="hDirectoryInfo">削除するフォルダーの情報</param>
    Public Sub DeleteDirectory(ByVal hDirectoryInfo As DirectoryInfo)
        ' Read-only files are cleared first because a recursive DirectoryInfo.Delete refuses
        ' read-only entries. Subfolders are handled by recursion before this folder is deleted, so
        ' each level removes itself after its children.
        Dim hFileInfos() As FileInfo = hDirectoryInfo.GetFiles()
        For Each hFileInfo As FileInfo In hFileInfos
            If ((hFileInfo.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly) Then
                hFileInfo.Attributes = FileAttributes.Normal
            End If
        Next
        Dim hDirInfos() As DirectoryInfo = hDirectoryInfo.GetDirectories()
        For Each hDirInfo As DirectoryInfo In hDirInfos
            DeleteDirectory(hDirInfo)
        Next
        If ((hDirectoryInfo.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly) Then
            ' Replacing the attributes with Directory alone clears read-only on the folder itself
            ' before its own Delete call.
            hDirectoryInfo.Attributes = FileAttributes.Directory
        End If
        ' The recursive delete removes the remaining files; the calls above have already removed
        ' the subfolders.
        hDirectoryInfo.Delete(True)
    End Sub

    ''' <summary>
    ''' ファイルの開放状態を確認する
    ''' </summary>
    ''' <param name="vstrFilePath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckFileUsing(ByVal vstrFilePath As String) As Boolean
        ' Returns True when the file seems in use, judged by whether it can be renamed; a missing
        ' file returns False. For example, a.xml is renamed to a.xml.BK and back, and a lock held
        ' by another process makes the first rename throw. An existing a.xml.BK also makes that
        ' rename throw, which is likewise reported as in use.
        Dim objFileInfo As New System.IO.FileInfo(vstrFilePath)
        ' Saved before the renames because MoveTo updates objFileInfo, whose Name then ends in
        ' .BK, and the second move needs the original name to put the file back.
        Dim strFileName As String = objFileInfo.Name
        '存在チェック
        If Not objFileInfo.Exists Then
            'ファイルが存在していない場合、本処理ではファイルは使用されていない判定とする.
            Return False
        End If
        'ファイル名の変更を試みる. ファイルが開放されていない場合、例外が発生する
        Try
            'リネームを試みる. ファイル使用中の場合、例外が発生する.
            objFileInfo.MoveTo(System.IO.Path.Combine(objFileInfo.DirectoryName, objFileInfo.Name & ".BK"))
            '元のファイル名に戻す
            objFileInfo.MoveTo(System.IO.Path.Combine(objFileInfo.DirectoryName, strFileName))
            'リネームできた場合は、ファイルは使用されていない判定とする
            Return False
        Catch ex As Exception
            'リネームできなかった場合は、ファイルは使用中であるとの判定とする
            Return True
        End Try
    End Function

    ''' <summary>
    ''' 読み取り専用属性を解除する
    ''' </summary>
    ''' <param name="stFilePath">読み取り専用属性を解除するファイルパス</param>
    Public Sub ChangeAttribute_ReadOnly_To_Normal(ByVal stFilePath As String)
        ' Nothing happens when the file is missing; otherwise Normal replaces every attribute, not
        ' just read-only.
        Dim hFileInfo As New FileInfo(stFilePath)
        If hFileInfo.Exists Then
            If ((hFileInfo.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly) Then
                hFileInfo.Attributes = FileAttributes.Normal
            End If
        End If
    End Sub

    ''' <summary>
    ''' ファイルのDragDrop
    ''' </summary>
    ''' <remarks>フォルダーの場合はTrueを返す</remarks>
    Public Function IsFolder_DragDrop(ByVal Filename As String) As Boolean
        ' Besides returning True for a folder, it shows the warning itself; a missing path or a
        ' file returns False without a message.
        IsFolder_DragDrop = False

        'ディレクトリの場合、Trueを返す
        If System.IO.Directory.Exists(Filename) Then
            IsFolder_DragDrop = True
            MessageBox.Show("フォルダを登録することは出来ません。",
                            "ファイルの登録", MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
        End If
    End Function

    ''' <summary>
    ''' Returns True when the file must be refused, and each refusing check shows its own message.
    ''' In PHOTO_PIC and DRAWING, stored names are compared after dropping their first three
    ''' characters, the part that RenameFileName_Photo rewrites. PHOTO_DRA compares names whole.
    ''' </summary>
    Public Function IsExistFile_Common(ByVal Filename As String, SelectFlg As SubFolder) As Boolean
        Dim MyExistFileName As String = ""
        Dim MyFolderPath As String = ""
        Dim MyFileName As String = ""
        Dim MyFileExt As String = ""

        IsExistFile_Common = False

        MyFileName = System.IO.Path.GetFileName(Filename)
        Select Case SelectFlg
            Case SubFolder.PHOTO_PIC
                Dim rootFolder As String = ""
                rootFolder = GetFolderPath(SubFolder.PHOTO_PIC)
                '移動先ファイル名(フルパスを入力）：MyExistFileName
                MyExistFileName = rootFolder & "\" & MyFileName
                If System.IO.Directory.Exists(rootFolder) Then
                    For Each EFilename As String In System.IO.Directory.GetFiles(rootFolder)
                        MyFolderPath = System.IO.Path.GetFileName(EFilename)
                        ' Example: a stored 012IMG_01.JPG compares as IMG_01.JPG, so adding
                        ' IMG_01.JPG is refused even though that exact name is not present.
                        MyFolderPath = MyFolderPath.Substring(3, MyFolderPath.Length - 3)
                        If MyFolderPath = MyFileName Then
                            MessageBox.Show("同名ファイルがすでに存在します。(" & MyFileName & ")",
                                            "ファイルのコピー",
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1,
                                            MessageBoxOptions.DefaultDesktopOnly)
                            IsExistFile_Common = True
                            Exit Function
                        End If
                    Next

                End If

                '削除写真フォルダの参照 (拡張モードで有効)
                If IS_MODE_COPY Then
                    If System.IO.Directory.Exists(GetRealFolderPath(SubFolder.PHOTO_PIC)) Then
                        For Each EFilename As String In System.IO.Directory.GetFiles(GetRealFolderPath(SubFolder.PHOTO_PIC))
                            MyFolderPath = System.IO.Path.GetFileName(EFilename)
                            MyFolderPath = MyFolderPath.Substring(3, MyFolderPath.Length - 3)
                            If MyFolderPath = MyFileName Then
                                MessageBox.Show("同名ファイルがすでに存在します。(" & MyFileName & ")",
                                                "ファイルのコピー",
                                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1,
                                                MessageBoxOptions.DefaultDesktopOnly)
                                IsExistFile_Common = True
                                Exit Function
                            End If
                        Next

                    End If
                End If

                '選択ファイルの拡張子,名称チェック
                MyFileExt = System.IO.Path.GetExtension(Filename)
                ' ToUpper makes the check case-insensitive: photo.jpeg and PHOTO.JPG pass, while
                ' photo.png or a name without an extension is refused.
                If Not (MyFileExt.ToUpper() = ".JPG" Or MyFileExt.ToUpper() = ".JPEG") Then
                    MessageBox.Show("ファイル名称(拡張子)が正しくありません。(" & MyFileName & ")",
                                    "ファイルのコピー", MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation)
                    IsExistFile_Common = True
                    Exit Function
                End If

            Case SubFolder.DRAWING
                Dim rootFolder As String = ""
                rootFolder = GetFolderPath(SubFolder.DRAWING)
                '移動先ファイル名(フルパスを入力）：MyExistFileName
                MyExistFileName = rootFolder & "\" & MyFileName
                If System.IO.Directory.Exists(rootFolder) Then
                    For Each EFilename As String In System.IO.Directory.GetFiles(rootFolder)
                        MyFolderPath = System.IO.Path.GetFileName(EFilename)
                        MyFolderPath = MyFolderPath.Substring(3, MyFolderPath.Length - 3)
                        If MyFolderPath = MyFileName Then
                            MessageBox.Show("同名ファイルがすでに存在します。(" & MyFileName & ")",
                                            "ファイルのコピー",
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1,
                                            MessageBoxOptions.DefaultDesktopOnly)
                            IsExistFile_Common = True
                            ' Exit For instead of Exit Function lets the later existence and name
                            ' checks still run, which may show further messages; the result stays
                            ' True because later code only ever sets True.
                            Exit For
                        End If
                    Next

                End If
            ' Unlike PHOTO_PIC, stored names here are compared in full, without dropping a prefix.
            Case SubFolder.PHOTO_DRA
                Dim rootFolder As String = ""
                rootFolder = GetFolderPath(SubFolder.PHOTO_DRA)
                '移動先ファイル名(フルパスを入力）：MyExistFileName
                MyExistFileName = rootFolder & "\" & MyFileName
                If System.IO.Directory.Exists(rootFolder) Then
                    For Each EFilename As String In System.IO.Directory.GetFiles(rootFolder)
                        MyFolderPath = System.IO.Path.GetFileName(EFilename)
                        If MyFolderPath = MyFileName Then
                            MessageBox.Show("同名ファイルがすでに存在します。(" & MyFileName & ")",
                                            "ファイルのコピー",
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1,
                                            MessageBoxOptions.DefaultDesktopOnly)
                            IsExistFile_Common = True
                            Exit Function
                        End If
                    Next

                End If

                '削除写真フォルダの参照 (拡張モードで有効)
                If IS_MODE_COPY Then
                    If System.IO.Directory.Exists(GetRealFolderPath(SubFolder.PHOTO_DRA)) Then
                        For Each EFilename As String In System.IO.Directory.GetFiles(GetRealFolderPath(SubFolder.PHOTO_DRA))
                            MyFolderPath = System.IO.Path.GetFileName(EFilename)
                            If MyFolderPath = MyFileName Then
                                MessageBox.Show("同名ファイルがすでに存在します。(" & MyFileName & ")",
                                                "ファイルのコピー",
                                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1,
                                                MessageBoxOptions.DefaultDesktopOnly)
                                IsExistFile_Common = True
                                Exit Function
                            End If
                        Next

                    End If
                End If

                '選択ファイルの拡張子,名称チェック
                MyFileExt = System.IO.Path.GetExtension(Filename)
                If Not (MyFileExt.ToUpper() = ".JPG" Or MyFileExt.ToUpper() = ".JPEG") Then
                    MessageBox.Show("ファイル名称(拡張子)が正しくありません。(" & MyFileName & ")",
                                    "ファイルのコピー", MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation)
                    IsExistFile_Common = True
                    Exit Function
                End If

            ' Other folder kinds skip the scans and the extension check and only get the checks
            ' below.
            Case Else
                '移動先ファイル名(フルパスを入力）：MyExistFileName
                MyExistFileName = GetFolderPath(SelectFlg) & "\" & MyFileName
        End Select

        '単一フォルダー内の場合の同名ファイル・フォルダーの有無
        '同一ファイル名の場合
        If File.Exists(MyExistFileName) Then
            MessageBox.Show("同名ファイルがすでに存在します。(" & MyFileName & ")",
                            "ファイルのコピー",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1,
                            MessageBoxOptions.DefaultDesktopOnly)
            IsExistFile_Common = True
        End If
        '同一フォルダー名の場合
        If System.IO.Directory.Exists(MyExistFileName) Then
            MessageBox.Show("同名フォルダがすでに存在します。(" & MyFileName & ")",
                            "フォルダのコピー",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1,
                            MessageBoxOptions.DefaultDesktopOnly)
            IsExistFile_Common = True
        End If

        'ファイル名・パスの文字列チェック
        If Not IsValidFileName(MyExistFileName) Then
            IsExistFile_Common = True
        End If


    End Function

    ''' <summary>
    ''' Returns the EXIF original date-time as yyyy-MM-dd, or the file's creation date when the tag
    ''' is missing or empty. Any failure, such as a file that is not an image or a date in another
    ''' layout, returns an empty string.
    ''' </summary>
    Public Function GetExifDate(ByVal imgFile As String) As String

        GetExifDate = ""

        Dim MyDate As String = ""

        Try
            ' The Using block disposes the bitmap, which releases the lock GDI+ holds on the
            ' source file.
            Using img As New System.Drawing.Bitmap(imgFile)
            For Each PropItem As PropertyItem In img.PropertyItems
                ' Tag 0x9003 is EXIF DateTimeOriginal and type 2 is ASCII; if several items match,
                ' the last one wins.
                If PropItem.Id = &H9003 And PropItem.Type = 2 Then
                    MyDate = Encoding.ASCII.GetString(PropItem.Value)
                    ' EXIF ASCII values end with a NUL byte, which would make ParseExact fail, so
                    ' trailing NULs are trimmed first.
                    MyDate = MyDate.Trim(Chr(0))

                    '日付データ表示書式変換
                    Dim targetDate As DateTime = DateTime.ParseExact(MyDate, "yyyy:MM:dd HH:mm:ss", Nothing)
                    '「2000-06-30」という文字列にする
                    MyDate = targetDate.ToString("yyyy-MM-dd")
                End If

            Next
            End Using

            ' MyDate is non-empty only when the tag was found and parsed, so the creation time is
            ' the fallback for images without the tag.
            If MyDate <> "" Then
                GetExifDate = MyDate
            Else
                MyDate = File.GetCreationTime(imgFile).ToString("yyyy-MM-dd")
                GetExifDate = MyDate
                Exit Function

            End If
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Returns False when the trimmed text contains any character of CheckStr's class, and stores
    ''' the first offender in ErrChar. The loop follows CheckStr's order, not the text's, so text
    ''' holding both ③ and ① reports ①.
    ''' </summary>
    Public Function CheckKinsoku(ByVal MyStr As String) As Boolean
        CheckKinsoku = True
        MyStr = Trim(MyStr)

        If Regex.IsMatch(MyStr, CheckStr) Then
            CheckKinsoku = False
        End If

        ErrChar = ""
        For Each EachChar As Char In CheckStr
            If MyStr.IndexOf(EachChar) > -1 Then
                ErrChar = EachChar.ToString()
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Counts bytes in Shift_JIS, where ASCII takes one byte and full-width characters take two, so
    ''' "ab" followed by one kanji gives 4.
    ''' </summary>
    Public Function LenB(ByVal stTarget As String) As Integer
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function

    ''' <summary>
    ''' 渡されたファイルが使用できない文字を含んでないかチェックする
    ''' </summary>
    ''' <param name="s">ファイル名またはパス</param>
    ''' <returns>ファイル名に相応しいか否か</returns>
    Public Function IsValidFileName(ByVal s As String) As Boolean

        ' Checks the name part against the system's invalid file name characters plus CheckStr,
        ' then the folder part against invalid path characters plus CheckStr. The first hit shows
        ' a message naming the character and returns False.
        Dim buf As String

        'ファイル名に使用できない文字が含まれているかを調べる
        buf = System.IO.Path.GetFileName(s)
        ' CType from String to Char() yields the string's characters, giving one list of
        ' system-invalid characters followed by those of CheckStr.
        Dim invalidFileNameChars() As Char = CType(New String(System.IO.Path.GetInvalidFileNameChars()) & CheckStr, Char())

        'すべてのチェックにパスした場合、渡されたファイル名は適正とする
        IsValidFileName = True

        For Each c As Char In invalidFileNameChars
            If buf.IndexOf(c) > -1 Then
                MessageBox.Show("ファイル名に使用できない文字 " + c.ToString + " が含まれています。",
                                "ファイルの登録", MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
                Return False
            End If
        Next


        'パス名に使用できない文字が含まれているかを調べる
        buf = System.IO.Path.GetDirectoryName(s)

        For Each c As Char In CType(New String(System.IO.Path.GetInvalidPathChars()) & CheckStr, Char())
            If buf.IndexOf(c) > -1 Then
                MessageBox.Show("パス名に使用できない文字 " + c.ToString + " が含まれています。",
                                "ファイルの登録", MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
                IsValidFileName = False
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' True when the cell being validated holds a change. Mono reports no dirty cell while
    ''' validating, so there an edited text that differs from the cell's value counts as changed.
    ''' </summary>
    Public Function IsCellChanged(ByVal dgv As DataGridView, ByVal e As DataGridViewCellValidatingEventArgs) As Boolean
        ' Appending an empty string turns a Nothing cell value into "", so an empty edit text over
        ' a Nothing value does not count as a change.
        Return dgv.IsCurrentCellDirty OrElse (dgv.IsCurrentCellInEditMode AndAlso
            e.FormattedValue.ToString <> dgv.Item(e.ColumnIndex, e.RowIndex).FormattedValue & "")
    End Function

    ''' <summary>
    ''' Sets a process to open a file with its associated program: the shell's "open" verb, or on
    ''' Unix, where Mono would run the file itself, the desktop's opener xdg-open.
    ''' </summary>
    Public Sub SetOpenFile(ByVal info As ProcessStartInfo, ByVal fileName As String)
        ' The path is made absolute and quoted so a name with spaces reaches xdg-open as one
        ' argument. The Verb setting only takes effect when the caller's info has UseShellExecute
        ' set to True.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            info.FileName = "xdg-open"
            info.Arguments = """" & Path.GetFullPath(fileName) & """"
        Else
            info.FileName = fileName
            info.Verb = "open"
        End If
    End Sub

    ''' <summary>
    ''' 指定されたフォルダーが空かどうかを調べる
    ''' </summary>
    ''' <param name="dir">調べるフォルダー</param>
    ''' <returns>空の時はTrue</returns>
    Public Function IsEmptyDirectory(ByVal dir As String) As Boolean

        ' A missing folder is reported as not empty, and so is any error while listing it, so
        ' False means the folder cannot be treated as empty rather than that it has entries.
        If Not System.IO.Directory.Exists(dir) Then
            Return False
        End If

        Dim isEmpty As Boolean = False
        Try
            'サブフォルダとファイルを取得する
            isEmpty = (System.IO.Directory.GetFileSystemEntries(dir).Length = 0)
        Catch
            'エラーの場合は空でないとする
            isEmpty = False
        End Try
        Return isEmpty
    End Function

    ''' <summary>
    ''' Writes each data file in turn: the photo XML, then the index XML, then the drawing XML when
    ''' a drawing form exists, and finally redisplays ChildR. SystemEnd calls this before copying
    ''' the temporary folder back.
    ''' </summary>
    Public Sub SaveDataAll()
        ' 保管データの上書き
        FrmPhotoPIC.MakeXML_D_Photo_Save()

        ' 保管データへの上書き
        SaveForm.Visible = False
        ' D mode takes precedence: with both flags set only the D index is written, and with
        ' neither set no index file is written.
        If M_IndexXML.MODE_Index_D Then
            SaveForm.MakeIndex_D_XML(M_Path.GetIndexXMLPath())
        ElseIf M_IndexXML.MODE_Index_C Then
            SaveForm.MakeIndex_C_XML(M_Path.GetIndexXMLPath())
        End If

        SaveForm.Hide()

        If SaveForm2 IsNot Nothing Then
            SaveForm2.MakeXML_D_Drawing()
            SaveForm2.Hide()
        End If

        If ChildR IsNot Nothing Then
            ChildR.Show()
            ChildR.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Asks before quitting; Yes saves and ends the program, and in copy mode it also copies the
    ''' temporary folder back first. In normal mode No returns to the application, while in copy
    ''' mode No asks again and only a second Yes ends without saving. Any exception while saving or
    ''' copying shows an error and ends the program.
    ''' </summary>
    Public Sub SystemEnd()
        '終了時のデータ保存確認メッセージボックス

        Dim result As DialogResult

        Try
            If Not IS_MODE_COPY Then
                result = MessageBox.Show("データを保存して作成ツールを終了しますか？",
                                   "ツールの終了",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                If (result = DialogResult.Yes) Then
                    SaveDataAll()

                    MessageBox.Show("データを保存しました",
                                        "データの保存",
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Asterisk)
                    Sys_End()
                ElseIf (result = DialogResult.No) Then
                    Exit Sub
                End If

            Else
                result = MessageBox.Show("データを保存して作成ツールを終了しますか？",
                                                   "ツールの終了",
                                                   MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                If (result = DialogResult.Yes) Then

                    SaveDataAll()

                    ' Copies the edited temporary data back to the real folder. Sys_End follows
                    ' whether or not the copy-back succeeded, and a failed copy-back reports
                    ' through its own messages.
                    MODE_Copy_End()


                    Sys_End()
                ElseIf (result = DialogResult.No) Then
                    '保存しない場合、MsgBox「保存は実行されません。本当によろしいですか？」表示
                    Dim result2 As DialogResult

                    result2 = MessageBox.Show("保存は実行されません。本当によろしいですか？",
                                         "ツールの終了",
                                         MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)

                    If (result2 = DialogResult.Yes) Then
                        Sys_End()
                    Else
                        Exit Sub
                    End If


                End If
            End If


        Catch ex As Exception
            result = MessageBox.Show("管理ファイル保存中にエラーが発生しました。保存先が読取専用フォルダでは無いか確認してください。" & vbCrLf &
                                       "管理ファイルを保存せずに作成ツールを終了します。",
                                       "管理ファイルの保存",
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Error)
            If (result = DialogResult.OK) Then
                Sys_End()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Case-insensitive extension check: scan.TIFF and a.jpg give True, while a.png or a name
    ''' without an extension gives False; the list includes the spelling .JPGE as written.
    ''' </summary>
    Public Function IsRasterFile(ByVal MyFileName As String) As Boolean
        'ファイル名称(拡張子)が指定のものかチェック
        'Trueなら指定のファイル
        'Falseなら指定以外のファイル

        Dim MyFileExt As String = ""

        IsRasterFile = False

        MyFileExt = System.IO.Path.GetExtension(MyFileName)
        If (MyFileExt.ToUpper() = ".TIF" Or MyFileExt.ToUpper() = ".TIFF" Or MyFileExt.ToUpper() = ".JPG" Or MyFileExt.ToUpper() = ".JPEG" Or MyFileExt.ToUpper() = ".JPGE" Or MyFileExt.ToUpper() = ".SAF") Then
            IsRasterFile = True
        End If
    End Function

    ''' <summary>
    ''' Renumbers sortTargetTable's rows in their current order. Each row's Num becomes its 1-based
    ''' position, the first three characters of FileNameE are replaced by a prefix built from that
    ''' position, and the matching file is renamed through FrmPhotoPIC.RenamePhotoFile. A wait
    ''' dialog shows progress while the parent form is disabled.
    ''' </summary>
    Public Sub RenameFileName_Photo(ByVal MyParentFrm As Form, ByRef sortTargetTable As DataTable)
        Dim myWaitDialogForm As New WaitDialog
        Try
            Dim MyDBayashi As String
            Dim MyCnt As Integer = 0
            Dim BeforeFName As String = ""
            Dim AfterFName As String = ""

            Dim total As Integer

            ' The progress range comes from dTable_Photo's row count while the loop runs over
            ' sortTargetTable, so the bar matches the loop only when both tables hold the same
            ' number of rows.
            total = dTable_Photo.Rows.Count
            myWaitDialogForm.Owner = MyParentFrm
            myWaitDialogForm.MainMsg = "処理中"
            myWaitDialogForm.SubMsg = "写真データセット中……"

            myWaitDialogForm.ProgressMax = total
            myWaitDialogForm.ProgressMin = 0
            myWaitDialogForm.ProgressStep = 1
            myWaitDialogForm.ProgressValue = 0

            MyParentFrm.Enabled = False
            myWaitDialogForm.Show()

            For MyIns As Integer = 0 To sortTargetTable.Rows.Count - 1
                MyCnt = MyCnt + 1
                '並び順の値をカウントする
                If MyCnt >= 1000 Then
                    ' Counts of 1000 and up keep the prefix three characters long by turning the
                    ' hundreds into a letter: 1000 gives Chr(10 + 55) = "A" plus "00", that is
                    ' A00; 1234 gives C34; 3599 gives Z99. Letters follow digits in character
                    ' order, so these prefixes sort after 999.
                    MyDBayashi = Chr(Fix((MyCnt / 100)) + 55)
                    MyDBayashi = MyDBayashi & Format(MyCnt, "0000").Substring(2, 2)
                Else
                    ' Below 1000 the prefix is zero-padded, so 7 gives 007.
                    MyDBayashi = Format(MyCnt, "000")
                End If

                '重複があってはいけない主キーFileNameEの再設定
                BeforeFName = sortTargetTable.Rows(MyIns)("FileNameE").ToString()
                ' Names of three characters or fewer get the prefix in front instead of having
                ' their start replaced, so "ab" becomes "001ab" for the first row.
                If sortTargetTable.Rows(MyIns)("FileNameE").ToString().Length > 3 Then
                    sortTargetTable.Rows(MyIns)("FileNameE") = MyDBayashi & sortTargetTable.Rows(MyIns)("FileNameE").ToString().Substring(3)
                Else
                    sortTargetTable.Rows(MyIns)("FileNameE") = MyDBayashi & sortTargetTable.Rows(MyIns)("FileNameE").ToString()
                End If
                AfterFName = sortTargetTable.Rows(MyIns)("FileNameE").ToString()

                sortTargetTable.Rows(MyIns)("Num") = MyCnt

                'フォルダ内の実ファイル名の名称変更 ==============================
                FrmPhotoPIC.RenamePhotoFile(BeforeFName, AfterFName)

                '中止キー押下判定
                If myWaitDialogForm.IsAborting Then
                    Exit For
                End If

                If 0 <> total Then
                    ' The percentage uses the 0-based index, so with 200 rows the row at index 50
                    ' shows 25% (50 / 200).
                    myWaitDialogForm.ProgressMsg = ((CInt(MyIns * 100 / total)).ToString + "%　（" + MyIns.ToString + " / " & total & " 件）")
                End If
                ' DoEvents lets the dialog repaint and receive its abort click while the loop runs
                ' on the UI thread and the parent form is disabled.
                System.Windows.Forms.Application.DoEvents()

                myWaitDialogForm.PerformStep()
            Next
            ' The dialog's own DialogResult, not the loop's early exit, decides which closing
            ' message is shown.
            If (DialogResult.Abort = myWaitDialogForm.DialogResult) Then
                myWaitDialogForm.SubMsg = "処理を中断しました。"
            Else
                myWaitDialogForm.SubMsg = "処理を完了しました。"
                myWaitDialogForm.ProgressMsg = ("100" + "%　（" & total & " / " & total & " 件）")
            End If
            System.Windows.Forms.Application.DoEvents()
            MyParentFrm.Activate()
            myWaitDialogForm.Close()
            MyParentFrm.Enabled = True
        Catch ex As Exception
            ' Rows and files renamed before the failure stay changed; the handler only logs,
            ' closes the dialog and re-enables the parent.
            ErrorLog.WriteErrorLog(ex.ToString, Nothing)
            MessageBox.Show(ex.Message + "エラーの詳細はLogフォルダに保存されました。", "エラー")
            myWaitDialogForm.Close()
            MyParentFrm.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Prepares copy mode. It removes any old backup folder, then copies the photo XML, the index
    ''' XML with its optional DTD files, and the mode's folders from the real root to the temporary
    ''' root. It then creates an empty backup folder for CopyFromTemporaryFolder. Any failure ends
    ''' the program, after the temporary copy is removed in copy mode.
    ''' </summary>
    Public Sub CopyToTemporaryFolder()
        Dim realRoot As Object = GetRealFolderPath(SubFolder.ROOT)
        Dim tempRoot As Object = GetTempFolderPath(SubFolder.ROOT)
        Try
            'Appバックアップフォルダを削除
            If Directory.Exists(GetAppBackupFolderPath) Then
                ' Deleted permanently, not to the recycle bin; the call at the end of this method
                ' creates it again.
                My.Computer.FileSystem.DeleteDirectory(GetAppBackupFolderPath, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently, FileIO.UICancelOption.DoNothing)
            End If

            '一時フォルダへのコピー
            Directory.CreateDirectory(GetTempFolderPath(SubFolder.ROOT))

            ' The photo XML is optional. File.Copy carries over the source's attributes, so a
            ' read-only source would leave a read-only copy, which the next call clears.
            If System.IO.File.Exists(realRoot & "\写真\写真管理.xml") Then
                System.IO.Directory.CreateDirectory(GetTempFolderPath(SubFolder.PHOTO))
                System.IO.File.Copy(realRoot & "\写真\写真管理.xml", tempRoot & "\写真\写真管理.xml", True)
                ChangeAttribute_ReadOnly_To_Normal(tempRoot & "\写真\写真管理.xml")
            End If

            If MODE_Index_D Then
                ' The index XML is not checked for existence: if it is missing, File.Copy throws
                ' and the catch block ends the program.
                System.IO.File.Copy(realRoot & "\業務管理.xml", tempRoot & "\業務管理.xml", True)

                ' Each DTD file is copied only when present.
                If System.IO.File.Exists(realRoot & "\業務管理01.dtd") Then
                    System.IO.File.Copy(realRoot & "\業務管理01.dtd", tempRoot & "\業務管理01.dtd", True)
                End If
                If System.IO.File.Exists(realRoot & "\業務管理02.dtd") Then
                    System.IO.File.Copy(realRoot & "\業務管理02.dtd", tempRoot & "\業務管理02.dtd", True)
                End If
                If System.IO.File.Exists(realRoot & "\業務管理03.dtd") Then
                    System.IO.File.Copy(realRoot & "\業務管理03.dtd", tempRoot & "\業務管理03.dtd", True)
                End If


                If System.IO.Directory.Exists(GetRealFolderPath(SubFolder.DRAWING)) Then
                    ' Overwrite True replaces matching files already in the temporary tree.
                    My.Computer.FileSystem.CopyDirectory(GetRealFolderPath(SubFolder.DRAWING), GetTempFolderPath(SubFolder.DRAWING), True)
                End If

                If Directory.Exists(GetRealFolderPath(SubFolder.REPORT)) Then
                    My.Computer.FileSystem.CopyDirectory(GetRealFolderPath(SubFolder.REPORT), GetTempFolderPath(SubFolder.REPORT), True)
                End If

                If Directory.Exists(GetRealFolderPath(SubFolder.BORING)) Then
                    My.Computer.FileSystem.CopyDirectory(GetRealFolderPath(SubFolder.BORING), GetTempFolderPath(SubFolder.BORING), True)
                End If

            End If

            ' Not an ElseIf: with both flags set, both sets of files and folders are copied.
            If MODE_Index_C Then
                System.IO.File.Copy(realRoot & "\工事管理.xml", tempRoot & "\工事管理.xml", True)

                If System.IO.File.Exists(realRoot & "\工事管理01.dtd") Then
                    System.IO.File.Copy(realRoot & "\工事管理01.dtd", tempRoot & "\工事管理01.dtd", True)
                End If
                If System.IO.File.Exists(realRoot & "\工事管理02.dtd") Then
                    System.IO.File.Copy(realRoot & "\工事管理02.dtd", tempRoot & "\工事管理02.dtd", True)
                End If
                If System.IO.File.Exists(realRoot & "\工事管理03.dtd") Then
                    System.IO.File.Copy(realRoot & "\工事管理03.dtd", tempRoot & "\工事管理03.dtd", True)
                End If

                If Directory.Exists(GetRealFolderPath(SubFolder.DRAWING)) Then
                    My.Computer.FileSystem.CopyDirectory(GetRealFolderPath(SubFolder.DRAWING), GetTempFolderPath(SubFolder.DRAWING), True)
                End If

                If Directory.Exists(GetRealFolderPath(SubFolder.BORING)) Then
                    My.Computer.FileSystem.CopyDirectory(GetRealFolderPath(SubFolder.BORING), GetTempFolderPath(SubFolder.BORING), True)
                End If

                If Directory.Exists(GetRealFolderPath(SubFolder.OTHRS)) Then
                    My.Computer.FileSystem.CopyDirectory(GetRealFolderPath(SubFolder.OTHRS), GetTempFolderPath(SubFolder.OTHRS), True)
                End If
            End If

            ' Created empty at the end so the copy-back step has a folder to move the real data
            ' into.
            Directory.CreateDirectory(GetAppBackupFolderPath)
        Catch ex As Exception
            ErrorLog.WriteErrorLog(ex.ToString, Nothing)
            MessageBox.Show(ex.Message & "エラーの詳細はLogフォルダに保存されました。", "エラー")
            MessageBox.Show("成果品フォルダの読み込みに失敗したため、終了します。", "エラー")
            If (IS_MODE_COPY) Then
                If Directory.Exists(GetTempFolderPath(SubFolder.ROOT)) Then
                    Try
                        ' The temporary copy goes to the recycle bin and any error here is
                        ' ignored, since the program ends next anyway.
                        My.Computer.FileSystem.DeleteDirectory(GetTempFolderPath(SubFolder.ROOT), FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin, FileIO.UICancelOption.DoNothing)
                    Catch
                        'NOP
                    End Try
                End If
            End If
            Sys_End()
        End Try
    End Sub
    ''' <summary>
    ''' Checks only in copy mode and returns False without checking otherwise. It looks through the
    ''' open shell windows for one showing the real root folder, shows a message for such a window
    ''' and returns True. Windows holding an HTML document are skipped.
    ''' </summary>
    Public Function IsXMLfolderOpen() As Boolean
        ' 編集モードの場合に限りチェックを行う。
        If (Not IS_MODE_COPY) Then
            Return False
        End If

        Dim wDispatch As New SHDocVw.ShellWindows()
        Dim swElem As Object = Nothing
        For Each swElem In wDispatch
            If TypeName(swElem.Document) = "HTMLDocumentClass" Then
                'スキップ
            ElseIf (swElem.LocationURL <> "") Then
                If swElem.LocationURL.ToString.Replace("/", "\").IndexOf(GetRealFolderPath(SubFolder.ROOT)) > 0 Then
                    '保管フォルダをエクスプローラで開いている場合はエラー
                    MessageBox.Show("保管領域にデータを戻せませんでした。" & vbCrLf & "管理ファイルのあるフォルダをエクスプローラで開いている場合は閉じてください。", "データ退避エラー")
                    ' Both COM references are passed to MRComObject before returning, on this path
                    ' and after the loop.
                    MRComObject(swElem, False)
                    MRComObject(wDispatch, False)
                    Return True
                End If
            End If
        Next

        MRComObject(swElem, False)
        MRComObject(wDispatch, False)
        Return False

    End Function

    ''' <summary>
    ''' Copies the edited temporary tree back to the real root, keeping a backup to restore from.
    ''' The real data first moves to the backup folder: the whole root, or in photo-view mode only
    ''' the top-level folders without 写真 in their name. The temporary tree is then copied over the
    ''' real root and the backup deleted. Returns True only when every step finished.
    ''' </summary>
    Public Function CopyFromTemporaryFolder() As Boolean
        ' Records how far the work got: 2 and 3 mean data was moved to the backup, and 4 that the
        ' copy back had started, so the catch block knows whether the backup must be moved back.
        Dim backupStep As Integer = 0
        CopyFromTemporaryFolder = False
        Try
            If Not Directory.Exists(GetAppBackupFolderPath) Then Directory.CreateDirectory(GetAppBackupFolderPath()) '無ければ作る。
            ' When the temporary and real roots are the same path nothing is moved or copied, and
            ' only the backup folder is removed.
            If GetTempFolderPath(SubFolder.ROOT) <> GetRealFolderPath(SubFolder.ROOT) Then
                If (IS_MODE_PHOTO_VIEW = False) Then
                    backupStep = 2
                    My.Computer.FileSystem.MoveDirectory(GetRealFolderPath(SubFolder.ROOT), GetAppBackupFolderPath, FileIO.UIOption.AllDialogs) 'バックアップフォルダへ全てを移動
                Else
                    backupStep = 3
                    '高速モードでは写真フォルダを残す。
                    For Each dirs As String In System.IO.Directory.GetDirectories(GetRealFolderPath(SubFolder.ROOT), "*", SearchOption.TopDirectoryOnly)
                        ' Only folders are moved here, so files lying directly in the root stay
                        ' and are overwritten by the copy below.
                        If (Path.GetFileName(dirs).IndexOf("写真") = -1) Then
                            My.Computer.FileSystem.MoveDirectory(dirs, GetAppBackupFolderPath & "\" & (New DirectoryInfo(dirs).Name), FileIO.UIOption.AllDialogs) 'バックアップフォルダへ全てを移動
                        End If
                    Next
                End If
                System.Threading.Thread.Sleep(1000)
                backupStep = 4
                ' Overwrite True lets the copy replace files that stayed behind, such as those in
                ' photo folders kept in photo-view mode.
                My.Computer.FileSystem.CopyDirectory(GetTempFolderPath(SubFolder.ROOT), GetRealFolderPath(SubFolder.ROOT), True)
            End If
            If Directory.Exists(GetAppBackupFolderPath) Then My.Computer.FileSystem.DeleteDirectory(GetAppBackupFolderPath, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently, FileIO.UICancelOption.DoNothing)
        Catch err As UnauthorizedAccessException
            ErrorLog.WriteErrorLog(err.ToString, Nothing)
            MessageBox.Show("ファイルコピーを失敗しました。" & vbCrLf & "作業フォルダをエクスプローラ等で開いている場合は閉じてください。", "エラー")
            ' An access failure at any step moves the backup back over the real root with
            ' overwrite and returns False.
            My.Computer.FileSystem.MoveDirectory(GetAppBackupFolderPath, GetRealFolderPath(SubFolder.ROOT), True)
            Exit Function
        Catch ex As Exception
            ErrorLog.WriteErrorLog(ex.ToString, Nothing)
            MessageBox.Show(ex.Message & "エラーの詳細はLogフォルダに保存されました。", "エラー")
            ' Other failures restore the backup only once data has been moved into it; before that
            ' the real folder is untouched and False is returned.
            Select Case backupStep
                Case 2, 3, 4
                    My.Computer.FileSystem.MoveDirectory(GetAppBackupFolderPath, GetRealFolderPath(SubFolder.ROOT), True)
                Case Else
                    Exit Function
            End Select
            Exit Function
        End Try
        CopyFromTemporaryFolder = True

    End Function
    ''' <summary>
    ''' Runs only in copy mode. The temporary folder is removed and the saved message shown only
    ''' after a successful copy-back, so after a failure the edits remain in the temporary folder.
    ''' </summary>
    Public Sub MODE_Copy_End()

        '全体処理中なので保管フォルダの再読み込みは行わない
        If IS_MODE_COPY = True Then
            If CopyFromTemporaryFolder Then
                If Directory.Exists(GetTempFolderPath(SubFolder.ROOT)) Then
                    My.Computer.FileSystem.DeleteDirectory(GetTempFolderPath(SubFolder.ROOT), FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin, FileIO.UICancelOption.DoNothing)
                End If
                MessageBox.Show("データを保存しました", "データの保存", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        End If
    End Sub

End Module
