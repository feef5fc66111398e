Imports System.Collections.Concurrent
Imports System.IO
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading

' The tests share one UI thread, one port and the program's default forms: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Runs every test on one UI thread, with the stand-in server of stubs/ behind http_proxy, and answers modal windows.
Friend Module Ui
    Public Const Port = 18642
    Public ReadOnly KeyFile As String = FileIO.SpecialDirectories.AllUsersApplicationData & "/ozurlu_ozursuz.json"
    Private ReadOnly work As New BlockingCollection(Of Action)

    Sub New()
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & Port)
        Environment.SetEnvironmentVariable("MONO_BROWSER_ENGINE", "webkit")
        ' The program reads yukle.js beside its executable, which here is the test host.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "yukle.js"), Path.Combine(Application.StartupPath, "yukle.js"), True)
        Dim t As New Thread(Sub()
                                For Each a In work.GetConsumingEnumerable()
                                    a()
                                Next
                            End Sub) With {.IsBackground = True}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
    End Sub

    ' Runs body on the UI thread, with a fresh server unless told not to, then closes every form it left, shown or not.
    Sub Run(body As Action, Optional withServer As Boolean = True)
        Dim server = If(withServer, Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Server.exe") & """ " & Port) With {.UseShellExecute = False}), Nothing)
        Dim failure As Exception = Nothing, done As New ManualResetEventSlim
        Try
            Do While withServer AndAlso Not Listening()
                If server.WaitForExit(100) Then Throw New InvalidOperationException("the stand-in server did not start")
            Loop
            work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         Application.DoEvents()
                         For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                             f.Dispose()
                         Next
                         My.MyProject.Forms.Form1 = Nothing
                         done.Set()
                     End Sub)
            If Not done.Wait(TimeSpan.FromMinutes(2)) Then failure = New TimeoutException("the UI thread hangs")
        Finally
            If server IsNot Nothing Then server.Kill() : server.WaitForExit()
        End Try
        If failure IsNot Nothing Then Throw New TargetInvocationException(failure)
    End Sub

    Private Function Listening() As Boolean
        Try
            Using c As New TcpClient("127.0.0.1", Port)
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

    ' The program's Form1 behind the licence check: made but not shown, so its Load does not run; its pane on the student page.
    Function OnStudentPage(Optional f As Form1 = Nothing) As Form1
        If f Is Nothing Then f = My.MyProject.Forms.Form1 : f.bolgesel()
        Go(f, "http://www.e-okul.meb.gov.tr/iov/iovbs/iovbs.aspx")
        Return f
    End Function

    ' The student's absences listed; listing leaves the pane on the excuse page, so the clerk goes back to the student page.
    Function Listed() As Form1
        Dim f = OnStudentPage()
        Click(f.btndevamsizlikal)
        Return OnStudentPage(f)
    End Function

    Sub Go(f As Form1, url As String)
        f.WebBrowser1.Navigate(url)
        Until(Function() f.lbladres.Text = url)
    End Sub

    Sub Until(condition As Func(Of Boolean))
        Dim deadline = Now.AddSeconds(60)
        Do Until condition()
            If Now > deadline Then Throw New TimeoutException()
            Application.DoEvents()
        Loop
    End Sub

    ' Raises a control's event as a click or a key press would, through its protected On… method.
    Sub Raise(c As Control, method As String, e As EventArgs)
        c.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    Sub Click(c As Control)
        Raise(c, "OnClick", EventArgs.Empty)
    End Sub

    Sub ClickRow(f As Form1, row As Integer)
        f.dgliste.CurrentCell = f.dgliste.Rows(row).Cells(0)
        Raise(f.dgliste, "OnCellClick", New DataGridViewCellEventArgs(0, row))
    End Sub
End Module

' Answers the modal windows that a job opens, one answer a window in the order they open, and keeps their title and text.
Friend Class Dialogs
    Implements IDisposable
    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly answers As Queue(Of Action(Of Form))
    Private ReadOnly handled As New HashSet(Of Form)
    Private WithEvents timer As New System.Windows.Forms.Timer With {.Interval = 100, .Enabled = True}

    Sub New(ParamArray answer() As Action(Of Form))
        answers = New Queue(Of Action(Of Form))(answer)
    End Sub

    Private Sub timer_Tick(sender As Object, e As EventArgs) Handles timer.Tick
        Dim f = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso Not handled.Contains(x))
        If f Is Nothing OrElse answers.Count = 0 Then Return
        handled.Add(f)
        Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Seen.Add(f.Text & "|" & If(text Is Nothing, "", text.GetValue(f)))
        ' Answered from the message loop, not from this tick, so that the timer goes on ticking while a nested window is open,
        ' and once the window is drawn, as a person sees it (a print preview makes its pages when it is first drawn).
        Dim answer = answers.Dequeue()
        f.BeginInvoke(Sub()
                          f.Refresh()
                          answer(f)
                      End Sub)
    End Sub

    ' Presses the button or tool strip button of that text.
    Shared Function Press(text As String) As Action(Of Form)
        Return Sub(f)
                   Dim all = Descendants(f)
                   Dim b = all.OfType(Of Button)().FirstOrDefault(Function(x) x.Text.Replace("&", "") = text)
                   If b IsNot Nothing Then b.PerformClick() : Return
                   all.OfType(Of ToolStrip)().SelectMany(Function(s) s.Items.Cast(Of ToolStripItem)()).First(Function(i) i.Text = text).PerformClick()
               End Sub
    End Function

    Private Shared Function Descendants(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Descendants(x)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
