''' <summary>
''' Modeless progress dialog. The abort button only sets DialogResult to Abort; the caller polls
''' IsAborting and closes the dialog itself.
''' </summary>
Public Class WaitDialog

    Public Property MainMsg() As String
        Get
            Return lblMainMsg.Text
        End Get
        Set(ByVal value As String)
            lblMainMsg.Text = value
        End Set
    End Property

    Public Property SubMsg() As String
        Get
            Return lblSubMsg.Text
        End Get
        Set(ByVal value As String)
            lblSubMsg.Text = value
        End Set
    End Property

    Public Property ProgressMsg() As String
        Get
            Return lblProgressMsg.Text
        End Get
        Set(ByVal value As String)
            lblProgressMsg.Text = value
        End Set
    End Property

    Public Property ProgressMin() As Integer
        Get
            Return ProgressBar1.Minimum
        End Get
        Set(ByVal value As Integer)
            ' ProgressBar throws on a negative Minimum, so callers must keep this at zero or
            ' above.
            ProgressBar1.Minimum = value
        End Set
    End Property

    Public Property ProgressMax() As Integer
        Get
            Return ProgressBar1.Maximum
        End Get
        Set(ByVal value As Integer)
            ProgressBar1.Maximum = value
        End Set
    End Property

    Public Property ProgressStep() As Integer
        Get
            Return ProgressBar1.Step
        End Get
        Set(ByVal value As Integer)
            ' PerformStep adds this amount on every call, clamped through ProgressValue;
            ' ProgressBar's own PerformStep is not used.
            ProgressBar1.Step = value
        End Set
    End Property

    ''' <summary>
    ''' Kept within Min..Max, because callers may set a maximum of 0 and step one past it.
    ''' </summary>
    Public Property ProgressValue() As Integer
        Get
            Return ProgressBar1.Value
        End Get
        Set(ByVal value As Integer)
            ' Values outside the range are clamped rather than throwing: with Min 0, Max 0 and
            ' Step 1, PerformStep sets 0 + 1 = 1, which is stored as 0.
            ProgressBar1.Value = Math.Max(ProgressBar1.Minimum, Math.Min(ProgressBar1.Maximum, value))
        End Set
    End Property

    Public ReadOnly Property IsAborting() As Boolean
        Get
            ' Becomes True once the abort button is clicked and stays so while DialogResult is
            ' left at Abort; nothing in this class resets it.
            Return DialogResult = DialogResult.Abort
        End Get
    End Property

    Public Sub PerformStep()
        ' Assigning through ProgressValue is what clamps the step, so a step past Maximum leaves
        ' the bar full instead of failing.
        ProgressValue = ProgressBar1.Value + ProgressBar1.Step
        ' Repaints at once so the bar and labels show the new state even while the caller's work
        ' loop keeps the message loop from running.
        Refresh()
    End Sub

    Private Sub cmdAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbort.Click
        DialogResult = DialogResult.Abort
    End Sub
End Class
