' Splits the working folder's files across numbered disc folders, each sized for a CD or DVD, and
' copies every file into the matching subfolder of its disc. The user picks a target through
' SelectDivideFolder. cmdOutput_Click checks that target before calling DiscDivide, which lists
' and sorts all files under the root and fills discs in order until the size limit is passed,
' calling GetDivideFolder to build each disc's folder skeleton. DiscDivide then writes the shared
' xmlDoc into every disc with that disc's media number and the media total, and resets both values
' to 1 in memory afterwards. The form reads state it does not declare: xmlDoc, VersionStr and the
' MODE_Index_D and MODE_Index_C flags.
Option Strict Off
Option Explicit On


Imports System.IO
Imports System.Text
Imports System.Xml

Public Class FrmDiscDivide

    Private Sub FrmDiscDivide_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The output button starts enabled only when the folder box already holds text. The label
        ' shows the total size of everything under the real root folder, as computed by
        ' CalcFileSizeALL.
        If txtFolder.Text = "" Then
            cmdOutput.Enabled = False
        Else
            cmdOutput.Enabled = True
        End If
        Label1.Text = "合計ファイルサイズ：" & CalcFileSizeALL(GetRealFolderPath(SubFolder.ROOT))

    End Sub

    Private Sub cmdOpen_Click(sender As Object, e As EventArgs) Handles cmdOpen.Click

        SelectDivideFolder()

    End Sub

    Private Sub cmdEnd_Click(sender As Object, e As EventArgs) Handles cmdEnd.Click
        Me.Close()
    End Sub

    Private Sub cmdOutput_Click(sender As Object, e As EventArgs) Handles cmdOutput.Click

        With Me

            ' An empty box does nothing. The working folder itself is refused, because the disc
            ' folders would otherwise be created inside the tree being divided.
            Select Case .txtFolder.Text

                Case ""
                Case GetFolderPath(SubFolder.ROOT)
                    MessageBox.Show("作業フォルダを分割先にすることはできません。", "分割先の選択", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Case Else
                    ' OrElse short-circuits, so the confirmation only appears when the target
                    ' already has entries, and any answer other than No proceeds. Existing files
                    ' of the same name are overwritten later, because every File.Copy passes True.
                    If Directory.GetFileSystemEntries(.txtFolder.Text).Length = 0 OrElse MessageBox.Show("指定したフォルダは空ではありません。出力しますか？", "分割出力", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.No Then
                        If .optCD.Checked Then
                            DiscDivide("CD")
                        End If
                        If .optDVD.Checked Then
                            DiscDivide("DVD")
                        End If
                    End If
            End Select

        End With

    End Sub


    Private Sub SelectDivideFolder()

        FolderBrowserDialog1.Description = "データを分割保存するフォルダを指定してください。"
        ' The dialog root is My Documents only when the default folder is exactly that path;
        ' otherwise it is My Computer. Either way the preselected default path lies under the
        ' chosen root.
        If GetDefaultFolder() = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments).ToString Then
            FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.MyDocuments
        Else
            FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.MyComputer
        End If
        FolderBrowserDialog1.SelectedPath = GetDefaultFolder()

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtFolder.Text = FolderBrowserDialog1.SelectedPath

            ' The button is enabled only after a confirmed, non-empty choice; cancelling leaves
            ' both the box and the button as they were.
            If txtFolder.Text <> "" Then
                cmdOutput.Enabled = True
            End If
            FolderBrowserDialog1.Dispose()
        End If

    End Sub

    Private Sub DiscDivide(ByVal DiscOption As String)

        Dim XMLFilePath As String
        Dim DiscMaxSize As Double

        Dim SourcePath As String
        Dim DestPath As String
        Dim xmlFileName As String

        Dim FileCount As Integer
        Dim FileAllCount As Integer

        Dim nowSize As Double
        Dim sumSize As Double

        Dim DiscNumber As Integer
        Dim DivideFolder As String

        ' DiscNumber counts the disc being filled, starting at disc1. sumSize holds the bytes
        ' already assigned to that disc.
        DiscNumber = 1
        DiscMaxSize = 0
        sumSize = 0

        XMLFilePath = ""
        SourcePath = ""
        DestPath = ""

        Cursor.Current = Cursors.WaitCursor

        Try

            Select Case DiscOption
                Case "CD"
                    ' Limits are in bytes: 610 MiB is 639,631,360, and 4.3 GiB is 4,617,089,843.2.
                    ' The 4.3 factor makes that product a Double.
                    DiscMaxSize = 610 * 1024 * 1024
                Case "DVD"
                    DiscMaxSize = 4.3 * 1024 * 1024 * 1024
                Case Else

            End Select


            Dim Files() As String

            Files = Nothing
            Files = Directory.GetFiles(GetRealFolderPath(SubFolder.ROOT), "*", SearchOption.AllDirectories)
            ' Joined below the root with "\" as GetRealFolderPath joins, which Mono's GetFiles does not.
            Dim RootPath As String = GetRealFolderPath(SubFolder.ROOT)
            For i As Integer = 0 To Files.Length - 1
                Files(i) = RootPath & Files(i).Substring(RootPath.Length).Replace("/", "\")
            Next

            ' Sorting makes discs fill in path order, so files from one folder tend to stay
            ' together on consecutive discs.
            Array.Sort(Files)

            ' disc1 is created before the loop, so the first file always has a destination even
            ' when no split ever happens.
            DivideFolder = GetDivideFolder(DiscNumber)

            For FileCount = 0 To Files.Length - 1

                Dim fs As New System.IO.FileInfo(Files(FileCount))

                nowSize = fs.Length
                sumSize = sumSize + nowSize

                ' A disc is closed only once adding the current file would exceed the limit; that
                ' file then opens the next disc. With a 610 MiB CD and files of 400 and 300 MiB:
                ' 400 fits, 700 exceeds, so disc2 starts with sumSize 300. A file larger than the
                ' limit still goes alone onto a fresh disc.
                If sumSize > DiscMaxSize Then
                    DiscNumber += 1
                    DivideFolder = GetDivideFolder(DiscNumber)

                    sumSize = nowSize
                End If

                DestPath = Path.GetFileName(Files(FileCount))

                ' The first case whose folder path occurs anywhere in the file path wins. A more
                ' specific folder must therefore be tested before any folder whose path is
                ' contained in it, as REPORT_ORI is tested before REPORT.
                Select Case True

                    Case Files(FileCount).IndexOf(GetRealFolderPath(SubFolder.PHOTO_PIC)) >= 0
                        DestPath = GetDivideFolderPath(DivideFolder, SubFolder.PHOTO_PIC) & "\" & DestPath

                    Case Files(FileCount).IndexOf(GetRealFolderPath(SubFolder.PHOTO_DRA)) >= 0
                        DestPath = GetDivideFolderPath(DivideFolder, SubFolder.PHOTO_DRA) & "\" & DestPath

                    Case Files(FileCount).IndexOf(GetRealFolderPath(SubFolder.DRAWING)) >= 0
                        DestPath = GetDivideFolderPath(DivideFolder, SubFolder.DRAWING) & "\" & DestPath

                    Case Files(FileCount).IndexOf(GetRealFolderPath(SubFolder.REPORT_ORI)) >= 0
                        DestPath = GetDivideFolderPath(DivideFolder, SubFolder.REPORT_ORI) & "\" & DestPath

                    Case Files(FileCount).IndexOf(GetRealFolderPath(SubFolder.REPORT)) >= 0
                        DestPath = GetDivideFolderPath(DivideFolder, SubFolder.REPORT) & "\" & DestPath

                    Case Files(FileCount).IndexOf(GetRealFolderPath(SubFolder.BORING_BED)) >= 0
                        DestPath = GetDivideFolderPath(DivideFolder, SubFolder.BORING_BED) & "\" & DestPath

                    Case Files(FileCount).IndexOf(GetRealFolderPath(SubFolder.BORING_BRG)) >= 0
                        DestPath = GetDivideFolderPath(DivideFolder, SubFolder.BORING_BRG) & "\" & DestPath

                    Case Files(FileCount).IndexOf(GetRealFolderPath(SubFolder.BORING_STB)) >= 0
                        ' Files under BORING_STB are copied only when VersionStr equals this exact
                        ' value; otherwise they are skipped, matching GetDivideFolder, which
                        ' creates that folder only under the same condition.
                        If VersionStr = "K2020-04" Then
                            DestPath = GetDivideFolderPath(DivideFolder, SubFolder.BORING_STB) & "\" & DestPath
                        Else
                            DestPath = ""
                        End If

                    Case Files(FileCount).IndexOf(GetRealFolderPath(SubFolder.BORING_OTHRS)) >= 0
                        DestPath = GetDivideFolderPath(DivideFolder, SubFolder.BORING_OTHRS) & "\" & DestPath
                        Dim RelativePath As String
                        ' Cutting the folder's length off the source path keeps its nested
                        ' structure. For example, a folder path O and a file O\sub\x.pdf give
                        ' "\sub\x.pdf", which is appended to the disc's folder. The intermediate
                        ' directories are then created, because GetDivideFolder builds only the
                        ' top level.
                        RelativePath = Files(FileCount).Substring(GetRealFolderPath(SubFolder.BORING_OTHRS).Length)
                        DestPath = GetDivideFolderPath(DivideFolder, SubFolder.BORING_OTHRS) & RelativePath
                        Dim tmpPath As String
                        tmpPath = Path.GetDirectoryName(DestPath)

                        If Directory.Exists(tmpPath) = False Then
                            Call Directory.CreateDirectory(tmpPath)
                        End If

                    Case Files(FileCount).IndexOf(GetRealFolderPath(SubFolder.OTHRS)) >= 0
                        Dim RelativePath As String 'その他フォルダに格納されているフォルダ構成を移行するための変数
                        RelativePath = Files(FileCount).Substring(GetRealFolderPath(SubFolder.OTHRS).Length)

                        DestPath = GetDivideFolderPath(DivideFolder, SubFolder.OTHRS) & RelativePath
                        Dim tmpPath As String
                        tmpPath = Path.GetDirectoryName(DestPath)

                        If Directory.Exists(tmpPath) = False Then
                            Call Directory.CreateDirectory(tmpPath)
                        End If

                    Case Else
                        DestPath = ""
                End Select


                ' An empty DestPath means the file matched no known folder, or was excluded, and
                ' is left out of every disc.
                If DestPath <> "" Then
                    Call File.Copy(Files(FileCount), DestPath, True)
                End If
            Next


        Catch ex As Exception
            ' Any failure in listing, creating or copying ends the whole output here. Files
            ' already copied stay in place, and no XML is written.
            MessageBox.Show("指定したフォルダには出力できません。" & vbCrLf & "ファイルの書き込みができることを確認してください", "分割出力フォルダ指定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Cursor.Current = Cursors.Default
            Exit Sub
        End Try

        Dim xmlnodeTmp As XmlElement
        Dim oNodeList As XmlNodeList
        xmlnodeTmp = xmlDoc.DocumentElement

        xmlFileName = GetDtdFileName()

        ' After the loop, DiscNumber is the number of discs used, so it serves as both the loop
        ' bound and the total written into each index.
        FileAllCount = DiscNumber

        ' GetDivideFolder is called again only to obtain each disc's path; its folders already
        ' exist, but the photo and drawing XML are copied again.
        For FileCount = 1 To FileAllCount

            DivideFolder = GetDivideFolder(FileCount)

            oNodeList = xmlnodeTmp.GetElementsByTagName("メディア番号")

            If oNodeList.Count > 0 Then
                ' With Option Strict Off, the Integer values are converted to text implicitly when
                ' assigned to InnerText.
                oNodeList.Item(0).InnerText = FileCount
            End If
            oNodeList = xmlnodeTmp.GetElementsByTagName("メディア総枚数")
            If oNodeList.Count > 0 Then
                oNodeList.Item(0).InnerText = DiscNumber
            End If

            ' If both flags are set, the second assignment wins, so the file name for MODE_Index_C
            ' is used.
            If MODE_Index_D = True Then
                XMLFilePath = DivideFolder & "\業務管理.xml"
            End If

            If MODE_Index_C = True Then
                XMLFilePath = DivideFolder & "\工事管理.xml"
            End If

            Call File.Copy(GetIndexXMLPath(), XMLFilePath, True)

            Dim writer As XmlTextWriter
            ' XmlTextWriter recreates the file just copied, so the disc ends up holding xmlDoc's
            ' current content, including the media numbers, encoded as Shift_JIS.
            writer = New XmlTextWriter(XMLFilePath, System.Text.Encoding.GetEncoding("Shift_Jis"))

            Try

                xmlDoc.PreserveWhitespace = True
                writer.Formatting = Formatting.Indented
                writer.Indentation = 4

                DestPath = DivideFolder & "\" & xmlFileName
                ' The DTD named by GetDtdFileName is taken from GetFolderPath's root and placed
                ' next to the index on every disc.
                SourcePath = GetFolderPath(SubFolder.ROOT) & "\" & xmlFileName

                xmlDoc.Save(writer)

                Call File.Copy(SourcePath, DestPath, True)

            Catch ex As Exception
                MessageBox.Show("指定したフォルダには出力できません。" & vbCrLf & "ファイルの書き込みができることを確認してください", "分割出力フォルダ指定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Cursor.Current = Cursors.Default
                Exit Sub
            Finally
                ' Finally runs even on the Exit Sub in the Catch. The writer is therefore closed,
                ' and the in-memory media number and total go back to 1 whether or not this disc
                ' succeeded.
                writer.Close()
                oNodeList = xmlnodeTmp.GetElementsByTagName("メディア番号")
                If oNodeList.Count > 0 Then
                    oNodeList.Item(0).InnerText = 1
                End If
                oNodeList = xmlnodeTmp.GetElementsByTagName("メディア総枚数")
                If oNodeList.Count > 0 Then
                    oNodeList.Item(0).InnerText = 1
                End If

            End Try
        Next


        Cursor.Current = Cursors.Default
        MessageBox.Show(txtFolder.Text & "に出力しました。", "分割出力", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)


    End Sub

    ''' <summary>
    ''' Returns txtFolder\discN, creating that folder and its standard subfolders when missing, so
    ''' the call can be repeated for the same disc. REPORT folders are added only for MODE_Index_D,
    ''' OTHRS only for MODE_Index_C, and BORING_STB only for one VersionStr value.
    ''' </summary>
    Private Function GetDivideFolder(ByVal DiscNumber As Integer) As String

        GetDivideFolder = ""

        Dim DiscFolder As String

        DiscFolder = "disc" & DiscNumber

        GetDivideFolder = txtFolder.Text & "\" & DiscFolder
        If Directory.Exists(GetDivideFolder) = False Then
            Call Directory.CreateDirectory(GetDivideFolder)
        End If

        If Directory.Exists(GetDivideFolderPath(GetDivideFolder, SubFolder.PHOTO)) = False Then
            Call Directory.CreateDirectory(GetDivideFolderPath(GetDivideFolder, SubFolder.PHOTO))
        End If

        If Directory.Exists(GetDivideFolderPath(GetDivideFolder, SubFolder.PHOTO_PIC)) = False Then
            Call Directory.CreateDirectory(GetDivideFolderPath(GetDivideFolder, SubFolder.PHOTO_PIC))
        End If

        If Directory.Exists(GetDivideFolderPath(GetDivideFolder, SubFolder.PHOTO_DRA)) = False Then
            Call Directory.CreateDirectory(GetDivideFolderPath(GetDivideFolder, SubFolder.PHOTO_DRA))
        End If

        If Directory.Exists(GetDivideFolderPath(GetDivideFolder, SubFolder.DRAWING)) = False Then
            Call Directory.CreateDirectory(GetDivideFolderPath(GetDivideFolder, SubFolder.DRAWING))
        End If

        If Directory.Exists(GetDivideFolderPath(GetDivideFolder, SubFolder.BORING)) = False Then
            Call Directory.CreateDirectory(GetDivideFolderPath(GetDivideFolder, SubFolder.BORING))
        End If

        If Directory.Exists(GetDivideFolderPath(GetDivideFolder, SubFolder.BORING_BED)) = False Then
            Call Directory.CreateDirectory(GetDivideFolderPath(GetDivideFolder, SubFolder.BORING_BED))
        End If

        If Directory.Exists(GetDivideFolderPath(GetDivideFolder, SubFolder.BORING_BRG)) = False Then
            Call Directory.CreateDirectory(GetDivideFolderPath(GetDivideFolder, SubFolder.BORING_BRG))
        End If

        '#231 ボーリングに柱状図フォルダ追加
        If VersionStr = "K2020-04" Then
            If Directory.Exists(GetDivideFolderPath(GetDivideFolder, SubFolder.BORING_STB)) = False Then
                Call Directory.CreateDirectory(GetDivideFolderPath(GetDivideFolder, SubFolder.BORING_STB))
            End If
        End If

        If Directory.Exists(GetDivideFolderPath(GetDivideFolder, SubFolder.BORING_OTHRS)) = False Then
            Call Directory.CreateDirectory(GetDivideFolderPath(GetDivideFolder, SubFolder.BORING_OTHRS))
        End If

        If MODE_Index_D = True Then
            If Directory.Exists(GetDivideFolderPath(GetDivideFolder, SubFolder.REPORT)) = False Then
                Call Directory.CreateDirectory(GetDivideFolderPath(GetDivideFolder, SubFolder.REPORT))
            End If
            If Directory.Exists(GetDivideFolderPath(GetDivideFolder, SubFolder.REPORT_ORI)) = False Then
                Call Directory.CreateDirectory(GetDivideFolderPath(GetDivideFolder, SubFolder.REPORT_ORI))
            End If
        End If


        If MODE_Index_C = True Then
            If Directory.Exists(GetDivideFolderPath(GetDivideFolder, SubFolder.OTHRS)) = False Then
                Call Directory.CreateDirectory(GetDivideFolderPath(GetDivideFolder, SubFolder.OTHRS))
            End If
        End If

        ' The photo and drawing index files are copied unchanged into every disc, whichever data
        ' files ended up there. Either copy is skipped when its source file does not exist.
        If File.Exists(GetPhotoXMLPath) = True Then
            Call File.Copy(GetPhotoXMLPath(), GetDivideFolderPath(GetDivideFolder, SubFolder.PHOTO) & "\写真管理.xml", True)
        End If

        If File.Exists(GetDrawingXMLPath) = True Then
            Call File.Copy(GetDrawingXMLPath(), GetDivideFolderPath(GetDivideFolder, SubFolder.DRAWING) & "\図面管理.xml", True)
        End If


        Return GetDivideFolder

    End Function

End Class
