''' <summary>
''' Answers the dialogs that the program opens, as a user would click them: each message box, folder or
''' file dialog in turn gets the next answer (OK once the answers run out), and its text is kept.
''' An answer that is a path is typed into a file dialog's name box and opened.
''' Forms of the program's own that open modally go to OnAppDialog. When the main window opens, OnMainWindow runs in it; the window is then closed as 初期画面
''' closes it, unless OnMainWindow did that itself.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Private ReadOnly _answers As Queue(Of Object)
    Private ReadOnly _answered As New HashSet(Of Form)
    Private WithEvents _timer As New Timer With {.Interval = 50}
    Private _mainWindowDone As Boolean
    Public ReadOnly Messages As New List(Of String)
    Public OnMainWindow As Action
    ''' <summary>Runs with each modal form of the program itself that opens, such as FrmPhotoPicErr.</summary>
    Public OnAppDialog As Action(Of Form)

    Public Sub New(ParamArray answers() As Object)
        _answers = New Queue(Of Object)(answers)
        _timer.Start()
    End Sub

    Private Sub Answer() Handles _timer.Tick
        For Each frm As Form In Linq.Enumerable.ToArray(Linq.Enumerable.Cast(Of Form)(Application.OpenForms))
            If frm.Visible AndAlso frm.Modal AndAlso frm.GetType().Assembly Is GetType(Form).Assembly AndAlso Take(frm) Then
                Dim text = frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Messages.Add(If(text Is Nothing, frm.Text, CStr(text.GetValue(frm))))
                Dim answer As Object = If(_answers.Count > 0, _answers.Dequeue(), DialogResult.OK)
                If TypeOf answer Is String Then
                    Dim owner As Object = frm.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm)
                    Dim field = Function(name As String) GetType(FileDialog).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(owner)
                    CType(field("fileNameComboBox"), ComboBox).Text = CStr(answer)
                    CType(field("openSaveButton"), Button).PerformClick()
                Else
                    frm.DialogResult = CType(answer, DialogResult)
                End If
                Return
            ElseIf frm.Visible AndAlso frm.Modal AndAlso OnAppDialog IsNot Nothing AndAlso frm IsNot MDIParentForm AndAlso
                    frm.GetType().Assembly Is GetType(MDIParent).Assembly AndAlso Take(frm) Then
                ' A fault in its steps is kept and closes the form, so that the test fails instead of waiting on it.
                frm.BeginInvoke(New MethodInvoker(Sub()
                                                      Try
                                                          OnAppDialog(frm)
                                                      Catch ex As Exception
                                                          Messages.Add(ex.Message)
                                                          frm.Close()
                                                      End Try
                                                  End Sub))
                Return
            End If
        Next
        If Not _mainWindowDone AndAlso MDIParentForm.Visible AndAlso ChildL1.Visible Then
            _mainWindowDone = True
            ' Posted, so that this tick ends and the timer goes on answering the dialogs it opens.
            MDIParentForm.BeginInvoke(New MethodInvoker(AddressOf InMainWindow))
        End If
    End Sub

    ''' <summary>True the first time the form is seen while shown; once hidden, it is answered again when it opens again.</summary>
    Private Function Take(ByVal frm As Form) As Boolean
        If Not _answered.Add(frm) Then Return False
        AddHandler frm.VisibleChanged, Sub() If Not frm.Visible Then _answered.Remove(frm)
        Return True
    End Function

    Private Sub InMainWindow()
        If OnMainWindow IsNot Nothing Then OnMainWindow()
        If MDIParentForm.Visible Then
            IsCloseMDI = True
            MDIParentForm.Close()
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop()
    End Sub
End Class
