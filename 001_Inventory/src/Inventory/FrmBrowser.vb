' Shows a report file in the browser control Wb1 and lets the user print it, preview it, or step a
' level between 0 and 4 that is sent to the browser's ActiveX instance. Load lays out the
' controls, navigates to the file named by iERepoFileName and starts Timer1, and Resize repeats
' the same layout. The copy count is read from TextBox1, and VScrollBar1 can fill it in. The
' fields Zoom, RepOpen, iEBros and PrintCounter are shared by these handlers.
Namespace Inventory
Public Class FrmBrowser
    Dim IeRepofNM As String
    Dim z1

    Private Sub FrmBrowser_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub
    Private Sub FrmBrowser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ServerDate()

        IeRepofNM = iERepoFileName
        If ks002Lib.TxtR(UCase(IeRepofNM), 7) = ks002Lib.TxtR(UCase("C:\www.html"), 7) Then
        End If
        ' Panel1 sits at the right edge and the browser goes 3 pixels below it. For a form 800
        ' wide with a 200-wide panel, the panel's Left is 600 and the browser is 789 wide.
        Panel1.Left = Me.Width - Panel1.Width
        Wb1.Left = 1
        Wb1.Top = Panel1.Top + Panel1.Height + 3
        Wb1.Width = Me.Width - 11
        Wb1.Height = Me.Height - (Panel1.Height) - 30
        Wb1.Navigate(IeRepofNM)
        RepOpen = RepOpen + 2
        iEBros = 1
        Timer1.Start()
    End Sub

    Private Sub btnprint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint.Click
        Dim I As Integer
        Dim I2 As Integer
        ' Val returns 0 for empty or non-numeric text, so "abc" becomes one copy. A negative value
        ' such as -2 is not reset, and the loop then prints nothing.
        If Val(TextBox1.Text) = 0 Then TextBox1.Text = "1"
        I2 = Val(TextBox1.Text)
        For I = 1 To I2
            Wb1.Print()
        Next
    End Sub

    ''' <summary>
    ''' This is the same arithmetic as Load, so the browser keeps filling the form as it is resized.
    ''' </summary>
    Private Sub FrmBrowser_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Panel1.Left = Me.Width - Panel1.Width
        Wb1.Left = 1
        Wb1.Top = Panel1.Top + Panel1.Height + 3
        Wb1.Width = Me.Width - 11
        Wb1.Height = Me.Height - (Panel1.Height) - 30
    End Sub

    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit.Click
        iEBros = 0
        Me.Close()
        RepOpen = RepOpen - 1
        iEBros = 0
    End Sub

    Private Sub btnprintpreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprintpreview.Click
        ' PrintCounter goes up each time the preview opens, whether or not anything is printed.
        Wb1.ShowPrintPreviewDialog()
        PrintCounter = PrintCounter + 1
    End Sub

    ''' <summary>
    ''' These are class-level fields, shared across the handlers above, and Zoom starts at 0.
    ''' </summary>
    Dim PrintCounter As Integer = 0
    Dim RepOpen As Integer
    Dim iEBros As Integer

    Dim Zoom As Double
    Public PL As String

    Private Sub btnpv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnpv.Click
        ' btnpv raises Zoom by one, up to 4. For example, 2 becomes 3 and ExecWB receives 3 as its
        ' third argument.
        If Zoom < 4 Then
            Zoom = Zoom + 1
        Else
            Zoom = 4
        End If


        Dim doc As Object
        Dim cmdPrint As Object
        Try
            cmdPrint = Nothing
            'Find the Interface ok.
            doc = Wb1.ActiveXInstance
            If Zoom = 0 Then
                doc.ExecWB(19, 2, 0)
            End If
            If Zoom = 1 Then
                doc.ExecWB(19, 2, 1)
            End If
            If Zoom = 2 Then
                doc.ExecWB(19, 2, 2)
            End If
            If Zoom = 3 Then
                doc.ExecWB(19, 2, 3)
            End If
            If Zoom = 4 Then
                doc.ExecWB(19, 2, 4)
            End If


        Catch exp As Exception
            MsgBox("Error:" & exp.Message)
        End Try
    End Sub

    Private Sub btnfw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfw.Click
        ' btnfw is the mirror of btnpv: it lowers Zoom by one, down to 0, and sends the same call.
        If Zoom > 0 Then
            Zoom = Zoom - 1
        Else
            Zoom = 0
        End If

        Dim doc As Object
        Dim cmdPrint As Object
        Try
            cmdPrint = Nothing
            'Find the Interface.
            doc = Wb1.ActiveXInstance
            If Zoom = 0 Then
                doc.ExecWB(19, 2, 0)
            End If
            If Zoom = 1 Then
                doc.ExecWB(19, 2, 1)
            End If
            If Zoom = 2 Then
                doc.ExecWB(19, 2, 2)
            End If
            If Zoom = 3 Then
                doc.ExecWB(19, 2, 3)
            End If
            If Zoom = 4 Then
                doc.ExecWB(19, 2, 4)
            End If

        Catch exp As Exception
            MsgBox("Error:" & exp.Message)
        End Try
    End Sub

    Private Sub lbltitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbltitle.Click
        btnprint.Enabled = True
    End Sub

    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        ' The scroll bar's value becomes the copy count that btnprint reads.
        TextBox1.Text = VScrollBar1.Value
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    End Sub
End Class
End Namespace
