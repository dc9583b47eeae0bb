Imports System.Reflection
Imports System.Threading

' The forms share one database connection and one UI thread: tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helper: runs test code on one UI thread with a message loop, so the forms' default
''' instances, timers and Await continuations behave as in the program. Modal message boxes are
''' answered from a timer on that thread; their texts are kept in Messages.
''' </summary>
Public Module Ui
    Private uiThread As Thread
    Private host As Control
    Private ReadOnly started As New ManualResetEvent(False)
    Private ReadOnly handlers As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Private ReadOnly handled As New HashSet(Of Form)

    ''' <summary>Texts of the message boxes shown since the last Reset.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>Set when the code under test asks the application to exit (or restart).</summary>
    Public ExitRequested As Boolean
    ''' <summary>Picks the button to click for a message box text (default: Yes, else OK).</summary>
    Public Answer As Func(Of String, String) = Function(text) "Yes"

    Public Sub Reset()
        Messages.Clear()
        handlers.Clear()
        ExitRequested = False
        Answer = Function(text) "Yes"
    End Sub

    ''' <summary>Runs handler once on each form of type T that is shown as a dialog.</summary>
    Public Sub OnShown(Of T As Form)(handler As Action(Of T))
        handlers.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) handler(DirectCast(f, T))))
    End Sub

    Public Sub Run(action As Action)
        SyncLock started
            If uiThread Is Nothing Then
                uiThread = New Thread(AddressOf Loop_, 64 * 1024 * 1024) With {.IsBackground = True}
                uiThread.SetApartmentState(ApartmentState.STA)
                uiThread.Start()
                If Not started.WaitOne(TimeSpan.FromSeconds(60)) Then Throw New TimeoutException("No UI thread: is the X display (DISPLAY) up?")
            End If
        End SyncLock
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEvent(False)
        host.BeginInvoke(New Action(Sub() Later(Sub()
                                                      Try
                                                          action()
                                                      Catch ex As Exception
                                                          failure = ex
                                                      End Try
                                                      done.Set()
                                                  End Sub)))
        If Not done.WaitOne(TimeSpan.FromSeconds(120)) Then
            ' Close what the stuck test left open, so that the next test starts on a free loop.
            host.BeginInvoke(New Action(Sub() Later(Sub()
                                                          For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                                              f.Close()
                                                          Next
                                                      End Sub)))
            done.WaitOne(TimeSpan.FromSeconds(10))
            Throw New TimeoutException("UI still busy; open forms: " & String.Join(", ", Application.OpenForms.Cast(Of Form)().Select(Function(f) f.Name & If(f.Visible, "(shown)", "")).Distinct()) & " | messages: " & String.Join(" / ", Messages))
        End If
        If failure IsNot Nothing Then Throw New Exception(failure.Message & " | messages: " & String.Join(" / ", Messages), failure)
    End Sub

    ''' <summary>Lets the message loop run until done() holds or the time runs out.</summary>
    Public Function WaitFor(done As Func(Of Boolean), Optional seconds As Integer = 30) As Boolean
        Dim limit = DateTime.Now.AddSeconds(seconds)
        While Not done()
            If DateTime.Now > limit Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return True
    End Function

    Private Sub Loop_()
        host = New Control()
        host.CreateControl()
        Dim handle = host.Handle
        Dim timer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, AddressOf Tick
        timer.Start()
        ' Application.Exit asks every form first: this one refuses, so the tests' loop goes on.
        Dim guard As New Form With {.ShowInTaskbar = False, .Size = New Size(1, 1), .StartPosition = FormStartPosition.Manual, .Location = New Point(-2000, -2000)}
        AddHandler guard.FormClosing, Sub(s, e)
                                          If e.CloseReason = CloseReason.ApplicationExitCall Then
                                              ExitRequested = True
                                              e.Cancel = True
                                          End If
                                      End Sub
        guard.Show()
        started.Set()
        Application.Run()
    End Sub

    ''' <summary>
    ''' Runs act from the message loop itself, as a click would: code run through Invoke gets a call
    ''' context of its own, and with it other default instances of the forms (My.Forms).
    ''' </summary>
    Private Sub Later(act As Action)
        Dim once As New Windows.Forms.Timer With {.Interval = 1}
        AddHandler once.Tick, Sub()
                                  once.Stop()
                                  once.Dispose()
                                  act()
                              End Sub
        once.Start()
    End Sub

    Private busy As Boolean
    Private Sub Tick(sender As Object, e As EventArgs)
        If busy Then Exit Sub
        Dim todo As New List(Of Action)
        busy = True
        Try
            ' A dialog shown again (the same default instance) is answered again.
            handled.RemoveWhere(Function(f) Not f.Visible OrElse f.IsDisposed)
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If Not f.Visible OrElse handled.Contains(f) Then Continue For
                Dim form = f
                If f.GetType().Name = "MessageBoxForm" Then
                    handled.Add(f)
                    todo.Add(Sub() AnswerBox(form))
                Else
                    For Each h In handlers.ToList()
                        If h.Key.IsInstanceOfType(f) AndAlso f.Modal AndAlso handled.Add(f) Then
                            Dim handler = h.Value
                            todo.Add(Sub() handler(form))
                        End If
                    Next
                End If
            Next
        Finally
            busy = False
        End Try
        ' Run after this tick returns: a timer does not tick again while its handler runs.
        For Each a In todo
            Dim act = a
            Later(Sub()
                      Try
                          act()
                      Catch ex As Exception
                          Messages.Add("Exception in a dialog handler: " & ex.ToString())
                      End Try
                  End Sub)
        Next
    End Sub

    Private Sub AnswerBox(f As Form)
        Dim text = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
        Messages.Add(text)
        Dim buttons = f.Controls.OfType(Of Button)().ToList()
        Dim wanted = Answer(text)
        Dim b = If(buttons.FirstOrDefault(Function(x) x.Text = wanted), buttons.FirstOrDefault(Function(x) x.Text = "OK"))
        If b Is Nothing Then b = buttons.First()
        b.PerformClick()
    End Sub
End Module
