Imports System.Reflection
Imports System.Threading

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
    ''' <summary>Picks the button to click for a message box text (default: Yes, else OK).</summary>
    Public Answer As Func(Of String, String) = Function(text) "Yes"

    Public Sub Reset()
        Messages.Clear()
        handlers.Clear()
        Answer = Function(text) "Yes"
    End Sub

    ''' <summary>Runs handler once on each form of type T that is shown (for ShowDialog).</summary>
    Public Sub OnShown(Of T As Form)(handler As Action(Of T))
        handlers.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) handler(DirectCast(f, T))))
    End Sub

    Public Sub Run(action As Action)
        If uiThread Is Nothing Then
            uiThread = New Thread(AddressOf Loop_) With {.IsBackground = True}
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.Start()
            started.WaitOne()
        End If
        Dim failure As Exception = Nothing
        host.Invoke(Sub()
                        Try
                            action()
                        Catch ex As Exception
                            failure = ex
                        End Try
                    End Sub)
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

    ''' <summary>Clicks the button with this text on a form (as a user would).</summary>
    Public Sub Click(form As Form, name As String)
        DirectCast(form.Controls.Find(name, True)(0), Button).PerformClick()
    End Sub

    Private Sub Loop_()
        host = New Control()
        host.CreateControl()
        Dim timer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, AddressOf Tick
        timer.Start()
        started.Set()
        Application.Run()
    End Sub

    Private busy As Boolean
    Private Sub Tick(sender As Object, e As EventArgs)
        If busy Then Exit Sub
        Dim todo As New List(Of Action)
        busy = True
        Try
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
        For Each a In todo
            a()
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
