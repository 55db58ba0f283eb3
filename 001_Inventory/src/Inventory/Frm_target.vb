' Lets a user pick a work order by number, loads its net value, start date and twelve target
' amounts into text boxes, and writes edited targets back to TrnWorkOrder. Pressing Enter in the
' Gridwo box calls filldata, which fills the boxes and then calls totaltarget. Every key release
' in a target box calls totaltarget again, and Save calls it once more before the update.
' totaltarget sums the twelve boxes, compares the sum with the net value in lblval, and clears the
' boxes through newdata when the sum is higher. The connection cn serves both the load and the
' update.
Imports System.Data.SqlClient
Namespace Inventory
Public Class Frm_target
    Dim cmd As SqlCommand
    Dim cmd1 As SqlCommand
    Dim cn1 As New SqlConnection
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim ds, dslt As New DataSet
    Dim bm As BindingManagerBase
    Dim URights As URR
    ''' <summary>
    ''' totaltarget receives this as its starting sum; the shown code never assigns it again, so
    ''' each sum starts at 0.
    ''' </summary>
    Dim total As Double = 0
    Private Sub Frm_target_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ServerDate()
        lblstartdate.Visible = False : Label1.Visible = False : lblnetval.Visible = False : lblval.Visible = False
        ' IIf evaluates both of its arguments, so Focus is called whether or not the box already
        ' has focus.
        IIf(Gridwo.TextBox1.Focused, Nothing, Gridwo.TextBox1.Focus())
        ' Only work orders whose iseditdel is 'c' are offered for selection.
        Gridwo.DbQuery = "SELECT trnworkorder.orderNo FROM TrnWorkorder where iseditdel = 'c' "
        Gridwo.fieldnm = "orderno"
        Gridwo.TabNm = "Trnworkorder"
        Gridwo.CheckValue = True
        Get_Right(UserCode, MDIParent1.MonthlyTargetToolStripMenuItem.Tag, branch, 1, URights)
        ' Each right equal to 1 adds its letter in a fixed order, so a user with only Add and
        ' Printing rights gets "AP".
        Dim rightsText As String = ""
        If URights.Add = 1 Then rightsText &= "A"
        If URights.Edit = 1 Then rightsText &= "E"
        If URights.Del = 1 Then rightsText &= "D"
        If URights.Fshow = 1 Then rightsText &= "F"
        If URights.VEIW = 1 Then rightsText &= "V"
        If URights.Printing = 1 Then rightsText &= "P"
        LblRight.Text = rightsText
        Gridwo.TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Declared without a return type, so it returns Object. The parameter shadows the field of the
    ''' same name. Each box is read with Val, so an empty box adds 0 and "12abc" adds 12.
    ''' </summary>
    Function totaltarget(ByVal total As Double)
        total += Val(txtfirst.Text)
        total += Val(txtsecond.Text)
        total += Val(txtthird.Text)
        total += Val(txtfourth.Text)
        total += Val(txtfifth.Text)
        total += Val(txtsixth.Text)
        total += Val(txtseventh.Text)
        total += Val(txteight.Text)
        total += Val(txtnineth.Text)
        total += Val(txttenth.Text)
        total += Val(txteleventh.Text)
        total += Val(txt12.Text)
        ' Only a sum strictly above the net value is refused. With a net value of 1000 and twelve
        ' boxes of 100, the sum is 1200, so the message shows, newdata empties every box and 1200
        ' is still returned. A sum of exactly 1000 is accepted and shown in txttotal.
        If total > Val(lblval.Text) Then
            MsgBox(" Target total should not be greater than the Net Value...")
            newdata()
        Else
            txttotal.Text = total
        End If
        Return total
    End Function
    Sub filldata()
        ' Reset drops the tables of any earlier order, so Tables(0) below holds this query's
        ' result.
        dslt.Reset()
        ' The order number goes in as a parameter, and Fill opens and closes cn itself when it is
        ' closed.
        da = New SqlDataAdapter("select StartDt, ntwt,T1,T2, T3,T4,T5,T6,T7,T8,T9,T10,T11,T12 From TrnWorkOrder Where  TRNWORKORDER.ORDERNO=@orderno", cn)
        da.SelectCommand.Parameters.AddWithValue("@orderno", Gridwo.TextBox1.Text)
        da.Fill(dslt, "WO")
        ' Row 0 supplies every value, and ntwt becomes the limit that totaltarget and Save compare
        ' against.
        lblval.Text = dslt.Tables(0).Rows(0).Item("ntwt").ToString
        lblstartdate.Text = dslt.Tables(0).Rows(0).Item("StartDt")
        txtfirst.Text = dslt.Tables(0).Rows(0).Item("T1").ToString
        txtsecond.Text = dslt.Tables(0).Rows(0).Item("T2").ToString
        txtthird.Text = dslt.Tables(0).Rows(0).Item("T3").ToString
        txtfourth.Text = dslt.Tables(0).Rows(0).Item("T4").ToString
        txtfifth.Text = dslt.Tables(0).Rows(0).Item("T5").ToString
        txtsixth.Text = dslt.Tables(0).Rows(0).Item("T6").ToString
        txtseventh.Text = dslt.Tables(0).Rows(0).Item("T7").ToString
        txteight.Text = dslt.Tables(0).Rows(0).Item("T8").ToString
        txtnineth.Text = dslt.Tables(0).Rows(0).Item("T9").ToString
        txttenth.Text = dslt.Tables(0).Rows(0).Item("T10").ToString
        txteleventh.Text = dslt.Tables(0).Rows(0).Item("T11").ToString
        txt12.Text = dslt.Tables(0).Rows(0).Item("T12").ToString
        ' Totals the loaded targets at once, so stored targets already above the net value trigger
        ' the message and are cleared.
        totaltarget(total)
    End Sub
    Private Sub Frm_target_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    ''' <summary>
    ''' frmset runs after InitializeComponent, so the form's controls are built by then.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MainMod.frmset(Me)
    End Sub

    ''' <summary>
    ''' Resets for another order. newdata clears the targets, then the order box is emptied and
    ''' takes focus, and the net value and start date labels are hidden.
    ''' </summary>
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        newdata()
        Gridwo.TextBox1.Text = ""
        Gridwo.TextBox1.Focus()
        Label1.Visible = False
        lblstartdate.Visible = False : lblnetval.Visible = False : lblval.Visible = False

    End Sub

    ''' <summary>
    ''' lblval is left alone, so the net value limit stays in place while the boxes are re-entered.
    ''' totaltarget also calls this whenever the sum is too high.
    ''' </summary>
    Public Sub newdata()
        txtfirst.Text = ""
        txtsecond.Text = ""
        txtthird.Text = ""
        txtfourth.Text = ""
        txtfifth.Text = ""
        txtsixth.Text = ""
        txtseventh.Text = ""
        txteight.Text = ""
        txtnineth.Text = ""
        txttenth.Text = ""
        txteleventh.Text = ""
        txt12.Text = ""
        txttotal.Text = ""
        txtfirst.Focus()
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' If the total is over the net value, this clears the boxes and the save stops here.
        If totaltarget(total) > Val(lblval.Text) Then Exit Sub
        ' Each target passes through Val before being joined into the text, so every box is
        ' written as a number, or 0 when empty. Only the order number is passed as a parameter.
        Dim sql As String = "Update Trnworkorder set T1 = " & Val(txtfirst.Text).ToString & ", T2=" & Val(txtsecond.Text).ToString & ", T3=" & Val(txtthird.Text).ToString & ", T4=" & Val(txtfourth.Text).ToString & ", T5=" & Val(txtfifth.Text).ToString & ", T6=" & Val(txtsixth.Text).ToString & ", T7=" & Val(txtseventh.Text).ToString & ", T8=" & Val(txteight.Text).ToString & ", T9=" & Val(txtnineth.Text).ToString & ", T10=" & Val(txttenth.Text).ToString & ", T11=" & Val(txteleventh.Text).ToString & ", T12=" & Val(txt12.Text).ToString & " where orderno =@orderno"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@orderno", Gridwo.TextBox1.Text)
        ' Closing first keeps Open from throwing if cn was left open.
        cn.Close()
        cn.Open()
        cmd.ExecuteNonQuery()
        cn.Close()
        MsgBox("Data updated successfully.....")
        ' The boxes keep their saved values, and only the order labels are hidden.
        lblstartdate.Visible = False : Label1.Visible = False : lblnetval.Visible = False : lblval.Visible = False

    End Sub

    Private Sub txtfirst_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtfirst.GotFocus
        ' When go_txt is Nothing, the box gets the default Color value; each target box below
        ' follows the same rule.
        txtfirst.BackColor = IIf(IsNothing(go_txt), Nothing, go_txt)
    End Sub

    Private Sub txtsecond_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsecond.GotFocus
        txtsecond.BackColor = IIf(IsNothing(go_txt), Nothing, go_txt)
    End Sub

    Private Sub txtthird_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtthird.GotFocus
        txtthird.BackColor = IIf(IsNothing(go_txt), Nothing, go_txt)
    End Sub

    Private Sub txtfourth_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtfourth.GotFocus
        txtfourth.BackColor = IIf(IsNothing(go_txt), Nothing, go_txt)
    End Sub

    Private Sub txtfifth_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtfifth.GotFocus
        txtfifth.BackColor = IIf(IsNothing(go_txt), Nothing, go_txt)
    End Sub

    Private Sub txtsixth_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsixth.GotFocus
        txtsixth.BackColor = IIf(IsNothing(go_txt), Nothing, go_txt)

    End Sub

    Private Sub txtseventh_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtseventh.GotFocus
        txtseventh.BackColor = IIf(IsNothing(go_txt), Nothing, go_txt)
    End Sub

    Private Sub txteight_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txteight.GotFocus
        txteight.BackColor = IIf(IsNothing(go_txt), Nothing, go_txt)
    End Sub

    Private Sub txtnineth_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtnineth.GotFocus
        txtnineth.BackColor = IIf(IsNothing(go_txt), Nothing, go_txt)
    End Sub

    Private Sub txttenth_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txttenth.GotFocus
        txttenth.BackColor = IIf(IsNothing(go_txt), Nothing, go_txt)
    End Sub

    Private Sub txteleventh_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txteleventh.GotFocus
        txteleventh.BackColor = IIf(IsNothing(go_txt), Nothing, go_txt)
    End Sub

    Private Sub txt12_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt12.GotFocus
        txt12.BackColor = IIf(IsNothing(go_txt), Nothing, go_txt)
    End Sub

    Private Sub txtfirst_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtfirst.KeyPress, txtsecond.KeyPress, txtthird.KeyPress, txtfourth.KeyPress, txtfifth.KeyPress, _
                txtsixth.KeyPress, txtseventh.KeyPress, txteight.KeyPress, txtnineth.KeyPress, txttenth.KeyPress, txteleventh.KeyPress, txt12.KeyPress, txttotal.KeyPress
        ' onlynum receives the typed character code, and its result replaces the key. If it lets
        ' Enter (13) through, Enter is turned into Tab to move to the next box.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{tab}")
        End If
    End Sub


    Private Sub txtfirst_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtfirst.KeyUp, txtsecond.KeyUp, txtthird.KeyUp, txtfourth.KeyUp, txtfifth.KeyUp, _
                txtsixth.KeyUp, txtseventh.KeyUp, txteight.KeyUp, txtnineth.KeyUp, txttenth.KeyUp, txteleventh.KeyUp, txt12.KeyUp, txttotal.KeyUp
        ' The key has reached the box by now, so the total includes it.
        totaltarget(total)
    End Sub

    Private Sub Gridwo_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridwo.TKeyPress
        ' Only Enter acts. An empty order number hides the order labels; otherwise the order is
        ' loaded, the labels are shown and focus moves on.
        If Asc(e.KeyChar) = 13 Then
            If Gridwo.TextBox1.Text = "" Then
                lblstartdate.Visible = False : Label1.Visible = False : lblnetval.Visible = False : lblval.Visible = False
            End If
            If Gridwo.TextBox1.Text <> "" Then
                filldata()
                ' The labels are shown only after filldata has filled them.
                lblstartdate.Visible = True : Label1.Visible = True : lblnetval.Visible = True : lblval.Visible = True
                SendKeys.Send("{tab}")
            End If
        End If
    End Sub

    ''' <summary>
    ''' GropboxRePaint redraws the panel on every Paint event, as it does for Panel1 below.
    ''' </summary>
    Private Sub PanBtn_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
End Class
End Namespace
