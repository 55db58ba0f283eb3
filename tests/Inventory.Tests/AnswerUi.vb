Imports System.Reflection

''' <summary>
''' Answers the program's message boxes (Mono shows each as a form of its own) by pressing the named button,
''' so a test can say Yes to "Are You Sure Want To Insert" or No to a question, and reads their texts.
''' </summary>
Friend Module AnswerUi

    ''' <summary>Does the action; each message box it shows is answered with the first of the buttons that it has (default Yes, then OK).</summary>
    Function Answering(action As Action, ParamArray buttons() As String) As List(Of String)
        If buttons.Length = 0 Then buttons = {"Yes", "OK"}
        Dim seen As New List(Of String)
        Dim timer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible AndAlso Not f.IsDisposed Then
                                           seen.Add(BoxText(f))
                                           Dim all = f.Controls.OfType(Of Button)().ToList()
                                           Dim b As Button = Nothing
                                           For Each name In buttons
                                               b = all.FirstOrDefault(Function(x) x.Text.Replace("&", "") = name)
                                               If b IsNot Nothing Then Exit For
                                           Next
                                           If b IsNot Nothing Then b.PerformClick() Else f.Close()
                                       ElseIf f.Modal AndAlso f.Visible Then
                                           seen.Add("[dialog " & f.GetType().Name & ": " & f.Text & "]")
                                           f.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
            Application.DoEvents()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return seen
    End Function

    Private Function BoxText(f As Form) As String
        For Each fi In f.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
            If fi.FieldType Is GetType(String) AndAlso fi.Name.Contains("text") Then Return CStr(fi.GetValue(f))
        Next
        Return f.Text
    End Function
End Module
