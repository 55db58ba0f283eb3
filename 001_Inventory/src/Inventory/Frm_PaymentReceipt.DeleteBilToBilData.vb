' Reverses what an edited payment or receipt had applied to its invoices, and drives the search
' panel of the payment/receipt form. In edit mode, DeleteBilToBilData first marks the old
' bill-to-bill rows as deleted. It then walks the grid MSF1, finds each row's purchase or sale
' invoice, and takes back the amounts held per row in OldRecPay, OldIntAmt, OldDisAmt and
' OldCusAmt. The checkbox handlers enable or clear the search inputs, and fillgrid turns them into
' a WHERE and ORDER BY clause on a parameterised command before calling findrecords. The selected
' tab decides purchase versus sale and Pay versus Rec throughout, and all steps share the
' form-level sql, cmd, dr, cn and cn1.
Imports System.Data.SqlClient
Imports ADODB
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility
Imports KS002.XCELL
#Const excel = False
Namespace Inventory
Partial Public Class Frm_PaymentReceipt
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Does nothing unless lblmode shows "EDIT MODE". Grid rows 1 through Rows-2 are visited, so
    ''' row 0 and the last row are never touched; a grid of 5 rows visits rows 1, 2 and 3. For each
    ''' row it looks up the invoice, reads its five totals, subtracts the old applied amounts and
    ''' writes them back. It stops at the first lookup or update that fails, and rows already
    ''' updated stay updated.
    ''' </summary>
    Public Sub DeleteBilToBilData()
        ' Entry number of the invoice found for the current row. It is set by that row's lookup
        ' before the totals are read or updated.
        Dim Edtnopurchase As Integer = 0
        Dim concode As Integer = 0
        Dim intAmt As Double
        Dim disAmt As Double
        Dim CusAmt As Double
        Dim RecPayemt As Double
        Dim PenPayment As Double
        Dim reccnt As Integer
        If lblmode.Text = "EDIT MODE" Then
            ' Marks every TrnBilToBil row of the old entry (oldcode) with 'D' and stamps the user,
            ' host and server time. This runs on cn1 before the loop, so it has already taken
            ' effect if the loop later exits early.
            sql = "Update TrnBilToBil set IsEditDel='D' ,DelCdUser='" & UserCode.ToString & "',DelUserDt=GetDate(),DelHost='" & host1.ToString & "' where PayRecEntNo='" & oldcode.ToString & "'"
            cn1.Execute(sql)
            For j As Integer = 1 To MSF1.Rows - 2
                ' The Payment/Contra tab settles purchases, so its invoices are looked up in
                ' TrnPur; the other tab uses TrnSale.
                If (TabControl1.SelectedTab.Text.Trim() = "Payment/Contra") Then
                    If (MSF1.TextMatrix(j, 2) <> "") Then
                        ' Only current purchases (IsEditDel 'C') count, and the party is matched
                        ' through the ledger name. The full text of grid column 2 is the invoice
                        ' number.
                        sql = "SELECT TrnPur.EntNo, MstLedger.CdLed FROM TrnPur INNER JOIN MstLedger ON TrnPur.CdLed = MstLedger.CdLed WHERE TrnPur.IsEditDel = 'C' AND MstLedger.LedNmE = @PartyNm AND TrnPur.InvNo = @InvNo"
                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@PartyNm", gridpaypartynm.TextBox1.Text)
                        cmd.Parameters.AddWithValue("@InvNo", MSF1.TextMatrix(j, 2))
                        ' Closing before opening avoids the exception SqlConnection.Open throws on
                        ' an already open connection; Close on a closed connection does nothing.
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader()
                        ' Only the first matching row is used. With no match the user is told,
                        ' focus goes to the party box and the whole method ends, leaving later
                        ' rows unadjusted.
                        If dr.Read = True Then
                            Edtnopurchase = CInt(dr.GetValue(0))
                            concode = CInt(dr.GetValue(1))
                        Else
                            MsgBox("Please Check The PartyName or InvNo", , MsgTitle)
                            gridpaypartynm.TextBox1.Focus()
                            cn.Close()
                            Exit Sub
                        End If
                        cn.Close()
                    End If
                Else
                    If MSF1.TextMatrix(j, 2) <> "" Then
                        ' On the receipt side column 2 holds a prefixed number, and only the part
                        ' after the first hyphen is used, so "S-125" searches for "125". The text
                        ' needs at least one hyphen, or tar(1) is out of range.
                        Dim tar() As String = MSF1.TextMatrix(j, 2).Split("-")
                        ' Sales are matched on their own PartyNm column, with no IsEditDel
                        ' condition.
                        sql = "Select Entno,CdLed from TrnSale Where PartyNm = @PartyNm And InvNo=@InvNo"
                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@PartyNm", gridpaypartynm.TextBox1.Text)
                        cmd.Parameters.AddWithValue("@InvNo", tar(1))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader()
                        If dr.Read = True Then
                            Edtnopurchase = CInt(dr.GetValue(0))
                            concode = CInt(dr.GetValue(1))
                        Else
                            MsgBox("Please Check The PartyName or InvNo", , MsgTitle)
                            gridpaypartynm.TextBox1.Focus()
                            cn.Close()
                            Exit Sub
                        End If
                        cn.Close()
                    End If
                End If
                ' Rows with a blank column 2 have no invoice to reverse and are skipped.
                If MSF1.TextMatrix(j, 2) = "" Then Continue For
                ' Undoes this row's earlier settlement on the purchase: the old received amount
                ' goes back to pending, and the old interest, discount and customer amounts are
                ' taken off.
                If TabControl1.SelectedTab.Text.Trim() = "Payment/Contra" Then
                    sql = "select RecPayemt,PenPayment,IntAmt,DisAmt,CusAmt from TrnPur where EntNo='" & Edtnopurchase.ToString & "'"
                    cmd = New SqlCommand(sql, cn)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read = True Then
                        ' A value that is DBNull or a single space counts as 0. GetDouble does no
                        ' conversion, so a non-blank value must already be a double.
                        If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                            RecPayemt = dr.GetDouble(0)
                        Else
                            RecPayemt = 0
                        End If
                        If Not Convert.ToString(dr.GetValue(1)) = " " And Not IsDBNull(dr.GetValue(1)) Then
                            PenPayment = dr.GetDouble(1)
                        Else
                            PenPayment = 0
                        End If
                        If Not Convert.ToString(dr.GetValue(2)) = " " And Not IsDBNull(dr.GetValue(2)) Then
                            intAmt = dr.GetDouble(2)
                        Else
                            intAmt = 0
                        End If
                        If Not Convert.ToString(dr.GetValue(3)) = " " And Not IsDBNull(dr.GetValue(3)) Then
                            disAmt = dr.GetDouble(3)
                        Else
                            disAmt = 0
                        End If
                        If Not Convert.ToString(dr.GetValue(4)) = " " And Not IsDBNull(dr.GetValue(4)) Then
                            CusAmt = dr.GetDouble(4)
                        Else
                            CusAmt = 0
                        End If
                    End If
                    cn.Close()
                    ' Val reads the leading number of the stored text, and blank gives 0. With
                    ' RecPayemt 1000, PenPayment 500 and OldRecPay(j) "300", the invoice ends with
                    ' 700 received and 800 pending.
                    RecPayemt = RecPayemt - Val(OldRecPay(j))
                    PenPayment = PenPayment + Val(OldRecPay(j))
                    intAmt = intAmt - Val(OldIntAmt(j))
                    disAmt = disAmt - Val(OldDisAmt(j))
                    CusAmt = CusAmt - Val(OldCusAmt(j))
                    ' Amounts are written as two-decimal text, for example 700 becomes "700.00".
                    ' The interest and bill statuses come from grid columns 14 and 13 in upper
                    ' case.
                    sql = "Update TrnPur set RecPayemt='" & VB6.Format(RecPayemt, "0.00") & "',PenPayment='" & VB6.Format(PenPayment, "0.00") & "',IntAmt='" & VB6.Format(intAmt, "0.00") & "',DisAmt='" & VB6.Format(disAmt, "0.00") & "',CusAmt='" & VB6.Format(CusAmt, "0.00") & "',IntSta=@IntSta,BSta=@BSta where EntNo='" & Edtnopurchase.ToString & "'"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@IntSta", MSF1.TextMatrix(j, 14).ToUpper)
                    cmd.Parameters.AddWithValue("@BSta", MSF1.TextMatrix(j, 13).ToUpper)
                    cn.Close()
                    cn.Open()
                    ' Zero rows affected means no TrnPur row has this EntNo. The message is shown
                    ' and the method ends, so any later grid rows keep their old totals.
                    reccnt = cmd.ExecuteNonQuery()
                    If reccnt > 0 Then
                    Else
                        MsgBox("Data Is Not Inserted Sucessfully", , MsgTitle)
                        Exit Sub
                    End If
                Else
                    ' Same reversal against the sale invoice, using the entry number found in
                    ' TrnSale.
                    sql = "select RecPayemt,PenPayment,IntAmt,DisAmt,CusAmt from TrnSale where entno='" & Edtnopurchase.ToString & "'"
                    cmd = New SqlCommand(sql, cn)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read = True Then
                        ' As on the purchase side, DBNull or a single space reads as 0.
                        If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                            RecPayemt = dr.GetDouble(0)
                        Else
                            RecPayemt = 0
                        End If
                        If Not Convert.ToString(dr.GetValue(1)) = " " And Not IsDBNull(dr.GetValue(1)) Then
                            PenPayment = dr.GetDouble(1)
                        Else
                            PenPayment = 0
                        End If
                        If Not Convert.ToString(dr.GetValue(2)) = " " And Not IsDBNull(dr.GetValue(2)) Then
                            intAmt = dr.GetDouble(2)
                        Else
                            intAmt = 0
                        End If
                        If Not Convert.ToString(dr.GetValue(3)) = " " And Not IsDBNull(dr.GetValue(3)) Then
                            disAmt = dr.GetDouble(3)
                        Else
                            disAmt = 0
                        End If
                        If Not Convert.ToString(dr.GetValue(4)) = " " And Not IsDBNull(dr.GetValue(4)) Then
                            CusAmt = dr.GetDouble(4)
                        Else
                            CusAmt = 0
                        End If
                    End If
                    cn.Close()
                    ' Same arithmetic as for purchases: received goes down and pending goes up by
                    ' the same old amount, so their sum is unchanged.
                    RecPayemt = RecPayemt - Val(OldRecPay(j))
                    PenPayment = PenPayment + Val(OldRecPay(j))
                    intAmt = intAmt - Val(OldIntAmt(j))
                    disAmt = disAmt - Val(OldDisAmt(j))
                    CusAmt = CusAmt - Val(OldCusAmt(j))
                    ' Grid columns 14 and 13 supply the statuses here too.
                    sql = "Update TrnSale set RecPayemt='" & VB6.Format(RecPayemt, "0.00") & "',PenPayment='" & VB6.Format(PenPayment, "0.00") & "',IntAmt='" & VB6.Format(intAmt, "0.00") & "',DisAmt='" & VB6.Format(disAmt, "0.00") & "',CusAmt='" & VB6.Format(CusAmt, "0.00") & "',IntSta=@IntSta,BSta=@BSta where EntNo='" & Edtnopurchase.ToString & "'"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@IntSta", MSF1.TextMatrix(j, 14).ToUpper)
                    cmd.Parameters.AddWithValue("@BSta", MSF1.TextMatrix(j, 13).ToUpper)
                    cn.Close()
                    cn.Open()
                    ' A zero count ends the method the same way as on the purchase side.
                    reccnt = cmd.ExecuteNonQuery()
                    If reccnt > 0 Then
                    Else
                        MsgBox("Data Is Not Inserted Sucessfully", , MsgTitle)
                        Exit Sub
                    End If
                End If
            Next
        End If
    End Sub
#End Region


#Region " Checkbox Event "
    ''' <summary>
    ''' Unchecking empties and disables the party box and calls gridvis on it. fillgrid then ignores
    ''' the party filter, because it tests this checkbox first.
    ''' </summary>
    Private Sub chksearchpartynm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chksearchpartynm.CheckedChanged
        If chksearchpartynm.Checked = True Then
            gridsearchpartynm.TextBox1.Enabled = True
            gridsearchpartynm.TextBox1.Focus()
        Else
            gridsearchpartynm.TextBox1.Text = ""
            gridsearchpartynm.gridvis()
            gridsearchpartynm.TextBox1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The date range is applied by fillgrid only while this box is checked; the pickers keep their
    ''' dates when disabled.
    ''' </summary>
    Private Sub chkdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdate.CheckedChanged
        If chkdate.Checked = True Then
            dtpickerfrom.Enabled = True
            dtpickerto.Enabled = True
            dtpickerfrom.Focus()
        Else
            dtpickerfrom.Enabled = False
            dtpickerto.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Clearing the text on uncheck means a later re-check starts with an empty voucher filter.
    ''' </summary>
    Private Sub chkvoucher_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkvoucher.CheckedChanged
        If chkvoucher.Checked = True Then
            txtsearchvoucher.Enabled = True
            txtsearchvoucher.Focus()
        Else
            txtsearchvoucher.Enabled = False
            txtsearchvoucher.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' As with the voucher box, unchecking empties the amount so a stale value is not reused.
    ''' </summary>
    Private Sub chkamt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkamt.CheckedChanged
        If chkamt.Checked = True Then
            txtsearchamt.Enabled = True
            txtsearchamt.Focus()
        Else
            txtsearchamt.Enabled = False
            txtsearchamt.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Unchecking disables both the cash/cheque combo and the cheque number box. The combo keeps
    ''' its selection, but fillgrid skips it while this box is unchecked.
    ''' </summary>
    Private Sub chkcashcheque_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkcashcheque.CheckedChanged
        If chkcashcheque.Checked = True Then
            cmbsearchcc.Enabled = True
            cmbsearchcc.Focus()
        Else
            cmbsearchcc.Enabled = False
            txtsearchcheque.Enabled = False
            txtsearchcheque.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' A cheque number can be typed only when the combo is not "Cash".
    ''' </summary>
    Private Sub cmbsearchcc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbsearchcc.SelectedIndexChanged
        If cmbsearchcc.Text = "Cash" Then
            txtsearchcheque.Enabled = False
        Else
            txtsearchcheque.Enabled = True
        End If
    End Sub
