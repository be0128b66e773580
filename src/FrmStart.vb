''' <summary>
''' Start window from which the user begins a new index, opens an existing index XML through a file
''' dialog or the recent-files grid, or changes settings. On load it makes sure the trash folder
''' exists, fills the history grid and permanently deletes any leftover temporary root folder. Both
''' open paths follow one sequence: choose the D or C mode from the exact file name, store the path
''' and add it to history, read the XML, copy to a temporary folder when indirect editing is
''' selected, then set VersionStr from the document. This form then hides and the next form takes
''' over, with state passed through shared flags such as MODE_NEW, IS_MODE_COPY and the M_IndexXML
''' mode pair.
''' </summary>
Public Class FrmStart

    ''' <summary>
    ''' Activated fires each time the form regains focus, so the grid picks up history changes made
    ''' while other forms were shown.
    ''' </summary>
    Private Sub FrmStart_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        SetDataGridView()
    End Sub

    Private Sub FrmStart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'TopMostの暫定対応
        TopMost = True

        ' Any exception while creating the trash folder is caught inside CheckTrashFolder, so
        ' loading continues.
        CheckTrashFolder()

        SetDataGridView()
        IS_MODE_PHOTO_VIEW = True

        ' The temporary root is deleted outright rather than sent to the recycle bin; only error
        ' dialogs can appear, and a cancel leaves the method running.
        If System.IO.Directory.Exists(M_Path.GetTempFolderPath(M_Path.SubFolder.ROOT)) = True Then
            My.Computer.FileSystem.DeleteDirectory(M_Path.GetTempFolderPath(M_Path.SubFolder.ROOT), _
            FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently, FileIO.UICancelOption.DoNothing)
        End If

    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, and CheckedChanged also fires for the button being
    ''' cleared, so testing Checked on each keeps IS_MODE_COPY in step with whichever button is now
    ''' selected.
    ''' </summary>
    Private Sub rdoMODEstart_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged
        If RadioButton1.Checked = True Then
            '間接編集
            IS_MODE_COPY = True
        ElseIf RadioButton2.Checked = True Then
            '直接編集
            IS_MODE_COPY = False
        End If
    End Sub

    ''' <summary>
    ''' ごみ箱としてフォルダを作成する
    ''' </summary>
    Private Sub CheckTrashFolder()
        Try
            If System.IO.Directory.Exists(M_Path.GetAppTrashFolderPath() & "\") = False Then
                System.IO.Directory.CreateDirectory(M_Path.GetAppTrashFolderPath() & "\")
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CheckLimitDate()

    End Sub

    ''' <summary>
    ''' Grid rows are filled from recentFiles starting at index 1, so row 0 shows recentFiles(1) and
    ''' row 4 shows recentFiles(5); GetRecentFiles must therefore return at least six elements.
    ''' </summary>
    Private Sub SetDataGridView()
        Dim recentFiles() As String = M_IniInfo.GetRecentFiles

        With DataGridView1
            .AllowUserToAddRows = False
            .RowCount = 5
            .ColumnCount = 1
            .ScrollBars = ScrollBars.Horizontal
            .Columns(0).Width = .Width

            Dim cnt As Integer = 0
            For cnt = 0 To 4
                .Rows(cnt).Height = 17
                .Item(0, cnt).Value = recentFiles(cnt + 1)
            Next cnt
        End With

    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click

        ' On Yes, the grid cells are blanked first for immediate feedback, then the stored history
        ' is cleared through M_IniInfo.
        Dim msgRet As DialogResult = MessageBox.Show("最近使ったファイルの履歴をクリアしますか？", "履歴のクリア", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        If msgRet = Windows.Forms.DialogResult.Yes Then
            With DataGridView1
                Dim cnt As Integer = 0
                For cnt = 0 To 4
                    .Item(0, cnt).Value = ""
                Next cnt
            End With

            M_IniInfo.ClearRecentFiles()

        End If

    End Sub

    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
        Sys_End()
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewD.Click

        ' A new index sets MODE_NEW, exactly one of the D/C flags, and the fixed "K2020-04"
        ' version; TopMost is released so FrmMakeIndexXML is not kept beneath this form, which is
        ' hidden rather than closed.
        MODE_NEW = True
        M_IndexXML.MODE_Index_D = True
        M_IndexXML.MODE_Index_C = False

        VersionStr = "K2020-04"

        TopMost = False
        FrmMakeIndexXML.ShowInTaskbar = True

        FrmMakeIndexXML.Show()
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Same start-up as cmdNew_Click, but with the C mode flag set instead of D.
    ''' </summary>
    Private Sub cmdNewC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewC.Click

        MODE_NEW = True
        M_IndexXML.MODE_Index_D = False
        M_IndexXML.MODE_Index_C = True


        VersionStr = "K2020-04"

        TopMost = False
        FrmMakeIndexXML.ShowInTaskbar = True

        FrmMakeIndexXML.Show()
        Me.Hide()

    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click

        MODE_NEW = False

        Dim ofd As OpenFileDialog = OpenFileDialog1

        With ofd
            .Title = "業務管理/工事管理.xmlファイルの選択"
            .InitialDirectory = M_IniInfo.GetDefaultFolder
            .CheckFileExists = True
            .RestoreDirectory = False

            .Filter = "xmlファイル(*.xml) |*.xml"

            .FileName = ""
        End With

        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim strIndexFilePath As String

            ' A file placed directly in the program's own folder is refused, because that folder
            ' would then become the working folder.
            If System.IO.Path.GetDirectoryName(OpenFileDialog1.FileName) = My.Application.Info.DirectoryPath Then
                MessageBox.Show("実行プログラムのフォルダを作業フォルダにすることは出来ません。" _
                                , "ファイルの指定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Else
                strIndexFilePath = OpenFileDialog1.FileName
            End If

            '対象の.xmlがどちらのモード(業務工事インデックス)なのかを、ファイル名から大まかに決める
            Select Case System.IO.Path.GetFileName(strIndexFilePath)
                ' The mode is decided by the exact file name alone; any other name exits before
                ' the path is stored, recorded or read.
                Case "業務管理.xml"
                    M_IndexXML.MODE_Index_D = True
                    M_IndexXML.MODE_Index_C = False

                Case "工事管理.xml"
                    M_IndexXML.MODE_Index_D = False
                    M_IndexXML.MODE_Index_C = True

                Case Else
                    MessageBox.Show("業務管理.xmlまたは工事管理.xmlを指定してください。", "ファイルの指定", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
            End Select

            Dim strPath As String = strIndexFilePath
            RealIndexFilePath = strPath

            ' Previously loaded datasets are dropped so data from an earlier index does not carry
            ' over into this one.
            dSet_Photo = Nothing
            dSet_Drawing = Nothing

            M_IniInfo.AddRecentFile(strPath)
            ReadIndexXML(strPath)

            ' The copy to the temporary folder happens only after ReadIndexXML has read the file.
            If IS_MODE_COPY = True Then
                '間接編集の場合に一時領域にフォルダコピー
                CopyToTemporaryFolder()
            End If

            Dim strVer As String

            ' The first matching element anywhere under the root wins; for example, "K2016-02" is
            ' kept, while a missing element ("") or any unlisted value becomes "K2020-04".
            Dim elList As Xml.XmlNodeList = xmlDoc.DocumentElement.GetElementsByTagName("適用要領基準")
            If elList.Count > 0 Then
                strVer = elList.Item(0).InnerText
            Else
                strVer = ""
            End If

            If strVer = "K2010-04" Or strVer = "K2016-02" Or strVer = "K2020-04" Then
                VersionStr = strVer
            Else
                VersionStr = "K2020-04"
            End If

            TopMost = False
            Me.Hide()

            ' ShowDialog blocks until MDIParentForm closes, and this form remains hidden
            ' meanwhile.
            MDIParentForm.ShowDialog()

        End If

    End Sub

    Private Sub cmdSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetting.Click

        FrmOptions.ShowDialog()

    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick

        MODE_NEW = False

        Dim strIndexFilePath As String
        ' A blank history row has no matching file name, so it ends at the name message below.
        strIndexFilePath = DataGridView1.Item(0, DataGridView1.CurrentCell.RowIndex).Value

        '対象の.xmlがどちらのモード(業務工事インデックス)なのかを、ファイル名から大まかに決める

        Select Case System.IO.Path.GetFileName(strIndexFilePath)
            Case "業務管理.xml"
                M_IndexXML.MODE_Index_D = True
                M_IndexXML.MODE_Index_C = False

            Case "工事管理.xml"
                M_IndexXML.MODE_Index_D = False
                M_IndexXML.MODE_Index_C = True

            Case Else
                MessageBox.Show("業務管理.xmlまたは工事管理.xmlを指定してください。", "ファイルの指定", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
        End Select

        ' The existence check comes after the name check, so a stale entry shows the not-found
        ' message and stays in history; unlike the dialog path, no program-folder check is made
        ' here.
        If System.IO.File.Exists(strIndexFilePath) = False Then
            '履歴上の.xmlが存在しない場合の処理
            MessageBox.Show("指定されたファイルは存在しません。", "ファイルの指定", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim strPath As String = strIndexFilePath
        RealIndexFilePath = strPath

        dSet_Photo = Nothing
        dSet_Drawing = Nothing

        M_IniInfo.AddRecentFile(strPath)
        ReadIndexXML(strPath)

        If IS_MODE_COPY = True Then
            '間接編集の場合に一時領域にフォルダコピー
            CopyToTemporaryFolder()
        End If

        Dim strVer As String

        ' Version selection matches cmdOpen_Click, with the same "K2020-04" fallback.
        Dim elList As Xml.XmlNodeList = xmlDoc.DocumentElement.GetElementsByTagName("適用要領基準")
        If elList.Count > 0 Then
            strVer = elList.Item(0).InnerText
        Else
            strVer = ""
        End If

        If strVer = "K2010-04" Or strVer = "K2016-02" Or strVer = "K2020-04" Then
            VersionStr = strVer
        Else
            VersionStr = "K2020-04"
        End If

        TopMost = False

        Me.Hide()

        MDIParentForm.ShowDialog()

    End Sub

End Class
