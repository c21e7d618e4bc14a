' Gives the tests one background STA thread that owns the Windows Forms message loop: Run queues a
' test body to it, blocks until the body ends and rethrows its exception. A forms timer on that
' thread fires every 50 ms whenever messages are pumped, by WaitFor, Pump or a modal loop. On each
' tick it answers message boxes with Answer and standard modal dialogs with their accept button,
' recording their texts in Messages. Messages and Answer are shared by all tests, which is why
' test parallelization is turned off.
Imports System.Collections.Concurrent
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on the one thread that owns the Windows Forms message loop. While it pumps,
''' the message boxes that the program shows are answered with Answer and their texts recorded.
''' </summary>
Public NotInheritable Class Ui
    Private Shared ReadOnly work As New BlockingCollection(Of Action)
    Public Shared ReadOnly Messages As New List(Of String)
    Public Shared Answer As DialogResult = DialogResult.Yes

    Shared Sub New()
        Dim t As New Thread(
            Sub()
                Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler timer.Tick, AddressOf AnswerMessageBoxes
                timer.Start()
                ' Blocks until work is queued, then runs each action in arrival order, one at a
                ' time.
                For Each a As Action In work.GetConsumingEnumerable()
                    a()
                Next
            End Sub)
        t.IsBackground = True
        ' Windows Forms needs a single-threaded apartment; the background flag keeps this thread
        ' from holding the process open.
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
    End Sub

    Public Shared Sub Run(body As Action, Optional seconds As Integer = 120)
        Dim err As Exception = Nothing
        Using done As New ManualResetEventSlim(False)
            work.Add(Sub()
                         Try
                             ' Each body starts with no recorded messages and Yes as the answer.
                             Messages.Clear()
                             Answer = DialogResult.Yes
                             body()
                         Catch ex As Exception
                             err = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            If Not done.Wait(TimeSpan.FromSeconds(seconds)) Then Throw New TimeoutException("the UI thread did not finish")
        End Using
        ' The body's exception is wrapped with its message, and the original is kept as the inner
        ' exception.
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
    End Sub

    ''' <summary>Pumps messages until the condition holds or the time is up.</summary>
    Public Shared Function WaitFor(cond As Func(Of Boolean), Optional ms As Integer = 10000) As Boolean
        Dim limit As Date = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            If cond() Then Return True
            Thread.Sleep(10)
        Loop While Now < limit
        ' The condition is checked once more after the deadline, so a change during the last sleep
        ' still counts.
        Return cond()
    End Function

    Public Shared Sub Pump(ms As Integer)
        WaitFor(Function() False, ms)
    End Sub

    Public Shared Function Open(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault()
    End Function

    Private Shared Sub AnswerMessageBoxes(sender As Object, e As EventArgs)
        ' The form list is copied because answering a box closes it, which changes OpenForms.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Messages.Add(If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
                f.DialogResult = Answer
            ElseIf f.GetType().Assembly Is GetType(Form).Assembly AndAlso f.Modal Then
                ' a file, folder or print dialog: taken as it stands
                Messages.Add("dialog:" & f.Text)
                Dim accept = TryCast(f.AcceptButton, Button)
                If accept IsNot Nothing Then accept.PerformClick() Else f.DialogResult = DialogResult.OK
            End If
        Next
    End Sub
End Class
