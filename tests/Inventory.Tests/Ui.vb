Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs a test's screens the way the program runs them: on one STA thread of its own, in the en-GB culture (the program's default form
''' instances belong to the thread), pumping the message loop while it waits, and reading the program's message
''' boxes (Mono shows them as a form of its own) before closing them.
''' </summary>
Friend Module Ui

    Sub Run(body As Action)
        Dim err As Exception = Nothing
        Dim t As New Thread(Sub()
                                ' The program runs with LANG=en_GB.UTF-8: its dates are dd/MM.
                                Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
                                Try
                                    body()
                                Catch ex As Exception
                                    err = ex
                                End Try
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not t.Join(TimeSpan.FromMinutes(3)) Then
            ' A thread left waiting in a dialog would go on running its main window's timers, which close the
            ' shared connection under the tests that follow.
            t.Abort()
            Throw New TimeoutException("the screen did not finish")
        End If
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
    End Sub

    ''' <summary>Pumps messages until the condition holds; False after the time is up.</summary>
    Function WaitFor(cond As Func(Of Boolean), Optional seconds As Integer = 20) As Boolean
        Dim until As Date = Date.Now.AddSeconds(seconds)
        While Date.Now < until
            Application.DoEvents()
            If cond() Then Return True
            Thread.Sleep(20)
        End While
        Return cond()
    End Function

    ''' <summary>Does the action and answers each message box it shows with its default button; returns their texts.</summary>
    Function Messages(action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim timer As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                           seen.Add(MessageText(f))
                                           f.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
            WaitFor(Function() False, 0)
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return seen
    End Function

    Private Function MessageText(f As Form) As String
        For Each fi In f.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
            If fi.FieldType Is GetType(String) AndAlso fi.Name.Contains("text") Then Return CStr(fi.GetValue(f))
        Next
        Return f.Text
    End Function

    ''' <summary>Raises a control's event as a user's action does (OnDoubleClick, OnKeyDown …).</summary>
    Sub Raise(c As Control, method As String, e As EventArgs)
        Dim m As MethodInfo = Nothing
        Dim t As Type = c.GetType()
        While m Is Nothing AndAlso t IsNot Nothing
            m = t.GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, New Type() {e.GetType()}, Nothing)
            If m Is Nothing Then m = t.GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            t = t.BaseType
        End While
        m.Invoke(c, New Object() {e})
    End Sub

    Sub KeyPress(c As Control, ch As Char)
        Raise(c, "OnKeyPress", New KeyPressEventArgs(ch))
    End Sub
End Module
