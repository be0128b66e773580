Imports System.Text

''' <summary>
''' The index: new 業務管理 and 工事管理, open from the recent list, edit and save, and the rules
''' they rest on.
''' </summary>
Public Class IndexTests
    ''' <summary>
    ''' Index files are written and read in Shift_JIS, as the XML declaration in WriteIndex states.
    ''' </summary>
    Private Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding("Shift_JIS")

    ''' <summary>The program's default form instances (FrmStart, FrmMakeIndexXML, FrmPhotoPIC and so on).</summary>
    Friend Shared ReadOnly Property AppForms As WindowsApplication1.My.MyProject.MyForms
        Get
            ' Returning My.Forms gives the tests the same default instances the program uses.
            Return WindowsApplication1.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' A fresh FenleDex.ini whose default work folder is a new empty folder, which it returns. The trash
    ''' folder is made as the start screen makes it.
    ''' </summary>
    Friend Shared Function NewWorkFolder(Optional ByVal dataNoCheck As Boolean = True) As String
        ' Each call makes a new folder and rewrites the ini, dropping any recent files list
        ' written before.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "idx" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(folder)
        ' The trash folder must exist before screens delete into it. M_Path paths use backslashes,
        ' which are turned into slashes for file-system calls.
        Directory.CreateDirectory(M_Path.GetAppTrashFolderPath().Replace("\", "/"))
        File.WriteAllText(M_Path.GetAppIniFilePath().Replace("\", "/"),
                          "[Folder]" & vbCrLf & "DefaultFolder=" & folder & vbCrLf &
                          If(dataNoCheck, "[DataCheck]" & vbCrLf & "DataNoCheck_SW=1" & vbCrLf, ""))
        ' Turns copy mode on; helpers that work directly in the folder clear it after calling
        ' this.
        IS_MODE_COPY = True
        Return folder
    End Function

    ''' <summary>Writes an index of the given mode and version into a new folder, as a delivery folder holds it.</summary>
    Friend Shared Function WriteIndex(ByVal root As String, ByVal name As String, ByVal version As String) As String
        Dim folder As String = NewWorkFolder()
        ' The path keeps the backslash the program stores. The same text goes into the recent list
        ' and is returned, while the file itself is written through the slash form.
        Dim path As String = folder & "\" & root & ".xml"
        ' Both 業務名称 and 工事名称 are written, so either root finds its name. An empty version gives an
        ' empty 適用要領基準.
        File.WriteAllText(path.Replace("\", "/"), "<?xml version=""1.0"" encoding=""Shift_JIS""?>" & vbCrLf &
                          "<" & root & "><適用要領基準>" & version & "</適用要領基準><業務名称>" & name & "</業務名称><工事名称>" & name &
                          "</工事名称><契約番号>123</契約番号><発注部署名>道路課</発注部署名></" & root & ">", SJIS)
        ' This replaces the ini that NewWorkFolder wrote, so only the recent list remains, with
        ' this index as File1.
        File.WriteAllText(M_Path.GetAppIniFilePath().Replace("\", "/"), "[RecentFiles]" & vbCrLf & "File1=" & path & vbCrLf)
        Return path
    End Function

    Private Shared Function NewIndex(ByVal newButton As Button, ByVal fill As Action(Of FrmMakeIndexXML), ByVal dialogs As Dialogs) As FrmMakeIndexXML
        AppForms.FrmStart.Show()
        ' The new button leads to the default FrmMakeIndexXML instance, which the fill action then
        ' types into.
        newButton.PerformClick()
        Dim frm As FrmMakeIndexXML = AppForms.FrmMakeIndexXML
        fill(frm)
        ' The caller keeps its reference, so Messages can still be read after this block disposes
        ' the dialogs.
        Using dialogs
            frm.cmdUpdate.PerformClick()
        End Using
        Return frm
    End Function

    ''' <summary>Types the three fields a business index needs when the data check setting is on.</summary>
    Private Shared Sub FillBusinessIndex(ByVal frm As FrmMakeIndexXML)
        frm.txtWorkName.Text = "市道改良設計"
        frm.txtContractNumber.Text = "2026001"
        frm.txtOrderPost.Text = "道路課"
    End Sub

    <Fact>
    Public Sub NewBusinessIndexWritesTheFolderAndOpensTheMainWindow()
        Dim folder As String = NewWorkFolder()
        Dim shown As String = Nothing
        ' The main window callback reads the work name shown on the index screen once the new
        ' folder is opened.
        Dim dialogs As New Dialogs() With {.OnMainWindow = Sub() shown = CType(ChildR_D01, FrmMakeIndexXML).txtWorkName.Text}
        NewIndex(AppForms.FrmStart.cmdNewD, AddressOf FillBusinessIndex, dialogs)

        Dim xml As String = File.ReadAllText(folder & "/業務管理.xml", SJIS)
        Assert.Contains("<業務名称>市道改良設計</業務名称>", xml)
        Assert.Contains("<契約番号>2026001</契約番号>", xml)
        Assert.True(File.Exists(folder & "/業務管理03.dtd"))
        Assert.True(File.Exists(folder & "/写真/写真管理.xml"))
        Assert.True(File.Exists(folder & "/図面/図面管理.xml"))
        Assert.True(Directory.Exists(folder & "/報告書/元データ"))
        ' The recent list records the new index with the backslash path.
        Assert.Equal(folder & "\業務管理.xml", M_IniInfo.GetRecentFiles()(1))
        Assert.Equal("市道改良設計", shown)
    End Sub

    <Fact>
    Public Sub NewConstructionIndexWritesTheFolder()
        Dim folder As String = NewWorkFolder()
        AppForms.FrmStart.Show()
        NewIndex(AppForms.FrmStart.cmdNewC, Sub(frm)
                                       frm.txtWorkNameC.Text = "橋梁補修工事"
                                       frm.txtContractNumberC.Text = "2026002"
                                       frm.txtOrderPostC.Text = "橋梁課"
                                   End Sub, New Dialogs())

        Assert.Contains("<工事名称>橋梁補修工事</工事名称>", File.ReadAllText(folder & "/工事管理.xml", SJIS))
        Assert.True(File.Exists(folder & "/工事管理03.dtd"))
        Assert.True(Directory.Exists(folder & "/完成図面"))
        Assert.True(Directory.Exists(folder & "/その他"))
    End Sub

    <Fact>
    Public Sub AnEmptyRequiredFieldWritesNothing()
        ' Without DataNoCheck_SW, the same three fields are not enough. Nothing is written, and
        ' the work folder stays empty.
        Dim folder As String = NewWorkFolder(dataNoCheck:=False)
        Dim dialogs As New Dialogs()
        NewIndex(AppForms.FrmStart.cmdNewD, AddressOf FillBusinessIndex, dialogs)
        AppForms.FrmMakeIndexXML.Close()

        Assert.Equal({"必須項目が入力されていません。"}, dialogs.Messages)
        Assert.Empty(Directory.GetFileSystemEntries(folder))
    End Sub

    <Fact>
    Public Sub ANonEmptyFolderIsRefused()
        Dim folder As String = NewWorkFolder()
        ' One file is enough to make the work folder count as non-empty.
        File.WriteAllText(folder & "/memo.txt", "")
        Dim dialogs As New Dialogs()
        NewIndex(AppForms.FrmStart.cmdNewD, AddressOf FillBusinessIndex, dialogs)
        AppForms.FrmMakeIndexXML.Close()

        Assert.Contains("空ではないフォルダを作業フォルダにすることは出来ません。", dialogs.Messages)
        Assert.False(File.Exists(folder & "/業務管理.xml"))
    End Sub

    ''' <summary>Double-clicks the current recent file on the start screen, answering with the dialogs given.</summary>
    Private Shared Sub DoubleClickRecentFile(ByVal dialogs As Dialogs)
        Using dialogs
            ' OnDoubleClick is protected, so it is called by reflection on the recent grid; the
            ' current row picks the file.
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(AppForms.FrmStart.DataGridView1, {EventArgs.Empty})
        End Using
    End Sub

    ''' <summary>Double-clicks the first recent file on a new start screen, in copy mode or in direct mode.</summary>
    Friend Shared Sub OpenFromRecentList(ByVal dialogs As Dialogs, Optional ByVal direct As Boolean = False)
        ' Setting the default instance to Nothing disposes it, so the next access builds a new
        ' start screen.
        AppForms.FrmStart = Nothing
        AppForms.FrmStart.Show()
        ' RadioButton2 selects direct mode; left alone, the file opens in copy mode.
        If direct Then AppForms.FrmStart.RadioButton2.Checked = True
        DoubleClickRecentFile(dialogs)
    End Sub

    <Fact>
    Public Sub OpenedIndexIsEditedAndSavedBackToTheDeliveryFolder()
        Dim path As String = WriteIndex("業務管理", "旧名称", "K2010-04")
        Dim shown As String = Nothing
        ' Two answers are queued for the save. The saved text is then read back from the delivery
        ' folder's own file.
        Dim dialogs As New Dialogs(DialogResult.Yes, DialogResult.OK)
        dialogs.OnMainWindow = Sub()
                                   Dim index As FrmMakeIndexXML = ChildR_D01
                                   shown = index.txtWorkName.Text
                                   index.txtWorkName.Text = "新名称"
                                   ChildL1.cmdSave.PerformClick()
                               End Sub
        OpenFromRecentList(dialogs)

        Assert.Equal("旧名称", shown)
        ' VersionStr comes from the opened file's 適用要領基準.
        Assert.Equal("K2010-04", VersionStr)
        Assert.Contains("<業務名称>新名称</業務名称>", File.ReadAllText(path.Replace("\", "/"), SJIS))
        Assert.Contains("データを保存しました", dialogs.Messages)
    End Sub

    <Fact>
    Public Sub BackOnTheStartScreenAnotherIndexOpensInDirectMode()
        Dim second As String = WriteIndex("業務管理", "二件目", "K2020-04")
        ' Written second, so its ini write leaves it as File1. The other index is added back as
        ' File2.
        Dim first As String = WriteIndex("業務管理", "一件目", "K2020-04")
        File.AppendAllText(M_Path.GetAppIniFilePath().Replace("\", "/"), "File2=" & second & vbCrLf)
        ' Yes answers the question about returning to the start screen, whose text is checked
        ' below.
        Dim back As New Dialogs(DialogResult.Yes) With {.OnMainWindow = Sub() ChildL1.cmdStart.PerformClick()}
        OpenFromRecentList(back)
        Assert.Contains("初期画面に戻っていいですか？(データは保存されます)", back.Messages)
        Assert.True(AppForms.FrmStart.Visible)

        Dim shown As String = Nothing
        With AppForms.FrmStart
            .RadioButton2.Checked = True
            ' Row 1 is File2, the second index.
            .DataGridView1.CurrentCell = .DataGridView1.Item(0, 1)
            DoubleClickRecentFile(New Dialogs() With {.OnMainWindow = Sub() shown = CType(ChildR_D01, FrmMakeIndexXML).txtWorkName.Text})
        End With
        Assert.Equal("二件目", shown)
        Assert.False(IS_MODE_COPY)
        ' In direct mode the index path is the file in the delivery folder itself.
        Assert.Equal(second, M_Path.GetIndexXMLPath())
    End Sub

    <Fact>
    Public Sub AnotherFileNameOrAMissingFileIsRefused()
        NewWorkFolder()
        ' File1 has the photo index's name, and File2 has the right name but its folder does not
        ' exist. Each is refused with its own message.
        File.WriteAllText(M_Path.GetAppIniFilePath().Replace("\", "/"), "[RecentFiles]" & vbCrLf & "File1=/tmp/写真管理.xml" & vbCrLf & "File2=/tmp/無い/業務管理.xml" & vbCrLf)
        Dim wrongName As New Dialogs()
        OpenFromRecentList(wrongName)
        Dim missing As New Dialogs()
        AppForms.FrmStart.DataGridView1.CurrentCell = AppForms.FrmStart.DataGridView1.Item(0, 1)
        DoubleClickRecentFile(missing)
        Assert.Equal({"業務管理.xmlまたは工事管理.xmlを指定してください。"}, wrongName.Messages)
        Assert.Equal({"指定されたファイルは存在しません。"}, missing.Messages)
    End Sub

    <Fact>
    Public Sub AnIndexWithoutAKnownVersionOpensAsK201004()
        ' An empty version falls back to K2010-04, and the root alone sets 工事管理 mode.
        WriteIndex("工事管理", "橋梁補修工事", "")
        OpenFromRecentList(New Dialogs())
        Assert.Equal("K2010-04", VersionStr)
        Assert.True(MODE_Index_C)
    End Sub
End Class
