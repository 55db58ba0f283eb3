' Keeps the rates and balances behind a goods received note (GRN) in step once it is saved, and
' handles the form's paint, focus and search-filter events. UpdateNewRate takes one grid row and a
' material inward line number. It writes the rate to that line, recalculates landed rates in SQL,
' and then refreshes the issue documents that drew on that line. FillPurBal and DeletePurBal add
' or reverse this GRN's amount in the supplier ledger's purchase balance. Reads go through the
' shared cn, cmd, dr and sql fields, and each read closes and reopens cn first. Writes go through
' CmdCommit on ConCommit, whose open state is managed elsewhere.
Namespace Inventory
Partial Public Class Frm_GRN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column 38 of grid row j holds the entered rate, and Autono picks the TrnMINL line. When the
    ''' row's stock and purchase units match, the rate is written unchanged. Otherwise it is divided
    ''' by the product group factor. Both branches are then followed by set-based updates and
    ''' issue-total refreshes that depend on the minno, cditem and poentno read here.
    ''' </summary>
    Private Sub UpdateNewRate(ByVal j As Integer, ByVal Autono As Integer)
        Dim cditem As Integer, autoentry As Integer
        Dim minno As Integer, poentno As Integer
        Dim icstr As String
        Dim arrSentStr() As String
        Dim strSeparator As String = "|"
        Dim urate As Double
        Dim varEntNo As String
        Dim i As Integer
        ' The reader ordinals used below are 0 EntNo, 1 CdItem, 3 Unit, 4 purchase unit name and 5
        ' POEntNo. Only current lines (IsEditDel 'C') are matched.
        sql = "Set Transaction Isolation Level Read Uncommitted SELECT TrnMINL.EntNo, TrnMINL.CdItem, MstItm.ItemNmE, " & _
        "MstItm.Unit, MstGen.Name AS purchaseUnit,TrnMINL.POEntNo FROM TrnMINL INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem INNER JOIN MstGen ON " & _
        "MstItm.PurchaseUnit = MstGen.MstID WHERE MstGen.MstName = 'UNIT' AND TrnMINL.IsEditDel = 'C' " & _
        "AND TrnMINL.AutoNo = '" & Autono.ToString & "'"

        ' Closing first lets Open succeed even if the shared connection was left open by an
        ' earlier call.
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)

        'This block is effective for the same unit.

        dr = cmd.ExecuteReader

        ' If no row is found, minno, cditem and poentno stay 0, and the later sub-issue lookup
        ' runs with those zeros.
        If dr.Read Then
            ' GetInt64 requires bigint columns, and the Long values are narrowed into Integer
            ' variables.
            minno = dr.GetInt64(0)
            cditem = dr.GetInt64(1)
            poentno = dr.GetInt64(5)

            ' The unit names are compared as plain strings, so the branch depends on an exact text
            ' match between stock unit and purchase unit.
            If dr.GetString(3) = dr.GetString(4) Then

                ' Closing cn also ends the open reader. The writes below use the separate
                ' ConCommit connection.
                cn.Close()
                ' Val reads the leading number of the cell, so "125.5" gives 125.5 and a blank
                ' cell gives 0.
                CmdCommit.CommandText = "Update TrnMINL set NewRate='" & Val(MSF.TextMatrix(j, 38)).ToString & "',NewUrate='" & Val(MSF.TextMatrix(j, 38)).ToString & "' " & _
                "Where TrnMINL.AutoNo = '" & Autono.ToString & "'"
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()

                ' Sub-issue lines are tied to this inward line by MIN entry, item and PO entry
                ' together.
                CmdCommit.CommandText = "Update TrnSubIssueL set Prate='" & Val(msf.textmatrix(j, 38)).ToString & "',Rate='" & Val(msf.textmatrix(j, 38)).ToString & "' " & _
                "Where MINNo='" & minno.ToString & "' AND CdItem='" & cditem.ToString & "' AND POENTNO='" & poentno.ToString & "'"
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()

            Else
                cn.Close()
                ' Det2Eng of the item's product group serves as the purchase-to-stock unit factor.
                sql = "Set Transaction Isolation Level Read Uncommitted SELECT MstGen.Name, MstGen.Det1Eng, MstGen.Det2Eng FROM MstItm INNER JOIN" & _
                    " MstGen ON MstItm.ItPGrCd = MstGen.MstID INNER JOIN" & _
                    " TrnMINL ON MstItm.CdItem = TrnMINL.CdItem INNER JOIN" & _
                    " TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo WHERE MstGen.MstName = 'PRODUCT GROUP' " & _
                    "AND TrnMINL.IsEditDel = 'C' AND TrnMINL.AutoNo = '" & Autono.ToString & "' AND" & _
                    " TrnMIN.Branchno = '" & branchno.ToString & "'"
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                dr = cmd.ExecuteReader
                ' Without a product group row, the unit rate defaults to the entered rate.
                urate = Val(MSF.TextMatrix(j, 38))
                If dr.Read Then
                    ' For example, 500 per purchase unit with Det2Eng "50" gives a unit rate of
                    ' 10. A zero or non-numeric factor keeps 500, which avoids dividing by zero.
                    If Val(dr.GetString(2)) <> 0 Then
                        urate = Val(MSF.TextMatrix(j, 38)) / Val(dr.GetString(2))
                    Else
                        urate = Val(msf.textmatrix(j, 38))
                    End If
                End If

                cn.Close()

                ' NewRate takes the raw cell text as a parameter, while NewUrate takes the
                ' converted per-unit rate.
                CmdCommit.CommandText = "Update TrnMINL set NewRate=@NewRate,NewUrate='" & urate.ToString & "' " & _
                "Where TrnMINL.AutoNo = '" & Autono.ToString & "'"
                CmdCommit.Connection = ConCommit
                ' CmdCommit is shared, so parameters are cleared before adding and again
                ' afterwards. That stops later concatenated commands from carrying a stale
                ' parameter.
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@NewRate", MSF.TextMatrix(j, 38))
                CmdCommit.ExecuteNonQuery()
                CmdCommit.Parameters.Clear()

                ' Prate keeps the purchase-unit rate and Rate gets the per-unit rate, matching the
                ' TrnMINL write above.
                CmdCommit.CommandText = "Update TrnSubIssueL set Prate=@Prate,Rate='" & urate.ToString & "' " & _
                "Where MINNo='" & minno.ToString & "' AND CdItem='" & cditem.ToString & "' AND POENTNO='" & poentno.ToString & "'"

                CmdCommit.Connection = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@Prate", MSF.TextMatrix(j, 38))
                CmdCommit.ExecuteNonQuery()
                CmdCommit.Parameters.Clear()
            End If
        End If


        'update the trnminl with newrate for other units
        CmdCommit.CommandText = "Update TrnMINL set TrnMINL.NewRate = ((TrnGRN.PassingAmt+TrnGRN.Expenses-TrnGRN.ModvateAmt)*TrnMinl.Rate/TrnGRN.Amt), " & _
       " TrnMINL.NewURate = ((TrnGRN.PassingAmt+TrnGRN.Expenses-TrnGRN.ModvateAmt)*TrnMinl.Rate/TrnGRN.Amt) FROM TrnGRN, TrnMINL, TrnGRNL, TrnInspection, " & _
       "MstItm, MstGen  WHERE ltrim(rtrim(trngrnl.icno))=ltrim(rtrim(trninspection.icseries)) + ' ' + ltrim(rtrim(str(trninspection.cdicno))) AND " & _
       "TrnMINL.EntNo = TrnInspection.MinEntNo AND  TrnGRN.EntNo = TrnGRNL.EntNo AND " & _
       "TrnMINL.CdItem = MstItm.CdItem AND  MstItm.PurchaseUnit = MstGen.MstID And MstItm.Unit = MstGen.Name " & _
       " AND TrnGRN.IsEditDel = 'C' AND TrnGRN.PassingAmt <> 0 and TrnInspection.IsEditDel='C' AND " & _
       "MstGen.MstName = 'UNIT' AND  TrnMINL.Approvedqty <> 0  AND TrnMINL.AutoNo = '" & Autono.ToString & "'"
        CmdCommit.Connection = ConCommit
        ' This runs the landed-rate update built above for this line, whichever branch ran. The
        ' GRN line's IC number is matched against the inspection series plus a space plus the
        ' trimmed IC number. Only items whose stock unit equals the purchase unit name, with a
        ' non-zero passing amount and approved quantity, are updated, and their earlier values are
        ' overwritten. For example, passing 10000, expenses 500, modvat 500, GRN amount 8000 and
        ' rate 40 give 10000*40/8000 = 50.
        CmdCommit.ExecuteNonQuery()

        'update rate as zero for grn passing amount zero

        CmdCommit.CommandText = "UPDATE TrnMINL Set TrnMINL.NewRate = 0 from TrnMINL, TrnGRN, " & _
                                "TrnInspection, TrnGRNL WHERE TrnInspection.EntNo = TrnGRNL.ICENTNo AND " & _
                                "TrnInspection.MinEntNo = TrnMINL.EntNo AND TrnGRN.EntNo = TrnGRNL.EntNo AND " & _
                                " TrnGRN.IsEditDel = 'C' And TrnInspection.IsEditDel='C' AND TrnGRN.PassingAmt = 0 " & _
                                " AND TrnMINL.AutoNo = '" & Autono.ToString & "'"
        CmdCommit.Connection = ConCommit
        ' When the GRN passing amount is 0, NewRate alone is set to 0 and NewURate is left as is.
        ' This join links inspection to GRN lines through ICENTNo instead of the IC number text.
        CmdCommit.ExecuteNonQuery()


        'update grn rate and amount in iss
        icstr = ""
        ' This collects the issue entry numbers whose sub-lines were repriced above.
        sql = "Set Transaction Isolation Level Read Uncommitted SELECT ENTNO FROM TRNSUBISSUEL Where MINNo='" & minno.ToString & "' AND CdItem='" & cditem.ToString & "' AND POENTNO='" & poentno.ToString & "'"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)

        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            While dr.Read
                ' Builds a list such as "12|15|", with a trailing separator after each entry.
                icstr = icstr & CStr(dr.GetValue(0)) & strSeparator
            End While

        End If
        cn.Close()
        ' The trailing separator leaves an empty last element, so a length of 1 means no rows. For
        ' "12|15|" the result is {"12","15",""}, and the loop runs i = 0 to 1.
        arrSentStr = icstr.Split(strSeparator)
        i = 0
        If arrSentStr.Length > 1 Then
            For i = 0 To arrSentStr.Length - 2
                ' CInt throws on a non-numeric entry. The value is then stored back as text for
                ' concatenation.
                varEntNo = CInt(arrSentStr(i).ToString)
                ' The issue header amount becomes the sum of pqty*prate over its sub-lines, with
                ' nulls treated as 0.
                CmdCommit.CommandText = "UPDATE TRNISSUE SET TRNISSUE.AMOUNT= " & _
         "(SELECT SUM(ISNULL(TrnSubIssuel.PQTY,0)*ISNULL(TrnSubIssuel.PRATE,0)) FROM TrnSubIssuel Where TrnSubIssuel.Entno= " & varEntNo & ") WHERE TRNISSUE.ENTNO= " & varEntNo & ""

                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()

                ' This statement has no outer WHERE clause, so each iteration recomputes Amt on
                ' every TrnIssueL row. Rows with no matching sub-lines get NULL from the SUM.
                CmdCommit.CommandText = "UPDATE  TrnIssueL SET  Amt = (SELECT SUM(isnull(TrnSubIssueL.pqty, 0) * isnull(TrnSubIssueL.prate, 0)) FROM TrnSubIssueL " & _
               "WHERE TrnSubIssueL.entno = TrnIssueL.entno AND TrnSubIssueL.cditem = TrnIssueL.cditem)"
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()

            Next
        End If

    End Sub

    ''' <summary>
    ''' In insert mode the GRN's net amount is added to the supplier's Purbal. In edit mode the
    ''' previously saved amount (finalamt) is removed first, so the balance reflects only the new
    ''' amount. In any other mode ledCode stays 0.
    ''' </summary>
    Private Sub FillPurBal()
        Dim ledCode As Integer, pur_bal As Double, a As Integer
        If lblmode.Text = "INSERT MODE" Then
            ' The inner join on TrnGRN means the supplier must already appear on some GRN. TOP 1
            ' is used because each such GRN repeats the same ledger row.
            sql = "Set Transaction Isolation Level Read Uncommitted SELECT TOP 1 TrnGRN.CdSupplier, MstLedger.Purbal FROM MstLedger INNER JOIN TrnGRN ON MstLedger.CdLed = TrnGRN.CdSupplier WHERE MstLedger.TableName = 'Ledger' AND MstLedger.LedNmE = @LedNmE"

            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@LedNmE", gridtxtpartynm.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                ledCode = dr.GetInt64(0)
                ' A null Purbal leaves pur_bal at 0.
                If Not dr.IsDBNull(1) Then
                    pur_bal = dr.GetDouble(1)
                End If

            End If
            cn.Close()

            ''To Add PurBAl
        ElseIf lblmode.Text = "EDIT MODE" Then
            ''To Delete PurBAl
            sql = "Set Transaction Isolation Level Read Uncommitted select CdLed from MstLedger where ledNme=@LedNmE "

            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@LedNmE", gridtxtpartynm.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                ledCode = dr.GetInt64(0)
            End If
            cn.Close()

            ' If the name lookup found nothing, ledCode is 0 here.
            sql = "Set Transaction Isolation Level Read Uncommitted select PurBal from MstLedger where CdLed='" & ledCode.ToString & "' "
            cmd = New SqlClient.SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' A single space or a null counts as a zero balance. Convert.ToString turns DBNull
                ' into an empty string, so the first test does not throw on null.
                If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                    pur_bal = dr.GetDouble(0)
                Else
                    pur_bal = 0
                End If
            End If
            cn.Close()

            'Subtract the previous entered amount
            pur_bal = pur_bal - Convert.ToDouble(finalamt)
        End If
        ' For example, a balance of 5000 with a previous amount of 1200 and a new net amount of
        ' 1500 gives 5000 - 1200 + 1500 = 5300. CDbl throws if the net amount box is blank.
        pur_bal = pur_bal + CDbl(txtnetamount.Text)
        ' The balance is written as text, and the database converts it when storing Purbal.
        CmdCommit.CommandText = "Update MstLedger set Purbal='" & pur_bal.ToString & "' where CdLed='" & ledCode.ToString & "'"
        CmdCommit.Connection = ConCommit
        a = CmdCommit.ExecuteNonQuery
        If a > 0 Then
        End If
        cn.Close()
    End Sub
    ''' <summary>
    ''' Reverses this GRN's previously saved amount from the supplier's purchase balance. Outside
    ''' edit mode, ledCode and pur_bal both stay 0, so the update targets CdLed 0 with a balance of
    ''' 0.
    ''' </summary>
    Private Sub DeletePurBal()
        Dim ledCode As Integer, pur_bal As Double, a As Integer

        ''To Delete PurBAl
        If lblmode.Text = "EDIT MODE" Then
            sql = "Set Transaction Isolation Level Read Uncommitted select CdLed from MstLedger where ledNme=@LedNmE "

            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@LedNmE", gridtxtpartynm.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                ledCode = dr.GetInt64(0)
            End If
            cn.Close()

            sql = "Set Transaction Isolation Level Read Uncommitted select PurBal from MstLedger where CdLed='" & ledCode.ToString & "' "
            cmd = New SqlClient.SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                    pur_bal = dr.GetDouble(0)
                Else
                    pur_bal = 0
                End If
            End If
            cn.Close()

            'Subtract the previous entered amount
            pur_bal = pur_bal - Convert.ToDouble(finalamt)
        End If

        ' For example, a balance of 5000 less a previous amount of 1200 leaves 3800.
        CmdCommit.CommandText = "Update MstLedger set Purbal='" & pur_bal.ToString & "' where CdLed='" & ledCode.ToString & "'"
        CmdCommit.Connection = ConCommit
        a = CmdCommit.ExecuteNonQuery
        If a > 0 Then
        End If
        cn.Close()
    End Sub


    ''' <summary>
    ''' Each paint of the form or a panel hands redrawing to the shared FormRePaint or
    ''' GropboxRePaint helper.
    ''' </summary>
    Private Sub Frm_GRN_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
    Private Sub PanelJv_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles PanelJv.Paint
        GropboxRePaint(PanelJv)
    End Sub
    Private Sub panelmain_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles panelmain.Paint
        GropboxRePaint(panelmain)
    End Sub
    Private Sub panelsearch_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles panelsearch.Paint
        GropboxRePaint(panelsearch)
    End Sub
    Private Sub Panel5_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub
    Private Sub Panel1_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
    Private Sub Panel4_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub
    Private Sub Panel2_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    ''' <summary>
    ''' The focus handlers swap each field's background between go_txt and lo_txt to mark the field
    ''' being edited.
    ''' </summary>
    Private Sub txtgrnno_GotFocus(sender As Object, e As System.EventArgs) Handles txtgrnno.GotFocus
        txtgrnno.BackColor = go_txt
    End Sub
    Private Sub txtgrnno_LostFocus(sender As Object, e As System.EventArgs) Handles txtgrnno.LostFocus
        txtgrnno.BackColor = lo_txt
    End Sub
    Private Sub mtbgrndate_GotFocus(sender As Object, e As System.EventArgs) Handles mtbgrndate.GotFocus
        mtbgrndate.BackColor = go_txt
    End Sub
    Private Sub mtbgrndate_LostFocus(sender As Object, e As System.EventArgs) Handles mtbgrndate.LostFocus
        mtbgrndate.BackColor = lo_txt
    End Sub
    Private Sub txtbillno_GotFocus(sender As Object, e As System.EventArgs) Handles txtbillno.GotFocus
        txtbillno.BackColor = go_txt
    End Sub
    Private Sub txtbillno_LostFocus(sender As Object, e As System.EventArgs) Handles txtbillno.LostFocus
        txtbillno.BackColor = lo_txt
    End Sub
    Private Sub mtbbilldate_GotFocus(sender As Object, e As System.EventArgs) Handles mtbbilldate.GotFocus
        mtbbilldate.BackColor = go_txt
    End Sub
    Private Sub mtbbilldate_LostFocus(sender As Object, e As System.EventArgs) Handles mtbbilldate.LostFocus
        mtbbilldate.BackColor = lo_txt
    End Sub
    Private Sub txtrmks_GotFocus(sender As Object, e As System.EventArgs) Handles txtrmks.GotFocus
        txtrmks.BackColor = go_txt
    End Sub
    Private Sub txtrmks_LostFocus(sender As Object, e As System.EventArgs) Handles txtrmks.LostFocus
        txtrmks.BackColor = lo_txt
    End Sub
    Private Sub txtpassingamount_GotFocus(sender As Object, e As System.EventArgs) Handles txtpassingamount.GotFocus
        txtpassingamount.BackColor = go_txt
    End Sub
    Private Sub txtpassingamount_LostFocus(sender As Object, e As System.EventArgs) Handles txtpassingamount.LostFocus
        txtpassingamount.BackColor = lo_txt
    End Sub

