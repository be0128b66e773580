' Stand-in for SHDocVw.ShellWindows (the open Explorer windows of Windows' shell). There is no
' Explorer on these machines, so the collection holds no window.
Namespace SHDocVw

    Public Class ShellWindows
        Implements System.Collections.IEnumerable

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New Object() {}.GetEnumerator()
        End Function
    End Class
End Namespace
