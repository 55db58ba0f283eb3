' Saves a sale entry from the form into the database in one transaction, then prepares the form
' for the next entry. codegenerate proposes the next entry number per branch,
' cbSaletype_SelectedIndexChanged sets the sale type code and resets the item grid, and insertproc
' does the save. insertproc first turns names typed on the form into master codes through short
' reads on cn, rejects a bill number already saved, and checks the required fields. It then writes
' the TrnSale header, one TrnSalel row per item, and the linked TrnEqp and TrnWorkOrderL updates
' through CmdCommit on ConCommit under Trans. SetSqlParams binds every query's values by position
' as @p0, @p1 and so on.
Imports ADODB
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps the chosen sale type to the code later stored in TrnSale.cbSalTyp (REGULAR to RL,
    ''' PESTISIDE to PD, FOOD to FD) and passes 1, 2 or 3 to flx_Gr. Any other item leaves Saletype
    ''' and the grid layout unchanged, but the rows are still cleared below.
    ''' </summary>
    Private Sub cbSaletype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSaletype.SelectedIndexChanged
        If cbSaletype.SelectedItem = "REGULAR" Then
            Saletype = "RL"
            flx_Gr(1)
        ElseIf cbSaletype.SelectedItem = "PESTISIDE" Then
            Saletype = "PD"
            flx_Gr(2)
        ElseIf cbSaletype.SelectedItem = "FOOD" Then
            Saletype = "FD"
            flx_Gr(3)
        End If
        ' Setting Rows to 1 drops every item row and keeps only the header. Going back to 2 leaves
        ' one empty row to type into, so lines entered under the previous sale type are discarded.
        MSF.Rows = 1
        MSF.Rows = 2
    End Sub

    Private Sub SetSqlParams(ByVal command As SqlCommand, ByVal ParamArray values() As Object)
        command.Parameters.Clear()
        For i As Integer = 0 To values.Length - 1
            If values(i) Is Nothing Then
                command.Parameters.AddWithValue("@p" & i, "")
            Else
                command.Parameters.AddWithValue("@p" & i, values(i))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Proposes the next entry number for the current branch and writes it to txtcode. Entry
    ''' numbers hold the branch above their last six digits. With branch 3, a highest existing EntNo
    ''' of 3000041 gives 3000042, and no rows at all gives "3000001".
    ''' </summary>
    Sub codegenerate()
        Try
            ' Read Uncommitted lets the lookup run without waiting on rows that another open
            ' transaction holds locked.
            Dim cmd As New SqlCommand("Set Transaction Isolation Level Read Uncommitted select top 1 EntNo from TrnSale where EntNo/1000000=@p0 order by EntNo desc ", cn)
            SetSqlParams(cmd, Convert.ToString(branch))
            ' Closing first keeps Open from failing if an earlier step left the shared connection
            ' open.
            cn.Close()
            cn.Open()
            Dim str As String
            str = Convert.ToString(cmd.ExecuteScalar)
            ' ExecuteScalar returns Nothing when no row matches, and Convert.ToString turns that
            ' into an empty string, so this branch starts the branch's first sequence.
            If str = "" Then
                txtcode.Text = Convert.ToString(branch) & "000001"
            Else
                ' Convert.ToInt32 limits entry numbers to the 32-bit range; a larger stored value
                ' throws and lands in the Catch below.
                txtcode.Text = Convert.ToString(Convert.ToInt32(str) + 1)
            End If
            cn.Close()
        Catch ex As Exception
            ' On any failure txtcode is emptied so an earlier number is not reused.
            txtcode.Text = ""
            MsgBox(ex.Message)
        End Try
        ' Closes again so the connection is shut whether the Try finished or failed.
        cn.Close()
    End Sub

    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Saves the whole sale. Lookups run on cn outside the transaction, and every write goes
    ''' through CmdCommit on ConCommit inside Trans. The header, all item rows and the linked
    ''' updates are therefore committed together or not at all. Leaving early with Exit Sub still
    ''' runs the Finally block, which disposes the uncommitted transaction and so rolls it back.
    ''' </summary>
    Sub insertproc()
        Dim headfrom, regCol, sb, comd, dbt As Integer
        Dim fdate As String
        Dim instype As String = ""
        Dim cashbk As String
        Dim ito_ito As String
        Dim res As Integer
        Dim entrytype As String = ""
        ' f is the duplicate bill flag. It must start at 0 because only the bill number check
        ' below sets it to 1.
        f = 0
        cashbk = "NULL"
        If ConCommit.State = ConnectionState.Closed Then
            ConCommit.Open()
        End If
        ' The transaction opens before any validation, so each early exit below relies on the
        ' Finally block to end it.
        Trans = ConCommit.BeginTransaction()
        CmdCommit.Transaction = Trans
        Try
            fdate = VB6.Format(dtpbilldt.Text, "dd/mmm/yyyy")

            If chkimtoimvat.Checked = True Then
                ito_ito = "1"
            Else
                ito_ito = "0"
            End If
            ''bill type
            If cmbbilltype.Text = "TAX" Then
                instype = "T"
            ElseIf cmbbilltype.Text = "RETAIL" Then
                instype = "R"
            ElseIf cmbbilltype.Text = "CST" Then
                instype = "C"
            ElseIf cmbbilltype.Text = "LABOUR" Then
                instype = "L"
            End If
            ' Single-letter codes are used here: instype goes to TrnSale.PTyp and paytype goes to
            ' CCtyp. A bill type or payment type outside the listed texts leaves its code empty.
            Dim paytype As String = ""
            If cmbtype.Text = "CREDIT" Then
                paytype = "R"
            ElseIf cmbtype.Text = "CASH" Then
                paytype = "C"
            End If

            ' Only cash sales carry the cash book chosen in cbcashbook; cashbk is sent to
            ' TrnSale.CshBk.
            If cmbtype.Text = "CREDIT" Then
                cashbk = "NULL"
            ElseIf cmbtype.Text = "CASH" Then
                cashbk = cbcashbook.Text
            End If
            ' ''ENTRY Type()
            If cmbEntryType.Text = "Work Order" Then
                entrytype = "W"
            Else
                entrytype = "D"
            End If


            ' dbt, the party's ledger code, stays 0 when the party name is empty or matches no
            ' ledger. An empty name is rejected later, after these lookups.
            If GridtxtPartyNm.TextBox1.Text = "" Then
            Else
                cmd = New SqlCommand("select cdled from mstledger where lednme=@p0", cn)
                SetSqlParams(cmd, GridtxtPartyNm.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    dbt = dr.GetInt64(0)
                End If
                cn.Close()
            End If

            ' headfrom is an Integer, so the "1" and "0" strings are converted, and it reaches
            ' IntTrans as 1 or 0.
            If chkinttran.Checked = True Then
                headfrom = "1"
            Else
                headfrom = "0"
            End If
            '''''Commodity
            If cmbcomd.Text = "" Then
                comd = 0
            Else
                ' Only the first row is read, so when several commodity rows share a name the
                ' Order by makes the lowest MstId win.
                cmd = New SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = @p0 Order by Mstid ", cn)
                SetSqlParams(cmd, cmbcomd.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    comd = dr.GetInt32(0)
                End If
                cn.Close()
            End If

            ''''' CHECK BILL NO......

            cmd = New SqlCommand("Select InvNo from TrnSale Where IsEditDel='C' and Invno = @p0", cn)
            ' Sets f to 1 when a saved sale (IsEditDel 'C', the same status this insert writes)
            ' already uses the bill number. The loop stops at the first row whose trimmed InvNo
            ' equals the trimmed bill number.
            SetSqlParams(cmd, txtbillno.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            While dr.Read
                If dr.GetString(0).Trim = txtbillno.Text.Trim Then
                    f = 1
                    Exit While
                End If
            End While
            cn.Close()

            ' sb, the sale head's ledger code, goes to SalHead and is passed to Insert_TrnLed
            ' together with dbt.
            sql = "SELECT MstLedger.CdLed FROM MstLedger where MstLedger.LedNme=@p0"
            cmd = New SqlCommand(sql, cn)
            SetSqlParams(cmd, GridtxtSalHead.TextBox1.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                sb = dr.GetInt64(0)
            End If
            cn.Close()

            ' regCol keeps its default of 0 when the register column name matches no mstgen row.
            sql = "select MstId from mstgen where MStName = 'REGCOLOUM' and name = @p0"
            cmd = New SqlCommand(sql, cn)
            SetSqlParams(cmd, GridtxtRegCol.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                regCol = dr.GetInt32(0)
            End If
            cn.Close()

            ' Everything from here runs only when the bill number is new; otherwise the Else
            ' branch reports the duplicate.
            If f = 0 Then
                ' taxper and taxamt hold the tax slots. Indices 0 to 13 become Tp1/Ta1 through
                ' Tp14/Ta14 in the header insert.
                Dim taxper(20), taxamt(20) As Double, H, I, J As Integer

                H = 0
                For J = 1 To 14
                    taxper(H) = 0
                    taxamt(H) = 0
                    H = H + 1
                Next J

                ' Each MSF1 row gives its slot number in column 7, its rate in column 3 and its
                ' amount in column 4. For example, a row holding 3, 5 and 12.5 sets taxper(2)=5
                ' and taxamt(2)=12.5, which are saved as Tp3 and Ta3. A slot number outside 1 to
                ' 21 throws and rolls the save back. Two rows with the same slot keep the later
                ' row's values.
                For I = 1 To MSF1.Rows - 1
                    H = CInt(MSF1.get_TextMatrix(I, 7))
                    taxper(H - 1) = CDbl(MSF1.get_TextMatrix(I, 3))
                    taxamt(H - 1) = CDbl(MSF1.get_TextMatrix(I, 4))
                Next I
                ' Required fields are checked in this order, and each failure focuses the missing
                ' field. Only the first item row's name (column 4), quantity (22) and rate (24)
                ' are required.
                If GridtxtSalHead.TextBox1.Text = "" Then
                    MsgBox("Please Enter The Sale Head !!", , MsgTitle)
                    cn.Close()
                    GridtxtSalHead.TextBox1.Focus()
                    Exit Sub
                End If

                If txtbillno.Text = "" Then
                    MsgBox("Please Enter The Bill No !!", , MsgTitle)
                    cn.Close()
                    txtbillno.Focus()
                    Exit Sub
                End If
                If gridtxtDepartment.TextBox1.Text = "" Then
                    MsgBox("Please Enter The Department !!", MsgBoxStyle.OkOnly, MsgTitle)
                    cn.Close()
                    gridtxtDepartment.TextBox1.Focus()
                    Exit Sub
                End If
                If GridtxtPartyNm.TextBox1.Text = "" Then

                    MsgBox("Please Enter The Party Name !!", , MsgTitle)
                    cn.Close()
                    GridtxtPartyNm.TextBox1.Focus()
                    Exit Sub
                End If
                If MSF.get_TextMatrix(1, 4) = "" Then
                    MsgBox("Please Enter The Item Name !!", , MsgTitle)
                    cn.Close()
                    MSF.Row = 1
                    MSF.Col = 4
                    SetATextBox()
                    Exit Sub
                End If
                If MSF.get_TextMatrix(1, 22) = "" Then
                    MsgBox("Please Enter The Qty !!", , MsgTitle)
                    cn.Close()
                    MSF.Row = 1
                    MSF.Col = 22
                    SetTextBox()
                    Exit Sub
                End If
                If MSF.get_TextMatrix(1, 24) = "" Then
                    MsgBox("Please Enter The Rate !!", , MsgTitle)
                    cn.Close()
                    MSF.Row = 1
                    MSF.Col = 24
                    SetTextBox()
                    Exit Sub
                End If

                ''''''''''check jv a/c.
                If Val(txtPassingAmt.Text) <> 0 Then
                    If Val(txtnetamt.Text) <> Val(txtPassingAmt.Text) Then

                        Sql = "SELECT MstLedger.CdLed FROM MstLedger where MstLedger.LedNme=@p0"
                        cmd = New SqlCommand(Sql, cn)
                        SetSqlParams(cmd, gridtxtJVAc.TextBox1.Text)
                        cn.Open()
                        dr = cmd.ExecuteReader
                        If dr.Read Then
                            CdCredit = dr.GetInt64(0)
                            CdDebit = dr.GetInt64(0)

                        Else
                            MsgBox("Please Enter Valid JV Account !!", , MsgTitle)
                            cn.Close()
                            gridtxtJVAc.Focus()
                            Exit Sub
                        End If
                        cn.Close()
                    End If
                End If

                Dim dept As Integer
                Me.MSF.set_TextMatrix(Me.MSF.Row, 40, "0.00")
                dept = 0
                ' The loop keeps the last matching department, and dept stays 0 if none matches.
                cmd = New SqlCommand("select MstId from mstgen where mstname='DEPARTMENT' and name = @p0", cn)
                SetSqlParams(cmd, gridtxtDepartment.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                While dr.Read
                    dept = dr.GetInt32(0)
                End While
                cn.Close()

                ' Values fill the listed columns in order, and the 28 tax values cover Tp1 to
                ' Ta14. host1 is placed straight into the text as Hostid, so only @p56 (remarks)
                ' and @p57 (department) follow it. SalTyp, IntAmt, DisAmt, CusAmt and IsEditDel
                ' are fixed at 'Sale', 0, 0, 0 and 'C'.
                sql = "insert into TrnSale(EntNo,InvNo,InvDT,cbSalTyp,OrderType,ChnNo,ItoI,IntTrans,OrderNo,Trans,LrNo,CdComi,PTyp,CCtyp,SalHead,CdLed,PartyNm,Add1,Book,CshBk,Oth1,Oth2,RegCol,NtWt,Assval,Tp1,Ta1,Tp2,Ta2,Tp3,Ta3,Tp4,Ta4,Tp5,Ta5,Tp6,Ta6,Tp7,Ta7,Tp8,Ta8,Tp9,Ta9,Tp10,Ta10,Tp11,Ta11,Tp12,Ta12,Tp13,Ta13,Tp14,Ta14,Ta15,RndOff,CdUser,Hostid,Remk,SalTyp,IntAmt,DisAmt,CusAmt,IsEditDel,CdDept) Values(@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18,@p19,@p20,@p21,@p22,@p23,@p24,@p25,@p26,@p27,@p28,@p29,@p30,@p31,@p32,@p33,@p34,@p35,@p36,@p37,@p38,@p39,@p40,@p41,@p42,@p43,@p44,@p45,@p46,@p47,@p48,@p49,@p50,@p51,@p52,@p53,@p54,@p55," & host1 & ",@p56,'Sale',0,0,0,'C',@p57)"

                CmdCommit.CommandText = sql
                CmdCommit.Connection = ConCommit
                ' By position, txtamt feeds NtWt, txtnetamt feeds Ta15, txtrndoff feeds RndOff and
                ' UserCode feeds CdUser.
                SetSqlParams(CmdCommit, txtcode.Text, txtbillno.Text, fdate, Saletype, entrytype, txtchallanno.Text, ito_ito, headfrom.ToString, txtorderno.Text, txttrans.Text, txtlrno.Text, comd.ToString, instype, paytype, sb.ToString, dbt.ToString, GridtxtPartyNm.TextBox1.Text, txtadd1.Text, txtbook.Text, cashbk, txtother1.Text, txtother2.Text, regCol.ToString, txtamt.Text, txtassval.Text, _
                    taxper(0).ToString, taxamt(0).ToString, taxper(1).ToString, taxamt(1).ToString, taxper(2).ToString, taxamt(2).ToString, taxper(3).ToString, taxamt(3).ToString, taxper(4).ToString, taxamt(4).ToString, taxper(5).ToString, taxamt(5).ToString, taxper(6).ToString, taxamt(6).ToString, _
                    taxper(7).ToString, taxamt(7).ToString, taxper(8).ToString, taxamt(8).ToString, taxper(9).ToString, taxamt(9).ToString, taxper(10).ToString, taxamt(10).ToString, taxper(11).ToString, taxamt(11).ToString, taxper(12).ToString, taxamt(12).ToString, taxper(13).ToString, taxamt(13).ToString, _
                    txtnetamt.Text, txtrndoff.Text, UserCode.ToString, txtrmk.Text, dept)
                res = CmdCommit.ExecuteNonQuery

                ' Rows with an empty item name (column 4) are skipped, so a trailing blank row is
                ' not saved. Unit names (column 8) and company names (column 14) are turned into
                ' mstgen codes, with 0 when the cell is blank.
                For rowcount = 1 To MSF.Rows - 1
                    Dim unit As Integer
                    Dim cdcomp As Integer
                    Dim Cditem As String
                    Dim eno As String
                    Dim ntno As Integer
                    If MSF.get_TextMatrix(rowcount, 8) = "" Then
                        unit = 0
                    Else
                        cmd = New SqlCommand("select mstid from mstgen where MStName = 'UNIT' and name = @p0", cn)
                        SetSqlParams(cmd, MSF.get_TextMatrix(rowcount, 8))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        If dr.Read Then
                            unit = dr.GetInt32(0)
                        End If
                        cn.Close()
                    End If
                    If MSF.get_TextMatrix(rowcount, 14) = "" Then
                        cdcomp = 0
                    Else
                        cmd = New SqlCommand("select mstid from mstgen where MStName = 'COMPANY NAME' and name = @p0", cn)
                        SetSqlParams(cmd, MSF.get_TextMatrix(rowcount, 14))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        If dr.Read Then
                            cdcomp = dr.GetInt32(0)
                        End If
                        cn.Close()
                    End If

                    If MSF.get_TextMatrix(rowcount, 4) <> "" Then
                        ' Cditem is an empty string when the name is not in MstItm, and the row is
                        ' still inserted.
                        cmd = New SqlCommand("select CdItem from MstItm where ItemNme=@p0", cn)
                        SetSqlParams(cmd, MSF.get_TextMatrix(rowcount, 4))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        Cditem = ""
                        If dr.Read Then
                            Cditem = dr.Item(0).ToString
                        End If
                        cn.Close()

                        eno = ""

                        ' Equipment linking runs only when EnggOff is 0 and column 19 holds a
                        ' series and a document number joined by a hyphen. For example, "A-15"
                        ' gives series "A" and DOCNO "15". A reference without a hyphen throws on
                        ' S2(1) and rolls the whole save back.
                        If EnggOff = 0 Then
                            If MSF.get_TextMatrix(rowcount, 19) <> "" And IsDBNull(MSF.get_TextMatrix(rowcount, 6)) = False Then
                                Dim S2() As String
                                S2 = MSF.get_TextMatrix(rowcount, 19).Split("-")
                                ' Marks the equipment document with this sale's entry number,
                                ' inside the transaction.
                                sql = "Update TrnEqp Set CdSale = @p0 WHERE SERIES=@p1 AND DOCNO= @p2"
                                CmdCommit.CommandText = sql
                                CmdCommit.Connection = ConCommit
                                SetSqlParams(CmdCommit, txtcode.Text, S2(0).ToString, S2(1))
                                CmdCommit.ExecuteNonQuery()

                                ' This read goes through cn, outside the transaction. Read
                                ' Uncommitted keeps it from waiting on the TrnEqp rows that the
                                ' update above holds locked.
                                sql = "Set Transaction Isolation Level Read Uncommitted Select Entno from TrnEQP Where SERIES=@p0 AND DOCNO= @p1"
                                cmd = New SqlCommand(Sql, cn)
                                SetSqlParams(cmd, S2(0).ToString, S2(1))
                                cn.Close()
                                cn.Open()
                                ' When no row matches, ExecuteScalar gives Nothing and eno becomes
                                ' Nothing, which SetSqlParams binds as an empty CdEQPNo.
                                eno = cmd.ExecuteScalar
                            End If
                        End If


                        ' The three Oth columns are fixed at 0. Grid column 42 supplies CdWONo and
                        ' eno supplies CdEQPNo.
                        sql = "insert into TrnSalel(EntNo,CdItem,ItmDesc,Unit,MfgComp,BatchNo,ExpDt,FrPieces,ItQty,Rate,DisPer,DisAmt,SkimPer,SkimAmt,VatPer,VatAmt,AVatPer,AVatAmt,ItAmt,Oth1,Oth2,Oth3,CdWONo,CdEQPNo) Values(@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18,0,0,0,@p19,@p20)"

                        CmdCommit.CommandText = sql
                        CmdCommit.Connection = ConCommit
                        ' Item columns map out of order. Column 34 goes to VatPer, 36 to
                        ' VatAmt, 39 to AVatPer, 37 to AVatAmt and 38 to ItAmt.
                        SetSqlParams(CmdCommit, txtcode.Text, Cditem, MSF.get_TextMatrix(rowcount, 6), unit.ToString, cdcomp.ToString, MSF.get_TextMatrix(rowcount, 16), MSF.get_TextMatrix(rowcount, 18), MSF.get_TextMatrix(rowcount, 20), MSF.get_TextMatrix(rowcount, 22), MSF.get_TextMatrix(rowcount, 24), MSF.get_TextMatrix(rowcount, 26), MSF.get_TextMatrix(rowcount, 28), MSF.get_TextMatrix(rowcount, 30), MSF.get_TextMatrix(rowcount, 32), MSF.get_TextMatrix(rowcount, 34), MSF.get_TextMatrix(rowcount, 36), MSF.get_TextMatrix(rowcount, 39), MSF.get_TextMatrix(rowcount, 37), MSF.get_TextMatrix(rowcount, 38), MSF.get_TextMatrix(rowcount, 42), eno)
                        res = CmdCommit.ExecuteNonQuery
                        ' For work order sales, the item's pending quantity on the work order line
                        ' drops by the row quantity: a PendQty of 10 and a quantity of 4 leave 6.
                        ' Val gives 0 for a non-numeric quantity. Column 42 must hold a whole
                        ' number, because it is converted to Integer for Entno.
                        If cmbEntryType.Text = "Work Order" Then
                            Dim wqty As Double
                            wqty = Val(MSF.get_TextMatrix(rowcount, 22))
                            ntno = MSF.get_TextMatrix(rowcount, 42)
                            sql = "Update TrnWorkOrderL set PendQty = (PendQty-@p0) WHERE Entno = @p1 AND CdItem = @p2"
                            CmdCommit.CommandText = sql
                            CmdCommit.Connection = ConCommit
                            SetSqlParams(CmdCommit, wqty, ntno, Cditem)
                            CmdCommit.ExecuteNonQuery()
                        End If
                    End If

                Next

                ' Clears the item values left on CmdCommit before FillSalBal and Insert_TrnLed
                ' run.
                CmdCommit.Parameters.Clear()
                FillSalBal()
                Insert_TrnLed(sb, dbt)
                ' Commit is reached only after the header, every item step and both follow-up
                ' calls have finished without an exception.
                Trans.Commit()
                MsgBox("Record Is Successfully Inserted !!", , MsgTitle)
                ' Resets the form for the next entry: both grids go back to one blank row, the
                ' text boxes are cleared, and codegenerate fills in a fresh entry number.
                MSF.Rows = 1
                MSF.Rows = 2
                cleartextbox()
                codegenerate()
                GridtxtPartyNm.Height = GridtxtPartyNm.TextBox1.Height
                GridtxtSalHead.Height = GridtxtSalHead.TextBox1.Height
                GridtxtRegCol.Height = GridtxtRegCol.TextBox1.Height
                MSF1.Rows = 1
                MSF1.Rows = 2
            Else
                ' Nothing has been written at this point; the pending transaction is ended by the
                ' Finally block.
                MsgBox("Bill No Is Already Exist !!!", , MsgTitle)
                cn.Close()
                txtbillno.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            Try
                ' After Commit or Rollback, a SqlTransaction's Connection becomes Nothing, so this
                ' check skips a transaction that has already finished.
                If Not (Trans.Connection Is Nothing) Then
                    Trans.Rollback()
                End If
            Catch sqlEx As SqlException
                If Not (Trans.Connection Is Nothing) Then
                    MsgBox("An exception of type " & sqlEx.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            ' Only the exception's type is shown, not its message.
            MsgBox("Data Not Inserted " & Chr(13) & "An exception of type " & ex.GetType().ToString() & " was encountered while inserting the data.")

        Finally
            ' Runs on every path, including the early Exit Sub returns. Disposing Trans while
            ' uncommitted rolls back its writes, and closing ConCommit ends the session opened at
            ' the top.
            CmdCommit.Parameters.Clear()
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try
    End Sub

End Class
End Namespace