#Region "Search Option Code Begins Here"
    ''' <summary>
    ''' Each search checkbox enables its filter inputs and moves focus to them when checked, and
    ''' disables them when unchecked.
    ''' </summary>
    Private Sub chkgrno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkgrno.Click
        If chkgrno.Checked = True Then
            gridtxtseriessearch.Enabled = True
            gridtxtGRNNo.Enabled = True
            gridtxtseriessearch.Focus()
        Else
            gridtxtseriessearch.Enabled = False
            gridtxtGRNNo.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Unchecking also clears the party name text and calls gridvis before disabling the box, so no
    ''' stale party filter remains.
    ''' </summary>
    Private Sub chkpartynm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkpartynm.Click
        If chkpartynm.Checked = True Then
            gridtxtsrchpartynm.Enabled = True
            gridtxtsrchpartynm.Focus()
        Else
            gridtxtsrchpartynm.TextBox1.Text = ""
            gridtxtsrchpartynm.gridvis()
            gridtxtsrchpartynm.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The from and to date pickers and their labels are switched together as one range.
    ''' </summary>
    Private Sub chkdatewise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdatewise.Click
        If chkdatewise.Checked = True Then
            lblfrom.Enabled = True
            dtpfrom.Enabled = True
            lblto.Enabled = True
            dtpto.Enabled = True
            dtpfrom.Focus()
        Else
            lblfrom.Enabled = False
            dtpfrom.Enabled = False
            lblto.Enabled = False
            dtpto.Enabled = False
        End If
    End Sub
    Private Sub chkamount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkamount.Click
        If chkamount.Checked = True Then
            txtsrchamt.Enabled = True
            txtsrchamt.Focus()
        Else
            txtsrchamt.Enabled = False
        End If
    End Sub
    Private Sub chkbillno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkbillno.Click
        If chkbillno.Checked = True Then
            txtsrchbillno.Enabled = True
            txtsrchbillno.Focus()
        Else
            txtsrchbillno.Enabled = False
        End If
    End Sub
#End Region

End Class
End Namespace
