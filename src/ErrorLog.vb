''' <summary>
''' Appends error details with the date and time to a log file in the Log folder beside the exe.
''' </summary>
Public Class ErrorLog

    ''' <param name="fileName">Log file name inside the Log folder; Nothing writes to ErrorLog.txt.</param>
    Public Shared Sub WriteErrorLog(ByVal text As String, ByVal fileName As String)
        Dim logFolder As String = My.Application.Info.DirectoryPath + "\Log"
        System.IO.Directory.CreateDirectory(logFolder)
        System.IO.File.AppendAllText(logFolder + "\" + If(fileName, "ErrorLog.txt"),
                                     Now.ToString("yyyy/MM/dd HH:mm:ss") & " " & text & vbCrLf)
    End Sub
End Class
