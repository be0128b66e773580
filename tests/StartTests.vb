''' <summary>
''' The start screen and its history clear, through FenleDex.ini and the INI stand-in.
''' </summary>
Public Class StartTests

    Private Shared ReadOnly IniPath As String = M_Path.GetAppIniFilePath()

    Private Shared Sub WriteRecentFiles()
        ' The INI is written with forward slashes and holds keys File1 to File5 under
        ' [RecentFiles], each pointing to a different /data/n/業務管理.xml.
        File.WriteAllText(IniPath.Replace("\", "/"), "[RecentFiles]" & vbCrLf &
                          String.Join(vbCrLf, Linq.Enumerable.Select(Linq.Enumerable.Range(1, 5), Function(i) "File" & i & "=/data/" & i & "/業務管理.xml")) & vbCrLf)
    End Sub

    Private Shared Function GridValues(ByVal frm As FrmStart) As String()
        ' GridValues reads the first cell of each of the first five rows of the start screen's
        ' grid.
        Return Linq.Enumerable.ToArray(Linq.Enumerable.Select(Linq.Enumerable.Range(0, 5), Function(i) CStr(frm.DataGridView1.Item(0, i).Value)))
    End Function

    <Fact>
    Public Sub StartScreenListsTheRecentFiles()
        WriteRecentFiles()
        Using frm As New FrmStart()
            frm.Show()
            Assert.Equal({"/data/1/業務管理.xml", "/data/2/業務管理.xml", "/data/3/業務管理.xml", "/data/4/業務管理.xml", "/data/5/業務管理.xml"}, GridValues(frm))
        End Using
    End Sub

    <Fact>
    Public Sub ClearingTheHistoryEmptiesTheListAndTheKeys()
        WriteRecentFiles()
        ' The history is cleared before the screen opens, so the grid must load the emptied list.
        M_IniInfo.ClearRecentFiles()
        Using frm As New FrmStart()
            frm.Show()
            Assert.Equal({"", "", "", "", ""}, GridValues(frm))
        End Using
        ' Clearing keeps the keys and empties their values, as the empty File5 line shows.
        Assert.Contains("File5=" & vbCrLf, File.ReadAllText(IniPath.Replace("\", "/")))
    End Sub
End Class