#End Region

#Region " Selectedindex Changed "
    ''' <summary>
    ''' Switching tabs resets both entry areas, calls code, sets the title for payment or receipt,
    ''' calls increvoucher and refreshes both balances. increvoucher is called the same way on both
    ''' tabs.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        clear()
        Clear1()
        cmbpaycashbank.Focus()
        Call code()
        If TabControl1.SelectedTab.Text.Trim() = "Payment/Contra" Then
            lbltitle.Text = "P a y m e n t E n t r y S e a r c h"
            increvoucher()
        Else
            lbltitle.Text = "R e c e i p t E n t r y S e a r c h"
            increvoucher()
        End If
        showbal1()
        showbal()
    End Sub
#End Region

#Region " Fill Grid "

    ''' <summary>
    ''' Builds the filter and sort text from the search controls and sets cmd to the finished query
    ''' with its four parameters before calling findrecords. EntType is left as "Pay" or "Rec" for
    ''' the current tab.
    ''' </summary>
    Public Sub fillgrid()
        Dim str As String = ""
        Dim flag As Boolean
        Dim amtValue As Double = 0
        Dim searchdtto As String = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        Dim searchdtfrm As String = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        If TabControl1.SelectedTab.Text.Trim() = "Payment/Contra" Then
            lbltitle.Text = "P a y m e n t E n t r y S e a r c h"
            ' The clause always starts with the Etyp condition, so each later filter is appended
            ' with "and".
            str = " where Etyp='Pay'"
            EntType = "Pay"
        Else
            lbltitle.Text = "R e c e i p t E n t r y S e a r c h"
            str = " where Etyp='Rec'"
            EntType = "Rec"
        End If
        ' A party filter is added to the Etyp condition, so only that tab's entries for the
        ' party are listed.
        If chksearchpartynm.Checked = True Then
            If gridsearchpartynm.TextBox1.Text <> "" Then
                str = str & " and LedNme=@LedNme"
            End If
        End If
        ' Only current rows, marked 'C', are searched.
        str += " AND IsEditDel='C'"
        If chkdate.Checked = True Then

            ' Both dates are formatted as dd/mmm/yyyy and placed in the query as literals. BETWEEN
            ' includes both ends of the range.
            If dtpickerto.Text <> "" And dtpickerfrom.Text <> "" Then
                If str = "" Then
                    str = " where TrnDt between '" & searchdtfrm & "' and '" & searchdtto & "'"
                Else
                    str = str & " and TrnDt between '" & searchdtfrm & "' and '" & searchdtto & "'"
                End If
            End If
        End If
        If chkvoucher.Checked = True Then
            If txtsearchvoucher.Text <> "" Then
                If str = "" Then
                    str = " where VouNo = @VouNo "
                Else
                    str = str & " and VouNo = @VouNo"
                End If
            End If
        End If
        If chkamt.Checked = True Then
            If txtsearchamt.Text <> "" Then
                ' A leading < or > marks an operator. Text shorter than three characters, such as
                ' "<5", is rejected with a message.
                If txtsearchamt.Text.StartsWith("<") = True Or txtsearchamt.Text.StartsWith(">") = True Then
                    If txtsearchamt.Text.Length < 3 Then
                        MsgBox("Enter Amount", , MsgTitle)
                        txtsearchamt.Focus()
                        Exit Sub
                    End If
                    ' The operator is whatever leading <, > and = characters TrimStart removes.
                    ' For "<=500" the trimmed text is "500", so amtOp is "<=" and amtValue is 500,
                    ' giving "Amt <= @Amt".
                    Dim amtOp As String = txtsearchamt.Text.Substring(0, txtsearchamt.Text.Length - txtsearchamt.Text.TrimStart("<"c, ">"c, "="c).Length)
                    amtValue = Val(txtsearchamt.Text.Substring(amtOp.Length))
                    If str = "" Then
                        str = " where Amt " & amtOp & " @Amt"
                    Else
                        str = str & " and Amt " & amtOp & " @Amt"
                    End If
                Else
                    If txtsearchamt.Text.Length < 1 Then
                        MsgBox("Enter Amount", , MsgTitle)
                        txtsearchamt.Focus()
                        Exit Sub
                    End If
                    ' Without an operator the amount must match exactly. Val turns "250" into 250
                    ' and text that is not numeric into 0.
                    amtValue = Val(txtsearchamt.Text)
                    If str = "" Then
                        str = " where Amt= @Amt"
                    Else
                        str = str & " and Amt= @Amt"
                    End If
                End If
            End If

        End If
        ' "Cash" matches rows whose CheNo is "Cash". Cheque with a number matches that number.
        ' Cheque with no number excludes cash rows instead.
        If chkcashcheque.Checked = True Then
            If cmbsearchcc.SelectedItem <> "" Then
                If str = "" Then
                    If cmbsearchcc.Text = "Cash" Then
                        searchcc = "Cash"
                    Else
                        If txtsearchcheque.Text <> "" Then
                            searchcc = txtsearchcheque.Text
                        End If
                    End If
                    str = " where CheNo=@CheNo"
                Else
                    If cmbsearchcc.Text = "Cash" Then
                        searchcc = "Cash"
                        str = str & " and CheNo=@CheNo"
                    Else
                        If txtsearchcheque.Text <> "" Then
                            searchcc = txtsearchcheque.Text
                            str = str & " and CheNo=@CheNo"
                        Else
                            str = str & " and CheNo<>'Cash'"
                        End If
                    End If
                End If
            End If
        End If
        ' flag stays True only if no sort option is chosen, in which case the date order below is
        ' used.
        flag = True
        ' Sorts by party, then date, then voucher number. The cast to int orders vouchers
        ' numerically, so 9 comes before 10, and it needs VouNo to hold whole numbers.
        If rdbtnparty.Checked = True Then
            flag = False
            If str = "" Then
                If rbdtnasc.Checked = True Then
                    str = " order by LedNme asc,TrnDt asc, cast(VouNo as int) Asc"
                Else
                    str = " order by LedNme desc,TrnDt asc, cast(VouNo as int) Asc"
                End If
            Else
                If rbdtnasc.Checked = True Then
                    str = str & " order by LedNme asc,TrnDt asc, cast(VouNo as int) Asc"
                Else
                    str = str & " order by LedNme desc,TrnDt asc, cast(VouNo as int) Asc"
                End If
            End If
        End If
        ' Voucher order, with date breaking ties between equal voucher numbers.
        If rdbtnvoucher.Checked = True Then
            flag = False
            If str = "" Then
                If rbdtnasc.Checked = True Then
                    str = " order by cast(VouNo as int) asc,TrnDt asc"
                Else
                    str = " order by cast(VouNo as int) desc,TrnDt asc"
                End If
            Else
                If rbdtnasc.Checked = True Then
                    str = str & " order by cast(VouNo as int) asc,TrnDt asc"
                Else
                    str = str & " order by cast(VouNo as int) desc,TrnDt asc"
                End If
            End If
        End If
        ' Date order, with voucher number breaking ties within a day.
        If rbdtndt.Checked = True Then
            flag = False
            If str = "" Then
                If rbdtnasc.Checked = True Then
                    str = " order by TrnDt asc, cast(VouNo as int) Asc"
                Else
                    str = " order by TrnDt desc, cast(VouNo as int) Asc"
                End If
            Else
                If rbdtnasc.Checked = True Then
                    str = str & " order by TrnDt asc, cast(VouNo as int) Asc"
                Else
                    str = str & " order by TrnDt desc, cast(VouNo as int) Asc"
                End If
            End If
        End If
        ' Amount order, then date and voucher for equal amounts.
        If rbdtnamt.Checked = True Then
            flag = False
            If str = "" Then
                If rbdtnasc.Checked = True Then
                    str = " order by Amt asc,TrnDt asc, cast(VouNo as int) Asc"
                Else
                    str = " order by Amt desc,TrnDt asc, cast(VouNo as int) Asc"
                End If
            Else
                If rbdtnasc.Checked = True Then
                    str = str & " order by Amt asc,TrnDt asc, cast(VouNo as int) Asc"
                Else
                    str = str & " order by Amt desc,TrnDt asc, cast(VouNo as int) Asc"
                End If
            End If
        End If
        ' Default when no sort option is chosen: by date, ascending or descending as the direction
        ' button says.
        If flag = True Then
            If rbdtnasc.Checked = True Then
                If str = "" Then
                    str = " order by TrnDt asc, cast(VouNo as int) Asc"
                Else
                    str = str & " order by TrnDt asc, cast(VouNo as int) Asc"
                End If
            Else
                If str = "" Then
                    str = " order by TrnDt desc, cast(VouNo as int) asc"
                Else
                    str = str & " order by TrnDt desc, cast(VouNo as int) asc"
                End If
            End If
        End If

        ' This local sql hides the form-level field of the same name. The join to MstLedger
        ' provides LedNme, which the party filter and party sort use.
        Dim sql As String = "SELECT TrnPayRec.Entno,dbo.MstLedger.LedNme, dbo.TrnPayRec.VouNo, dbo.TrnPayRec.TrnDt, dbo.TrnPayRec.CheNo, dbo.TrnPayRec.Amt,dbo.TrnPayRec.Remk,dbo.TrnPayRec.cdAcc FROM dbo.TrnPayRec INNER JOIN dbo.MstLedger ON dbo.TrnPayRec.CdPty = dbo.MstLedger.CdLed" & str
        cmd = New SqlCommand(sql, cn)
        ' All four parameters are always added, and any the clause does not reference go unused. A
        ' Nothing searchcc is sent as an empty string.
        cmd.Parameters.AddWithValue("@LedNme", gridsearchpartynm.TextBox1.Text)
        cmd.Parameters.AddWithValue("@VouNo", txtsearchvoucher.Text)
        cmd.Parameters.AddWithValue("@CheNo", If(searchcc, ""))
        cmd.Parameters.AddWithValue("@Amt", amtValue)
        ' The finished command is left in the shared cmd field when findrecords is called, since
        ' findrecords takes no arguments.
        findrecords()
    End Sub

#End Region

End Class
End Namespace
