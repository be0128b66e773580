' Stand-in for the Microsoft Scripting Runtime (scrrun.dll, a Windows COM server), which these
' machines can't have: only the FileSystemObject members that the program calls, doing the real
' work with System.IO.
Namespace Scripting

    Public Class FileSystemObject

        Public Function GetFolder(ByVal FolderPath As String) As Folder
            If Not System.IO.Directory.Exists(FolderPath) Then
                Throw New System.IO.DirectoryNotFoundException("パスが見つかりません。(" & FolderPath & ")")
            End If
            Return New Folder(FolderPath)
        End Function

        ''' <summary>Copies the folder with everything below it; an existing file is replaced only when OverWriteFiles is True.</summary>
        Public Sub CopyFolder(ByVal Source As String, ByVal Destination As String, Optional ByVal OverWriteFiles As Boolean = True)
            Dim src As New System.IO.DirectoryInfo(Source)
            If Not src.Exists Then
                Throw New System.IO.DirectoryNotFoundException("パスが見つかりません。(" & Source & ")")
            End If
            System.IO.Directory.CreateDirectory(Destination)
            For Each f As System.IO.FileInfo In src.GetFiles()
                f.CopyTo(System.IO.Path.Combine(Destination, f.Name), OverWriteFiles)
            Next
            For Each d As System.IO.DirectoryInfo In src.GetDirectories()
                CopyFolder(d.FullName, System.IO.Path.Combine(Destination, d.Name), OverWriteFiles)
            Next
        End Sub
    End Class

    Public Class FileSystemObjectClass
        Inherits FileSystemObject
    End Class

    Public Class Folder
        Private ReadOnly _path As String

        Friend Sub New(ByVal folderPath As String)
            _path = folderPath
        End Sub

        ''' <summary>The bytes of every file below the folder, subfolders included.</summary>
        Public ReadOnly Property Size() As Object
            Get
                Dim total As Long = 0
                For Each f As String In System.IO.Directory.GetFiles(_path, "*", System.IO.SearchOption.AllDirectories)
                    total += New System.IO.FileInfo(f).Length
                Next
                Return total
            End Get
        End Property
    End Class
End Namespace
